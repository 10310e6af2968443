Imports System.Data.SqlClient
Imports System.Security.Cryptography
Module module_ramz

    Public Function chek_system_ok() As Boolean
        Try
            If chek_system_ghofl() Then
                Return True
            End If
            Try
                If plain_Text() Then

                    Return True
                End If
                Try
                    payam_msgbox(" شما مجاز به استفاده این برنامه نمی باشید . با ما تماس بگیرید  - کریمی 09000000000")
                    Return False
                Catch ex As Exception
                    End
                End Try
                End

            Catch ex As CryptographicException
                Return False
            End Try

        Catch ex As Exception
            payam_msgbox(" شما مجاز به استفاده این برنامه نمی باشید . با ما تماس بگیرید  - کریمی 09000000000")
            Return False
        End Try

    End Function
    Public Function chek_system_update() As Boolean
        Try
            If chek_system_ghofl() Then
                Return True
            End If
            Try
                If plain_Text() Then

                    Return True
                End If
                Try
                    Return False
                Catch ex As Exception
                    End
                End Try
                End

            Catch ex As CryptographicException
                Return False
            End Try

        Catch ex As Exception

            Return False
        End Try

    End Function
    Public Sub chek_Decoding()
        Try
            If chek_system_ghofl() Then
                Exit Sub
            End If
            Try
                If plain_Text() Then

                    Exit Sub
                End If
                Try
                    payam_msgbox(" شما مجاز به استفاده این برنامه نمی باشید . با ما تماس بگیرید  - کریمی 09000000000")
                Catch ex As Exception
                    End
                End Try
                End

            Catch ex As CryptographicException
                End
                payam_msgbox("The data could not be decrypted with the password.")
            End Try

        Catch ex As Exception
            payam_msgbox(" شما مجاز به استفاده این برنامه نمی باشید . با ما تماس بگیرید  - کریمی 09000000000")
            End

        End Try

    End Sub

    Public Function chek_Decoding_dectop() As String
        Dim t_miladi As New Class_date
        t_miladi.t_f_tarikh(Now())
        If chek_system_ghofl() Then
            Return ""
        End If
        Try
            If plain_Text() Then

                Return ""
            End If

            Return "این نرم افزار نصب کامل نشده است"
        Catch ex As Exception
            Return "این نرم افزار نصب کامل نشده است"
        End Try


    End Function

    Public Function string_null_ltrim(ByVal str As String) As String

        If DBNull.Value.Equals(str) Then
            Return ""
        Else
            Return LTrim(RTrim(str))
        End If

    End Function

    Public Sub sql_user_add(ByVal name As String, ByVal kod As Integer, ByVal pass As String, ByVal noe As Integer)

        name = kod.ToString
        Dim sql As String = ""
        sql = "USE [master]  DROP LOGIN [" & name & "]"

        Dim ramz As elrivel
        Dim _ramz As String
        Dim v_ramz As String

        Try
            sqlExecute_super(sql)
        Catch ex As Exception

        End Try

        sql = "use [" & test_database.name_file & "]   DROP USER [" & name & "]"
        Try
            sqlExecute_super(sql)
        Catch ex As Exception

        End Try

        takdata_execute_table.sqlExecute("DELETE FROM acc_user WHERE id='" & kod & "'")

        _ramz = "YOUR_ENCRYPTION_KEY"
        ramz = New elrivel(_ramz)
        v_ramz = ramz.EncryptData(pass)

        takdata_execute_table.sqlExecute("INSERT INTO Acc_User (id,acc_user_pass,user_sal_change,user_login,user_noe) " & _
                " VALUES('" & kod & "','" & v_ramz & "','" & sal_mali & "','" & name & "','" & noe & "')")
        Dim pass_sql As String = Replace(pass, "'", "''")
        Dim sabt_ok As Boolean = True
        Try
            ' Every login gets the rights of level 1. What a level may do is kept in dastrasi_new
            ' (dasrasi_user); the role sets below would deny sellers and cashiers their own tables.
            noe = 1
            Select Case noe
                Case 1
                    sql = "USE [master]  CREATE LOGIN [" & name & "] WITH PASSWORD=N'" & pass_sql & "' , DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF" & _
 "  ALTER SERVER ROLE [bulkadmin] ADD MEMBER [" & name & "]" & _
 "  ALTER SERVER ROLE [dbcreator] ADD MEMBER [" & name & "]" & _
 "  ALTER SERVER ROLE [diskadmin] ADD MEMBER [" & name & "]" & _
 "  ALTER SERVER ROLE [processadmin] ADD MEMBER [" & name & "]" & _
 "  ALTER SERVER ROLE [securityadmin] ADD MEMBER [" & name & "]" & _
 "  ALTER SERVER ROLE [serveradmin] ADD MEMBER [" & name & "] ALTER SERVER ROLE [setupadmin] ADD MEMBER [" & name & "] ALTER SERVER ROLE [sysadmin] ADD MEMBER [" & name & "]" & _
