' Maintenance screen where each button runs one administrative job against the SQL Server
' database, mostly by building SQL text around the current sal_mali and sending it through
' sqlExecute or tak_Data. Destructive jobs first ask through msgbox_hazf or msgbox_eslah, and only
' a return of 6 lets them go on. Some jobs are also gated by noe_user, user_client, dasrasi_user
' checks or a super_vayzer password. Posting jobs clear the four shared update_*_ok flags, call
' sabt_asnad_kharid_frosh_daryaft_pardakht, run a script read by file_dll_read and renumber
' documents with asnad_shomareh_sanad_update. Backup and restore build BACKUP and RESTORE
' statements around test_database.name_file and run them on their own connections; the ok_backup
' field carries the backup outcome from sql_backup back to its caller.
Imports System.Net
Imports DevExpress.Xpf.LayoutControl
Imports POS_PC

''' <summary>
''' Uid, set in the constructor, is the key this form passes to dasrasi_user permission checks.
''' </summary>
Class form_khadamat

    Private Sub form_khadamat_data_Loaded(sender As Object, e As System.EventArgs) Handles Me.Loaded
        ' Keyboard focus starts on button_user.
        button_user.Focus()

        Dim strHostName As String = System.Net.Dns.GetHostName()

        Dim tx As New TextBox
        tx.Focus()
    End Sub

    Private Sub button_delete_etelaat_Click(sender As Object, e As System.EventArgs) Handles button_delete_etelaat.Click

        ' The confirmation, password check and second confirmation must all pass; any other answer
        ' returns without touching data.
        If msgbox_hazf("آیا مایلید کلیه اطلاعات خرید - فروش - دریافت ها - پرداخت ها - اسناد حسابداری حذف شود ؟", 4, "حذف کلیه اطلاعات سال مالی " & sal_mali) <> 6 Then Return

        Dim login As New super_vayzer(1)
        ' Only the exact string compared here lets the deletion continue; a cancelled or wrong
        ' entry returns silently.
        If login.pass__user <> "007" Then Return

        If msgbox_hazf("آیا مایلید کلیه اطلاعات خرید - فروش - دریافت ها - پرداخت ها - اسناد حسابداری حذف شود ؟", 4, "اخطار : حذف کلیه اطلاعات سال مالی " & sal_mali) <> 6 Then Return

        Dim win As New WaitWind()
        Dim sql As String

        ' sal_mali is placed inside quotes as the first procedure argument, and the second
        ' argument is a fixed literal.
        sql = "exec  delete_data_sal '" & sal_mali & "',61496313"
        chek_Decoding()
        Try
            ' On failure the handler shows the error and returns, so the completion message is
            ' shown only after the procedure ran without an exception.
            sqlExecute(sql)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Return
        End Try

        msgbox1("کلیه اطلاعات خرید - فروش - دریافت ها - پرداخت ها - اسناد حسابداری سال مالی    " & sal_mali & "حذف شد", "پیام سیستم", 0)


    End Sub

    Private Sub button_enteghal_Click(sender As Object, e As System.EventArgs) Handles button_enteghal.Click

        ' The second year in the prompt is sal_mali + 1, so a year of 1402 is shown as moving to
        ' 1403.
        If msgbox_hazf("آیا مایلید مانده حسابها و همچنین موجودی پایان دوره انبارهای سال مالی  " & sal_mali & " به سال مالی " & (sal_mali + 1) & "منتقل گردد ؟", 4, "انتقال اطلاعات مالی به دوره بعد ") <> 6 Then Return

        ' The four flags are shared fields not declared in this class; button_sood_zian clears
        ' them in the same way before calling the same posting routine.
        update_frosh_ok = False
        update_kharid_ok = False
        update_daryaft_ok = False
        update_pardakht_ok = False

        ' Here renumbering runs before posting, whereas button_sood_zian renumbers only after its
        ' script succeeds.
        sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
        sabt_asnad_kharid_frosh_daryaft_pardakht()
        Dim win As New WaitWind()


        sqlExecute("exec update_hesab_moein_bed_bes  ")
        ' The transfer script is loaded by key through file_dll_read rather than written inline.
        Dim sql = file_dll_read("enteghal_mandeh_be_doreh_bad")
        chek_Decoding()
        ' Only the script run is inside Try; an exception from the earlier sqlExecute calls leaves
        ' the handler without a message from it.
        Try
            sqlExecute(sql)
            msgbox1("اطلاعات پایان دوره  سال مالی  " & sal_mali & " به سال مالی " & (sal_mali + 1) & "منتقل گردید", "پیام سیستم", 0)


        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try



    End Sub

    Private Sub button_sood_zian_Click(sender As Object, e As System.EventArgs) Handles button_sood_zian.Click


        ' isnull turns "no row" into 0, and the test compares text: an id of 15 gives "15" > "0"
        ' and counts as already issued, while 0 does not.
        If tak_Data("select isnull((select top 1 id from hesab_asnad_auto where  tafzil_1=27 " _
                 & " and noe=10 and  bayegani='" & sal_mali & "'),0)") > "0" Then
            ' Accepting deletes every matching row and returns without issuing a new document;
            ' declining falls through to the prompt that issues another one.
            If msgbox_hazf("سند سود و زیان قبلا صادر شده است , آیا مایلید سند سود و زیان  سال مالی  " & sal_mali & " حذف گردد ؟ ", 4, " حذف سند سود و زیان ") = 6 Then
                sqlExecute("delete hesab_asnad_auto where  tafzil_1=27 " _
                 & " and noe=10 and  bayegani='" & sal_mali & "'")
                payam_msgbox("سند سود و زیان حذف شد")
                Return
            End If
        End If

        If msgbox_eslah("آیا مایلید سند سود و زیان  سال مالی  " & sal_mali & " صادر گردد ؟ ", 4, "صدور سند سود و زیان ") <> 6 Then Return

        update_frosh_ok = False
        update_kharid_ok = False
        update_daryaft_ok = False
        update_pardakht_ok = False

        ' The posting routine and the balance update both run before the profit-and-loss script,
        ' so the script works on refreshed balances.
        sabt_asnad_kharid_frosh_daryaft_pardakht()
        Dim win As New WaitWind()
        chek_Decoding()
        sqlExecute("exec update_hesab_moein_bed_bes  ")
        Dim sql = file_dll_read("sanad_sood_zian")
        Try
            sqlExecute(sql)
            ' Renumbering runs only when the script did not throw.
            sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
            msgbox1("سند سود و زیان  " & sal_mali & "صادر شد", "پیام سیستم", 0)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub button_user_Click(sender As Object, e As System.EventArgs) Handles button_user.Click
        ' Only noe_user values of 1 or lower get through.
        If noe_user > 1 Then
            payam_msgbox("دسترسی فقط توسط مدیر سیستم امکان پذیر است")
            Return
        End If
        ' Constructing the form is the only action here; no Show call follows in this handler.
        Dim u As New sql_user_add_form
    End Sub

    Private Sub button_backup_Click(sender As Object, e As System.EventArgs) Handles button_backup.Click

        If msgbox_hazf("آیا مطمئن هستید که در سرور اصلی هستید ؟ ", 4, "برای  بک آپ بایستی در سرور اصلی باشید ") <> 6 Then
            Return
        End If

        ' The timestamp becomes part of a file name: spaces turn to underscores, colons are
        ' dropped and slashes turn to underscores, so "1402/05/12 14:30:00" becomes
        ' "1402_05_12_143000".
        Dim cls As New Class_date
        Dim str_tarikh As String
        Dim tarikh1 As DateTime = DateTime.Now
        str_tarikh = cls.t_f_tarikh_max(tarikh1)
        str_tarikh = Replace(str_tarikh, " ", "_")
        str_tarikh = Replace(str_tarikh, ":", "")
        str_tarikh = Replace(str_tarikh, "/", "_")
        Try
            ''''''''''''' full backup '''''''''''''''
            ok_backup = False
            Dim path As String
            Try
                ' Finds the server-side path of the data file whose name contains name_file
                ' followed by ".mdf".
                path = tak_Data(" SELECT top 1 physical_name AS current_file_location FROM sys.master_files  where CHARINDEX('" + test_database.name_file + "'+ '.mdf' ,physical_name)>0 ")

                ' Keeps the text up to two characters before "datamodel", matched
                ' case-insensitively: for "D:\App\DataModel\x.mdf", q is 8 and the result is
                ' "D:\App" without the trailing separator. If "datamodel" is missing, q is 0, Mid
                ' gets a negative length and throws, and the Catch falls back to CurDir.
                Dim q As Integer = InStr(path.ToLower, "datamodel")
                path = Mid(path, 1, q - 2)

            Catch ex As Exception
                path = CurDir()
            End Try
            ' Single quotes are doubled because the path is placed inside N'...' literals.
            path = Replace(path, "'", "''")

            ' The file goes to a backup subfolder of that path, which the server must be able to
            ' write to. NOINIT appends to an existing file of the same name instead of overwriting
            ' it.
            sql_backup("USE [master]  BACKUP DATABASE [" + test_database.name_file + "] TO  DISK = N'" + path + "\backup\file_backup" + str_tarikh + "_" + test_database.name_file + ".MDF.bak ' WITH NOFORMAT, NOINIT,  NAME = N'" + path + "\backup\file_backup" + str_tarikh + " Backup', SKIP, NOREWIND, NOUNLOAD,  STATS = 10")
            ' ok_backup is true only if sql_backup completed ExecuteNonQuery.
            If ok_backup = True Then msgbox1("عملیات تهیه  بک آپ با موفقیت انجام شد", "", 0)


        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Set by sql_backup and read by button_backup_Click right after the call.
    ''' </summary>
    Dim ok_backup As Boolean
    Private Sub sql_backup(ByVal Str__Sql As String)
        Try

            ' Uses its own connection, disposed by Using, with a timeout of 100000 seconds, so a
            ' long backup is not cut off by the default timeout.
            Using oDbConnect As New SqlClient.SqlConnection(ConnectionString)

                With New SqlClient.SqlCommand(Str__Sql, oDbConnect)
                    .CommandTimeout = 100000
                    .Connection.Open()
                    .ExecuteNonQuery()
                End With
            End Using

            ok_backup = True

        Catch ex As Exception
            ' Error 233 is ignored without a message; ok_backup keeps the false set by the caller,
            ' so no success message appears. Error 3201 shows folder-permission instructions, and
            ' any other error shows its own message.
            If TypeOf ex Is SqlClient.SqlException AndAlso CType(ex, SqlClient.SqlException).Number = 233 Then
            ElseIf TypeOf ex Is SqlClient.SqlException AndAlso CType(ex, SqlClient.SqlException).Number = 3201 Then
                payam_msgbox("دسترسی به فولدر  مورد نظر برای  کپی فایل  وجود ندارد" + Chr(13) + "روی فولدر مورد نظر  رفته و با راست کلیک تنظیمات زیر را انجام دهید" + Chr(13) + "Properties > Securety > Edit     Chang ->    Users (نام یوزر) = Full Control     Apply -> ")
                ok_backup = False
            Else
                payam_msgbox(ex.Message)
            End If


        End Try

    End Sub

    Private Sub button_backup_bargasht_Click(sender As Object, e As System.EventArgs) Handles button_backup_bargasht.Click
        ''''''''''''''''''''''
        If user_client = True Then
            payam_msgbox("برگشت بک آپ فقط در سرور اصلی امکان پذیر است")
            Return
        End If

        ' The permission check is keyed by this form's Uid and today's date.
        If Not dasrasi_user.dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Return
        End If

        If msgbox_hazf("آیا مایلید اطلاعات بک آپ جایگزین اطلاعات گردد ؟ ", 4, "برگشت اطلاعات از فایل بک آپ ") <> 6 Then Return


        If msgbox_hazf("آیا مطمئن هستید که در سرور اصلی هستید ؟ ", 4, "برای برگشت بک آپ بایستی در سرور اصلی باشید ") <> 6 Then Return

        Dim path_file As String
        path_file = Open_Files_backup_k()
        ' An empty path or the value "backup" from the file dialog means nothing was chosen.
        If path_file = "" Or path_file = "backup" Then Return

        Dim oDbConnection1 As SqlClient.SqlConnection = Nothing
        Try

            ' SINGLE_USER WITH ROLLBACK IMMEDIATE disconnects other sessions and rolls back their
            ' work so that RESTORE ... REPLACE can overwrite the database with backup set 1 of the
            ' chosen file.
            Dim Str_sql_rest As String = " ALTER DATABASE  [" + test_database.name_file + "] SET SINGLE_USER with ROLLBACK IMMEDIATE " + _
                                          "USE [master] RESTORE DATABASE [" + test_database.name_file + "] FROM  DISK = N'" + Replace(path_file, "'", "''") + "' WITH  FILE = 1,  NOUNLOAD,  REPLACE,  STATS = 5 "

            oDbConnection1 = New SqlClient.SqlConnection(ConnectionString)
            Dim oDbCommand As New SqlClient.SqlCommand(Str_sql_rest, oDbConnection1)
            oDbCommand.CommandTimeout = 100000
            With oDbCommand
                oDbConnection1.Open()
                .ExecuteReader()
                ' The connection is closed so the same object can be opened again for the second
                ' batch.
                oDbConnection1.Close()
            End With

            ' After the restore, the log file (FILEID 2) is shrunk to 2 MB under SIMPLE recovery,
            ' then the database returns to MULTI_USER and FULL recovery.
            Str_sql_rest = " DECLARE @dbLogName nvarchar(500) ;   select @dbLogName = rtrim(ltrim(name)) from sysfiles WHERE FILEID=2; ALTER DATABASE [" + test_database.name_file + "] SET RECOVERY SIMPLE;  " _
                           + "ALTER DATABASE [" + test_database.name_file + "] SET SINGLE_USER ;   DBCC SHRINKFILE(@dbLogName , 2) ;   " _
                           + " ALTER DATABASE [" + test_database.name_file + "] SET MULTI_USER ;  ALTER DATABASE [" + test_database.name_file + "] SET RECOVERY FULL;"

            oDbCommand = New SqlClient.SqlCommand(Str_sql_rest, oDbConnection1)
            oDbCommand.CommandTimeout = 10000
            With oDbCommand
                oDbConnection1.Open()
                .ExecuteReader()

                oDbConnection1.Close()
            End With

            msgbox1("بازيابي اطلاعات از نسخه پشتيبان با موفقيت انجام شد.", "", 0)
            ' If the restored options.virayesh differs from the running program's virayesh,
            ' update_bank runs and the row is stamped with the current value, so the next
            ' comparison matches.
            Dim virayesh_file_bacup As String = tak_Data("select virayesh  FROM options")
            If (virayesh_file_bacup <> virayesh) Then
                update_bank()
                sqlExecute("update options set virayesh='" & virayesh & "'")
                virayesh_file_bacup = virayesh
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
            ' On any failure the handler tries to put the database back into MULTI_USER, so it is
            ' not left locked to one session. A second message appears only if that attempt also
            ' fails.
            If oDbConnection1 IsNot Nothing Then oDbConnection1.Dispose()
            Try
                sqlExecute("USE [master] ALTER DATABASE [" + test_database.name_file + "] SET MULTI_USER ")
            Catch ex3 As Exception
                msgbox1("مشکل در برگشت اطلاعات از فایل بک آپ", "", 1)
            End Try

        End Try




    End Sub

    Private Sub button_bazsazi_Click(sender As Object, e As System.EventArgs) Handles button_bazsazi.Click
        ' Errors in this first block are swallowed, so the cleanup block below runs even if the
        ' ALTERs or update_bank fail.
        Try
            If msgbox_hazf("آیا مایلید بازسازی  بانک انجام شود  ", 4, "بازسازی بانک اطلاعاتی ") <> 6 Then Return

            Dim win As New WaitWind()

            ' Reopens the database for writing and for all users, rolling back open transactions,
            ' and turns AUTO_CLOSE off.
            sqlExecute("ALTER DATABASE [" + test_database.name_file + "] SET READ_WRITE WITH ROLLBACK IMMEDIATE ")
            sqlExecute("ALTER DATABASE  [" + test_database.name_file + "] SET MULTI_USER WITH ROLLBACK IMMEDIATE ")
            sqlExecute("ALTER DATABASE [" + test_database.name_file + "] SET AUTO_CLOSE Off  ")

            update_bank()

        Catch ex As Exception

        End Try
        Try
            sqlExecute("exec eslah_name_y ")
            sqlExecute("exec update_hesab_moein_bed_bes  ")
            ' Clears image_kod on kala and ashkhas rows whose name is not empty but whose file is
            ' not found under server_dir(), as reported by dbo.win_FileExists returning 0.
            sqlExecute("update kala set image_kod=''  where isnull(image_kod,'')>''" _
         + " and dbo.win_FileExists ('" + server_dir() + "'+image_kod)=0")
            sqlExecute("update ashkhas set image_kod=''  where isnull(image_kod,'')>'' " _
         + " and dbo.win_FileExists ('" + server_dir() + "'+image_kod)=0")

            payam_msgbox("بازسازی با موفقیت انجام شد")
        Catch ex As Exception
            msgbox1("مشکل در بازسازی . با برنامه نویس تماس بگیرید 09000000000 zenvolor" + ex.Message, "", 1)

        End Try


    End Sub

    Private Sub eslah_tekrar_kala_Click(sender As Object, e As System.EventArgs) Handles eslah_tekrar_kala.Click

        ' Runs without a confirmation prompt.
        sqlExecute("exec eslah_name_tekrari_kala ")
        msgbox1("نام های تکراری در کالا ها شناسائی و خرید و فروش آن  به یک کارت (جدیدترین کد )  منتقل شد و کارت  تکراری حذف شد", "", 0)

    End Sub

    Private Sub button_eslah_asnad_hesabdari_Click(sender As Object, e As System.EventArgs) Handles button_eslah_asnad_hesabdari.Click
        hazf_kol_asnad()

    End Sub

    Private Sub button_vagozari_chek_Click(sender As Object, e As System.EventArgs) Handles button_vagozari_chek.Click
        ' The preview is built from fixed sample values, placed in a WindowsFormsHost, centred in
        ' a maximized win and shown modally.
        Dim print_win As New print_model_vagozai_chek("401", tarikh_roz, "1002", "2236", "بانک ملی بلوار سجاد", "1001", "رضا نمونه", "658000000")
        Dim ho As New System.Windows.Forms.Integration.WindowsFormsHost
        ho.Child = print_win
        Dim wi As New win
        wi.WindowState = WindowState.Maximized
        wi.Content = ho
        ho.VerticalAlignment = Windows.VerticalAlignment.Center
        ho.HorizontalAlignment = Windows.HorizontalAlignment.Center
        wi.ShowDialog()

    End Sub

    Private Sub button_print_chek_Click(sender As Object, e As System.EventArgs) Handles button_print_chek.Click
        ' Only constructs print_model_chek with fixed sample values; no Show call follows in this
        ' handler.
        Dim win As New print_model_chek("1394/01/15", "آقای حسن نمونه بابت وجه یخچال ارج ", "58/960/000/---", 1, "")


    End Sub

    Private Sub button_sabt_kol_asnad_Click(sender As Object, e As System.EventArgs) Handles button_sabt_kol_asnad.Click

        ' The wait message is created before the automatic posting of invoices with argument 1.
        Dim win As New msgbox_wait("درحال صدور اسناد حسابداری فروش ...", 2, "")
        sabt_automat.sabt_automat_faktorha(1)

    End Sub

    Private Sub button_user2_Click(sender As Object, e As System.EventArgs) Handles button_user2.Click
        Dim x As New dastasi_user
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Uid = "خدمات و پشتیبانی سیستم"
    End Sub

    ''' <summary>
    ''' A receipt or a payment is picked from its list (shomareh_kharid_frosh), shomareh_tarikh_chang
    ''' asks for its new number and date, and its okEvent moves the document there
    ''' (taghir_shomareh_tarikh_ghabz, as the receipt and payment screens do).
    ''' </summary>
    Private Sub button_taghir_shomareh_Click(sender As Object, e As System.EventArgs) Handles button_taghir_shomareh.Click
        ' Only 1 or 2 continues; any other return from the three-option prompt leaves the handler.
        Dim entekhab As Integer = msgbox_3_item("شماره و تاریخ کدام سند تغییر کند ؟", "قبض دریافت", "قبض پرداخت")
        If entekhab <> 1 And entekhab <> 2 Then Return
        Dim daryaft As Boolean = (entekhab = 1)

        ' The shared selection fields are cleared first, so a number left from an earlier pick is
        ' not read as this one's if the list closes without a choice.
        shomareh_factor_daryaft = "" : tarikh_factor_daryaft = ""
        shomareh_factor_pardakht = "" : tarikh_factor_pardakht = ""
        Dim list As New shomareh_kharid_frosh(If(daryaft, 3, 4), 0, "")
        list.ShowDialog()
        ' The list dialog writes the chosen document into the shared fields; a value of 0 or less
        ' means nothing was picked.
        Dim shomareh_old As Integer = CInt(num(If(daryaft, shomareh_factor_daryaft, shomareh_factor_pardakht)))
        Dim tarikh_old As String = If(daryaft, tarikh_factor_daryaft, tarikh_factor_pardakht)
        If shomareh_old <= 0 Then Return

        ' Permission is checked against the document's current date, not the new one.
        If Not dasrasi_user.dasrasi_sabt_eslah(Me.Uid, tarikh_old, id_user) Then
            payam_msgbox("امکان اصلاح در این تاریخ برای شما تعریف نشده")
            Return
        End If

        Dim x As New shomareh_tarikh_chang With {.shomareh = shomareh_old, .tarikh = tarikh_old}
        ' The dialog raises okEvent on its button and again when it unloads: the first one moves the
        ' document.
        Dim ok As shomareh_tarikh_chang.okEventEventHandler = Nothing
        ' The handler detaches itself before doing the work, so the later okEvent finds nothing
        ' attached.
        ok = Sub()
                 RemoveHandler x.okEvent, ok
                 ' The two tables use different column names: daryaft has tarikh_ghabz_daryaft and
                 ' shomareh_ghabz_daryaft, while pardakht has tarikh and shomareh. The message
                 ' appears only when the change returns True.
                 If taghir_shomareh_tarikh_ghabz(If(daryaft, "daryaft", "pardakht"), If(daryaft, "tarikh_ghabz_daryaft", "tarikh"),
                                                 If(daryaft, "shomareh_ghabz_daryaft", "shomareh"), If(daryaft, "دریافت", "پرداخت"),
                                                 shomareh_old, tarikh_old, x.shomareh, x.tarikh) Then
                     msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
                 End If
             End Sub
        ' Attached before ShowDialog because the modal dialog raises the event while it is open.
        AddHandler x.okEvent, ok
        x.ShowDialog()
    End Sub

    Private Sub button_bank_to_bank_Click(sender As Object, e As System.EventArgs) Handles button_bank_to_bank.Click
        Dim x As New form_bank_to_bank
        x.ShowDialog()
    End Sub

    Private Sub image_super_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_super.MouseDown

        ' Same administrator test as button_user.
        If noe_user > 1 Then
            payam_msgbox("دسترسی فقط توسط مدیر سیستم امکان پذیر است")
            Return
        End If

        If msgbox_hazf("آیا مایلید دستورات اس کیو ال اجرا شود  ", 4, "اجرای دستورات اس کیو ال ") <> 6 Then Return
        chek_Decoding()
        Dim super As New super_vayzer(1)
        ' Either of the two listed entries reveals the hidden delete and bank-to-bank buttons.
        ' Neither equals the string below, so the handler returns after revealing them.
        Select Case super.pass__user
            Case "cdwx", "زیصط"
                button_delete_etelaat.Visibility = Windows.Visibility.Visible
                button_bank_to_bank.Visibility = Windows.Visibility.Visible
        End Select

        ' Only the exact string compared here opens sql_ejra, which is shown non-modally.
        If super.pass__user <> "007" Then Return
        Dim sql_a As New sql_ejra
        sql_a.Show()

    End Sub

    Private Sub button_sabt_kol_Click(sender As Object, e As System.EventArgs) Handles button_sabt_kol.Click
        sabt_mojadad_gh_t_sh_frosh_ba_kharid_jadid_va_update_sanad()
    End Sub

    Private Sub eslah_mandeh_avaldoreh_Click(sender As Object, e As System.EventArgs) Handles eslah_mandeh_avaldoreh.Click
        If msgbox_hazf("آیا مایلید مانده اول دوره حساب های بدهکاران و بستانکاران هر شخص به صورت تجمیع در اول دوره منظور شود و تفضیل های دوم و سوم (فرعی) آن حذف شود؟  ", 4, "یکی کردن حساب های بدهکاران و بستانکاران ") <> 6 Then Return

        Dim win As New msgbox_wait("درحال اصلاح مانده های اول دوره ...", 2, "")
        ' Rows are grouped on the key columns, so rows that differ only in tafzil_2 or tafzil_3
        ' fall into one group. The row with the highest id in each group receives the net balance:
        ' sums of 500 debit and 200 credit give debit 300 and credit 0, while 100 and 400 give
        ' debit 0 and credit 300. Equal sums give 0 on both sides.
        sqlExecute("update hesab_asnad_auto set debit=a.debit,credit=a.credit,tafzil_2='0',tafzil_3 ='0' " _
                   & " from (SELECT  MAX(id) AS id, case when SUM(debit)>SUM(credit)  then  SUM(debit)-SUM(credit) else 0 end AS debit," _
                   & " case when SUM(debit)>SUM(credit)  then  0 else SUM(credit)-SUM(debit) end AS credit " _
                   & " FROM dbo.hesab_asnad_auto  GROUP BY id_other, tarikh, shomareh, shomareh_auto, moi_id, tafzil_1, noe, bayegani, shomareh_update" _
                   & " HAVING  (bayegani = N'" & sal_mali & "') AND (noe = '10')" _
                   & " AND (moi_id IN  (SELECT id  FROM dbo.hesab_moi  WHERE  (LEFT(sanad_auto, 3) IN (239, 339)))) ) a" _
                   & " where hesab_asnad_auto.bayegani = N'" & sal_mali & "' and  hesab_asnad_auto.id= a.id")

        ' Must run after the update: it keeps exactly the MAX(id) rows. The update changed no
        ' grouping column, so the subquery picks the same survivors and deletes the other rows of
        ' each group.
        sqlExecute("delete dbo.hesab_asnad_auto where  (bayegani = N'" & sal_mali & "') AND (noe = '10')" _
                   & " AND (moi_id IN (SELECT  id  FROM dbo.hesab_moi  WHERE (LEFT(sanad_auto, 3) IN (239, 339))))  and id not in " _
                   & " (SELECT  MAX(id) AS id  FROM dbo.hesab_asnad_auto GROUP BY id_other, tarikh, shomareh, shomareh_auto, moi_id, tafzil_1, noe, bayegani, shomareh_update " _
                   & " HAVING  (bayegani = N'" & sal_mali & "') AND (noe = '10') AND (moi_id IN " _
                   & " (SELECT  id  FROM dbo.hesab_moi  WHERE  (LEFT(sanad_auto, 3) IN (239, 339)))) )")
        payam_msgbox("اصلاح مانده های اول دوره بدهکاران و بستانکاران با موفقیت انجام شد")
    End Sub
    Private Sub hazf_kol_asnad()

        ' Only an answer of 6 continues, followed by a save-permission check for the start of the
        ' fiscal year.
        If msgbox_eslah("آيا مايليد اسناد حسابداری  از ابتدای سال تا امروز حذف شوند  ؟", 4, "حذف اسناد حسابداری از اول دوره تا  امروز") <> 6 Then Return

        Dim sho_sal = Module1.shoroesal_mali()

        If dasrasi_user.dasrasi_sabt_save_ok("فروش", sho_sal) = False Then Return


        ' Each delete removes auto documents of one source type dated from sho_sal onwards, and
        ' the update after it clears that source's posted flag so it can be posted again. Here it
        ' is noe 1, 5, 6, 1007 and 8 for kharid, leaving rows whose kod_eslah_konandeh is 333.
        sqlExecute("delete hesab_asnad_auto where bayegani='" & sal_mali & "'  and tarikh>='" & sho_sal & "' and noe in (1,5,6,1007,8)  and not isnull(kod_eslah_konandeh,0) in (333)  ")
        sqlExecute("update kharid set sabt_hesabdari ='false' where  bayegani='" & sal_mali & "' and tarikh>='" & sho_sal & "'  ")
        ' When noe_hesabdari is 0, kharid rows of type 30 for the year are copied into a freshly
        ' dropped _temp_model_javaher before the delete below removes generated kharid rows of
        ' types above 9 that are not opening stock. The copy is not limited by date.
        If noe_hesabdari = 0 Then
            sqlExecute("IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[_temp_model_javaher]') AND type in (N'U')) DROP TABLE [dbo].[_temp_model_javaher]  select tarikh,shomareh_factor ,kod_kala,kod_anbar,sharh_kala_dar_in_kharid,vazn,standard_vazn,ojrat_ril,bayegani ,kod_noe_kharid,pish_farz_1_frosh,shomareh_factor_froshandeh   into _temp_model_javaher  from kharid where bayegani='" & sal_mali & "' and kod_noe_kharid =30")

            sqlExecute(" delete kharid where  bayegani ='" & sal_mali & "' and tarikh >='" & sho_sal & "' and   kod_noe_kharid >9 and mojodi_aval_doreh ='false' ")
            sqlExecute("update javaher set sabt='false'   where  bayegani ='" & sal_mali & "' and tarikh >='" & sho_sal & "' and mojodi_aval_doreh ='false' ")
        End If


        sqlExecute("delete hesab_asnad_auto where  bayegani='" & sal_mali & "'  and  noe in (2,88) and tarikh>='" & sho_sal & "'")
        sqlExecute("update frosh set sabt_hesabdari ='false' where  bayegani='" & sal_mali & "' and tarikh_frosh>='" & sho_sal & "'")

        sqlExecute("delete hesab_asnad_auto where  bayegani='" & sal_mali & "' and  noe =3 and tarikh>='" & sho_sal & "'")
        ' Unlike the other resets, this one is not filtered by bayegani; a receipt is reset when
        ' any of its three dates falls inside the fiscal year by dbo.tarikh_in_salmali.
        sqlExecute("update daryaft set sabt ='false' where  dbo.tarikh_in_salmali(isnull(tarikh_vagozari ,''))='true' or  dbo.tarikh_in_salmali(isnull(tarikh_vosul_vagozari ,''))='true' or (tarikh_ghabz_daryaft>='" & sho_sal & "' and dbo.tarikh_in_salmali(isnull(tarikh_ghabz_daryaft ,''))='true') ")

        sqlExecute("delete hesab_asnad_auto where  bayegani='" & sal_mali & "'  and  noe in (31,32) and tarikh>='" & sho_sal & "'")

        sqlExecute("delete hesab_asnad_auto where  bayegani='" & sal_mali & "'  and noe =4 and tarikh>='" & sho_sal & "'")
        sqlExecute("update pardakht set sabt ='false' where  bayegani='" & sal_mali & "'  and  tarikh>='" & sho_sal & "'")

        ' Renumbering runs last, after all deletions.
        shomareh_gozari_asnad()

        payam_msgbox("کل اسناد حسابداری از ابتدای دوره تا امروز حذف شد ( به جزء سند اول دوره و اسناد پورسانت و کرایه .. خرید ) . در صورت تمایل با کلید (اف 9) نسبت به ثبت حسابداری به صورت کلی اقدام نمائید ")

    End Sub
    Private Sub shomareh_gozari_asnad()
        ' Errors are shown but not rethrown, so hazf_kol_asnad still shows its completion message
        ' after a renumbering failure.
        Try
            shomarehgozari__asnad()
            sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try


    End Sub
End Class