" use [" & test_database.name_file & "]  CREATE USER [" & name & "] FOR LOGIN [" & name & "]" & _
"  ALTER ROLE [db_accessadmin] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [db_backupoperator] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [db_datareader] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [db_datawriter] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [db_ddladmin] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [db_denydatareader] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [db_denydatawriter] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [db_owner] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [db_securityadmin] ADD MEMBER [" & name & "]" & _
" "
                    sqlExecute_super(sql)

                Case 2
                    sql = "USE [master]  CREATE LOGIN [" & name & "] WITH PASSWORD=N'" & pass_sql & "' , DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF" & _
 "  ALTER SERVER ROLE [bulkadmin] ADD MEMBER [" & name & "]" & _
 "  ALTER SERVER ROLE [dbcreator] ADD MEMBER [" & name & "]" & _
 "  ALTER SERVER ROLE [diskadmin] ADD MEMBER [" & name & "]" & _
 "  ALTER SERVER ROLE [processadmin] ADD MEMBER [" & name & "]" & _
 "  ALTER SERVER ROLE [securityadmin] ADD MEMBER [" & name & "]" & _
 "  ALTER SERVER ROLE [serveradmin] ADD MEMBER [" & name & "] ALTER SERVER ROLE [setupadmin] ADD MEMBER [" & name & "] ALTER SERVER ROLE [sysadmin] ADD MEMBER [" & name & "]" & _
" use [" & test_database.name_file & "]  CREATE USER [" & name & "] FOR LOGIN [" & name & "]" & _
"  ALTER ROLE [db_owner] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [not_afzodani_kharid_frosh] ADD MEMBER [" & name & "]" & _
" "
                    sqlExecute_super(sql)


                Case 3
                    '1-	کل برنامه
                    '2-	خرید و فروش و برگشت ها به استثنای افزودنی ها
                    '3-	افزودنی های خرید و فروش
                    '4-	پرداخت
                    '5-	دریافت
                    '6-	تولید/مصرف طلاجات و  ساخت و آب کردن آن
                    '7-	کالا/ جدید
                    '8-	کالا/عدم دستکاری  قیمت
                    '9-	کالا/حذف نهایی
                    '10-	کالا/دستکاری سایر اطلاعات بجز قیمت
                    '11-	کالا/تغییر چانه ای
                    '12-	تراز دوره،گروه اسناد
                    '13-	حساب/حذف نهایی
                    '14-	دسترسی کاربران به برنامه
                    '15-	تفصیلی/ جدید
                    sql = "USE [master]  CREATE LOGIN [" & name & "] WITH PASSWORD=N'" & pass_sql & "' , DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF" & _
"  use [" & test_database.name_file & "]  CREATE USER [" & name & "] FOR LOGIN [" & name & "]" & _
"  ALTER ROLE [db_owner] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [not_afzodani_kharid_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_daryaft] ADD MEMBER [" & name & "]  ALTER ROLE [not_javaher] ADD MEMBER [" & name & "]  ALTER ROLE [not_kala_delete_update] ADD MEMBER [" & name & "]  ALTER ROLE [not_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_dastrasi] ADD MEMBER [" & name & "]  ALTER ROLE [not_acc_user] ADD MEMBER [" & name & "]  ALTER ROLE [not_kharid] ADD MEMBER [" & name & "]  ALTER ROLE [not_pardakht] ADD MEMBER [" & name & "]  ALTER ROLE [not_vahed_meghdari] ADD MEMBER [" & name & "] "
                    sqlExecute_super(sql)

                Case 4
                    '---------------
                    'خرید و فروش و برگشت ها به استثنای افزودنی ها
                    'افزودنی های خرید و فروش
                    'پرداخت
                    'دریافت
                    'ساخت و اب کردن
                    'تراز دوره،گروه اسناد،معین،تفصیلی
                    'حذف نهایی حساب
                    '1. تفصیلی/ جدید1. دسترسی کاربران به برنامه

                    sql = "USE [master]  CREATE LOGIN [" & name & "] WITH PASSWORD=N'" & pass_sql & "' , DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF" & _
"  use [" & test_database.name_file & "]  CREATE USER [" & name & "] FOR LOGIN [" & name & "]" & _
"  ALTER ROLE [db_owner] ADD MEMBER [" & name & "]" & _
"  ALTER ROLE [not_afzodani_kharid_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_daryaft] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_asnad] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_groh] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_kol] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_moi] ADD MEMBER [" & name & "]  ALTER ROLE [not_pardakht] ADD MEMBER [" & name & "]  ALTER ROLE [not_dastrasi] ADD MEMBER [" & name & "]  ALTER ROLE [not_acc_user] ADD MEMBER [" & name & "]  ALTER ROLE [not_tafzil_insert] ADD MEMBER [" & name & "]  ALTER ROLE [not_tafzil_delete_update] ADD MEMBER [" & name & "] "
                    sqlExecute_super(sql)

                Case 5
                    ''------------------------
                    '1. خرید و فروش و برگشت ها به استثنای افزودنی ها
                    '1. افزودنی های خرید و فروش
                    '1. پرداخت
                    '1. دریافت
                    '1. ساخت و اب کردن
                    '1. کالا/ جدید
                    '1. کالا/حذف نهایی
                    '1. کالا/دستکاری سایر اطلاعات بجز قیمت
                    '1. تراز دوره،گروه اسناد
                    '3-تفصیلی/ جدید

                    sql = "USE [master]  CREATE LOGIN [" & name & "] WITH PASSWORD=N'" & pass_sql & "' , DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF" & _
"  use [" & test_database.name_file & "]  CREATE USER [" & name & "] FOR LOGIN [" & name & "]" & _
"  ALTER ROLE [db_owner] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [not_afzodani_kharid_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_daryaft] ADD MEMBER [" & name & "]  ALTER ROLE [not_javaher] ADD MEMBER [" & name & "]  ALTER ROLE [not_kala_insert] ADD MEMBER [" & name & "]  ALTER ROLE [not_kala_delete_update] ADD MEMBER [" & name & "]  ALTER ROLE [not_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_dastrasi] ADD MEMBER [" & name & "]  ALTER ROLE [not_acc_user] ADD MEMBER [" & name & "]  ALTER ROLE [not_kharid] ADD MEMBER [" & name & "]  ALTER ROLE [not_pardakht] ADD MEMBER [" & name & "]  ALTER ROLE [not_vahed_meghdari] ADD MEMBER [" & name & "] "
                    sqlExecute_super(sql)

                Case 6
                    ''------------------------
                    '1. خرید و فروش و برگشت ها به استثنای افزودنی ها
                    '1. افزودنی های خرید و فروش
                    '1. پرداخت
                    '1. دریافت
                    '1 ساخت و اب کردن
                    '2 اشخاص/ ویرایش و حذف و تعریف بانک و .....
                    '1. تراز دوره،گروه اسناد
                    '3-تفصیلی/ جدید

                    sql = "USE [master]  CREATE LOGIN [" & name & "] WITH PASSWORD=N'" & pass_sql & "' , DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF" & _
"  use [" & test_database.name_file & "]  CREATE USER [" & name & "] FOR LOGIN [" & name & "]" & _
"  ALTER ROLE [db_owner] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [not_afzodani_kharid_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_ashkhas_delete_update] ADD MEMBER [" & name & "]  ALTER ROLE [not_daryaft] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_asnad] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_groh] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_kol] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_moi] ADD MEMBER [" & name & "]  ALTER ROLE [not_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_dastrasi] ADD MEMBER [" & name & "]  ALTER ROLE [not_acc_user] ADD MEMBER [" & name & "]  ALTER ROLE [not_pardakht] ADD MEMBER [" & name & "]  ALTER ROLE [not_tafzil_insert] ADD MEMBER [" & name & "]  ALTER ROLE [not_tafzil_delete_update] ADD MEMBER [" & name & "] "
                    sqlExecute_super(sql)

                Case 7

                    ''------------------------
                    '1. خرید و فروش و برگشت ها به استثنای افزودنی ها
                    '1. افزودنی های خرید و فروش
                    '1. پرداخت
                    '1. دریافت
                    '1. کالا/ جدید
                    '1. کالا/حذف نهایی
                    '1. کالا/دستکاری سایر اطلاعات بجز قیمت
                    '1. تراز دوره،گروه اسناد
                    '3-تفصیلی/ جدید

                    sql = "USE [master]  CREATE LOGIN [" & name & "] WITH PASSWORD=N'" & pass_sql & "' , DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF" & _
"  use [" & test_database.name_file & "]  CREATE USER [" & name & "] FOR LOGIN [" & name & "]" & _
"  ALTER ROLE [db_owner] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [not_afzodani_kharid_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_asnad] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_groh] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_kol] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_moi] ADD MEMBER [" & name & "]  ALTER ROLE [not_javaher] ADD MEMBER [" & name & "]  ALTER ROLE [not_dastrasi] ADD MEMBER [" & name & "]  ALTER ROLE [not_acc_user] ADD MEMBER [" & name & "]" & _
                    "  ALTER ROLE [not_kala_insert] ADD MEMBER [" & name & "]  ALTER ROLE [not_kala_delete_update] ADD MEMBER [" & name & "]  ALTER ROLE [not_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_kharid] ADD MEMBER [" & name & "]  ALTER ROLE [not_tafzil_delete_update] ADD MEMBER [" & name & "]  ALTER ROLE [not_vahed_meghdari] ADD MEMBER [" & name & "] "
                    sqlExecute_super(sql)


                Case 8
                    '2-	کل برنامه
                    '2-	خرید و فروش و برگشت ها به استثنای افزودنی ها
                    '2-	افزودنی های خرید و فروش
                    '2-	پرداخت
                    '2-	دریافت
                    '1 ساخت و اب کردن
                    '2-	کالا/ جدید
                    '2-	کالا/حذف نهایی
                    '2-	کالا/دستکاری سایر اطلاعات بجز قیمت
                    '2-	تراز دوره،گروه اسناد
                    '2 حذف نهایی حساب
                    '2-	دسترسی کاربران به برنامه
                    '2-	تفصیلی/ جدید
                    ''------------------------
                    '1. خرید و فروش و برگشت ها به استثنای افزودنی ها
                    '1. افزودنی های خرید و فروش
                    '1. پرداخت
                    '1. دریافت
                    '1. کالا/ جدید
                    '1. کالا/حذف نهایی
                    '1. کالا/دستکاری سایر اطلاعات بجز قیمت
                    '1. تراز دوره،گروه اسناد
                    '3-تفصیلی/ جدید


                    sql = "USE [master]  CREATE LOGIN [" & name & "] WITH PASSWORD=N'" & pass_sql & "' , DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF" & _
"  use [" & test_database.name_file & "]  CREATE USER [" & name & "] FOR LOGIN [" & name & "]" & _
"  ALTER ROLE [db_owner] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [not_afzodani_kharid_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_ashkhas_insert] ADD MEMBER [" & name & "]  ALTER ROLE [not_ashkhas_delete_update] ADD MEMBER [" & name & "]  ALTER ROLE [not_daryaft] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_asnad] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_groh] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_kol] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_moi] ADD MEMBER [" & name & "]  ALTER ROLE [not_javaher] ADD MEMBER [" & name & "]  ALTER ROLE [not_kala_insert] ADD MEMBER [" & name & "]  ALTER ROLE [not_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_dastrasi] ADD MEMBER [" & name & "]  ALTER ROLE [not_acc_user] ADD MEMBER [" & name & "]  ALTER ROLE [not_kharid] ADD MEMBER [" & name & "]  ALTER ROLE [not_pardakht] ADD MEMBER [" & name & "]  ALTER ROLE [not_tafzil_insert] ADD MEMBER [" & name & "]  ALTER ROLE [not_tafzil_delete_update] ADD MEMBER [" & name & "]  ALTER ROLE [not_vahed_meghdari] ADD MEMBER [" & name & "] "
                    sqlExecute_super(sql)

                Case 9

                    '1. !OWNER
                    '	خرید و فروش و برگشت ها به استثنای افزودنی ها
                    '3. کالا/دستکاری سایر اطلاعات بجز قیمت
                    '2. افزودنی های خرید و فروش
                    '2. کالا/ جدید
                    '2. کالا/حذف نهایی
                    '2. کالا/دستکاری سایر اطلاعات بجز قیمت
                    '3. پرداخت
                    '3. دریافت
                    '3. تراز دوره،گروه اسناد
                    '5. اضافه کردن دکمه های خرید و فروش و بازگشت از خرید و فروش و برگشت ها
                    ''------------------------
                    '1. خرید و فروش و برگشت ها به استثنای افزودنی ها
                    '1. افزودنی های خرید و فروش
                    '1. پرداخت
                    '1. دریافت
                    '1. کالا/ جدید
                    '1. کالا/حذف نهایی
                    '1. کالا/دستکاری سایر اطلاعات بجز قیمت
                    '1. تراز دوره،گروه اسناد
                    '3-تفصیلی/ جدید


                    sql = "USE [master]  CREATE LOGIN [" & name & "] WITH PASSWORD=N'" & pass_sql & "' , DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF" & _
"  use [" & test_database.name_file & "]  CREATE USER [" & name & "] FOR LOGIN [" & name & "]" & _
"  ALTER ROLE [db_owner] ADD MEMBER [" & name & "]" & _
 "  ALTER ROLE [not_afzodani_kharid_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_ashkhas_insert] ADD MEMBER [" & name & "]  ALTER ROLE [not_ashkhas_delete_update] ADD MEMBER [" & name & "]  ALTER ROLE [not_daryaft] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_asnad] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_groh] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_kol] ADD MEMBER [" & name & "]  ALTER ROLE [not_hesab_moi] ADD MEMBER [" & name & "]  ALTER ROLE [not_javaher] ADD MEMBER [" & name & "]  ALTER ROLE [not_kala_insert] ADD MEMBER [" & name & "]  ALTER ROLE [not_kala_delete_update] ADD MEMBER [" & name & "]  ALTER ROLE [not_frosh] ADD MEMBER [" & name & "]  ALTER ROLE [not_dastrasi] ADD MEMBER [" & name & "]  ALTER ROLE [not_acc_user] ADD MEMBER [" & name & "]" & _
"  ALTER ROLE [not_kharid] ADD MEMBER [" & name & "]  ALTER ROLE [not_options] ADD MEMBER [" & name & "]  ALTER ROLE [not_pardakht] ADD MEMBER [" & name & "]  ALTER ROLE [not_tafzil_insert] ADD MEMBER [" & name & "]  ALTER ROLE [not_tafzil_delete_update] ADD MEMBER [" & name & "]  ALTER ROLE [not_vahed_meghdari] ADD MEMBER [" & name & "] "
                    sqlExecute_super(sql)
            End Select

        Catch ex As Exception
            payam_msgbox(ex.Message)
            sabt_ok = False
        End Try
        Dim saved_con As String = ConnectionString
        Try

            sql = "ALTER LOGIN [" & name & "] WITH PASSWORD='" & pass_sql & "'"
            sqlExecute_super(sql)
            ConnectionString = My.Computer.FileSystem.ReadAllText(serverdir.server_dir & "\DataModel\server.txt")
            ConnectionString = Replace(ConnectionString, "userpass", "DB_PASSWORD_PLACEHOLDER")
            ConnectionString = Replace(ConnectionString, "username", "lanvatro")
            conent_user_to_data(name, pass)
            ConnectionString = saved_con
            takdata_execute_table.sqlExecute("   update acc_user set user_noe =1 where id in " & _
            " ( select top(1)  id  from acc_user where  " & _
             " (select isnull((select sum(1)  " & _
            " FROM acc_user  " & _
            " where user_noe =1),0))=0)")

        Catch ex As Exception

        End Try

        If sabt_ok Then payam_msgbox("کاربر جدید ثبت شد")
    End Sub

    Public Sub sql_user_delete(ByVal name As String, ByVal kod As Integer)

        name = kod.ToString
        Dim sql As String = "USE [master]  DROP LOGIN [" & name & "]"
        Try
            sqlExecute_super(sql)
        Catch ex As Exception

        End Try
        sql = "use [" & test_database.name_file & "]   DROP USER [" & name & "]"
        Try
            sqlExecute_super(sql)
        Catch ex As Exception

        End Try
        takdata_execute_table.sqlExecute("DELETE FROM acc_user WHERE id='" & kod & "'")
        payam_msgbox("کاربر حذف کامل شد")
    End Sub

    Public Sub conent_to_data()
        Dim con_str As String
        con_str = My.Computer.FileSystem.ReadAllText(serverdir.server_dir & "\DataModel\server.txt")
        con_str = Replace(con_str, "userpass", "DB_PASSWORD_PLACEHOLDER")
        con_str = Replace(con_str, "username", "lanvatro")

        Try
            Dim CB As New SqlConnectionStringBuilder(Replace(con_str, "10000", "30"))
            Using Cn As New SqlConnection(CB.ConnectionString)
                Cn.Open()
                test_database.name_file = Cn.Database
                Cn.Close()
            End Using
        Catch ex As Exception
            payam_msgbox(ex.Message & " فایل سرور را در فولدر دیتامدل حذف کنید و برنامه  را مجددا اجرا کنید ")
            End
        End Try

    End Sub

    ''' <summary>
    ''' The key with which sql_user_add stores acc_user_pass.
    ''' </summary>
    Private Const kelid_ramz As String = "YOUR_ENCRYPTION_KEY"

    ''' <summary>
    ''' Login's check of the typed password. sql_user_add stores New elrivel(key).EncryptData(pass),
    ''' and "1" for an empty password: an empty ramz comes back as "1", the password checked (and the
    ''' one the SQL login has).
    ''' </summary>
    Public Function ramz_dorost(ByVal ramz_zakhireh As String, ByRef ramz As String) As Boolean
        If ramz = "" Then ramz = "1"
        Try
            Return New elrivel(kelid_ramz).DecryptData(ramz_zakhireh) = ramz
        Catch ex As CryptographicException
            Return False
        Catch ex As FormatException
            Return False
        End Try
    End Function

    Public Sub conent_user_to_data(ByVal user As String, ByVal pass As String)
        Try
            Dim Database_Connection_pers = Replace(ConnectionString, "lanvatro\", "\______\")
            Database_Connection_pers = Replace(Database_Connection_pers, "DB_PASSWORD_PLACEHOLDER", pass)
            Database_Connection_pers = Replace(Database_Connection_pers, "lanvatro", user)
            Database_Connection_pers = Replace(Database_Connection_pers, "\______\", "lanvatro\")
            ConnectionString = Database_Connection_pers
        Catch ex As Exception
            payam_msgbox(ex.Message & "پیام 88 سیستم")
        End Try

    End Sub

    Public Function chek_eslah_delete(ByVal tarikh As String) As Boolean
        Try
            If tarikh = "" Then Return False
            If noe_user > 2 And tarikh < tarikh_roz Then Return False

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
    Public Function mah_horof(ByVal mah As Integer) As String
        Try
            Dim arr() As String = {"فروردین", "اردیبهشت", "خرداد", "تیر", "مرداد", "شهریور", "مهر", "آبان", _
                                 "آذر", "دی", "بهمن", "اسفند", ""}
            mah_horof = arr(mah - 1)
        Catch ex As Exception
            GoTo L1
        End Try

        Exit Function
L1:
        mah_horof = ""

    End Function
    Public Function chek_system_ghofl() As Boolean

        Try
            'Tiny.ini ايجاد نمونه برنامه قفل در فايل 
            'این تنها خط کدیست که باید در تمامی فایل های اجرایی محصول شما لحاظ شود
            'It is the only line of code which must be used in your all applications

            Dim pcTiny As TINYLib.Tiny
            pcTiny = New TINYLib.Tiny With {.Initialize = True}

            Dim DPD, Password, CNO As String
            Dim resCode As Short
            '(App.Path)تعیین آدرس مسیر قفل و اطلاعات در فایل کانفیگ قرار دارد
            'ini or config file , this file is located in

            'مقدار دهی اولیه به آبجکت
            'initializing the tiny object

            'تالار کنترلی برای بررسی صحت اجرای برنامه قفل

            resCode = pcTiny.TinyErrCode
            If (resCode = 0) Then
                'System initialize corectly.
                'آغاز کدهای برنامه خود 
                'Start your codes
                pcTiny.ShowTinyInfo = True ' Show Information About Tiny
                '-------------------------------------------------------------------------------------------
                '               Read DataPartition from the Tiny.
                '-------------------------------------------------------------------------------------------
                'خواندن اطلاعات کد شده از روی قفل
                CNO = pcTiny.SerialNumber
                Password = pcTiny.SpecialID
                DPD = pcTiny.DataPartition

                'شروع رمز گشایی روی اطلاعات خوانده شده
                'Start Decrypt Data On Data Partition 

                If Password = "YOUR_TINY_SPECIAL_ID" Then
                    Dim ramgoshayi As elrivel
                    Dim ramz As String


                    'رمز گشایی روی اطلاعات خوانده شده
                    'Decrypt Data On DataPartition. 
                    ramgoshayi = New elrivel(Password)

                    ramz = ramgoshayi.DecryptData(DPD)
                    If ramz = CNO.ToString Then
                        Return True
                    End If

                End If
            End If
            pcTiny.Initialize = (False)
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

End Module
