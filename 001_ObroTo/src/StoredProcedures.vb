Imports System.Data.SqlClient

''' <summary>
''' Module of insert helpers. Each public insert function concatenates its arguments into one INSERT
''' statement for a single table. It passes that text to tak_Data or sqlExecute and reports the
''' outcome as a Boolean. The conversion helpers at the end turn text into numbers and fall back to
''' 0 on failure.
''' </summary>
Module StoredProcedures

    ''' <summary>
    ''' Shared by every function in the module. Each insert assigns a complete new statement here
    ''' just before running it, so the field only holds the most recently built SQL text.
    ''' </summary>
    Dim sql_str As String

    ''' <summary>
    ''' Doubles each single quote so a value stays inside its quoted SQL literal: O'Brien becomes
    ''' O''Brien. Nothing is returned as Nothing, and VB's &amp; treats a Nothing string as empty,
    ''' so a missing argument ends up as '' in the statement.
    ''' </summary>
    Private Function sql_text(ByVal matn As String) As String
        If matn Is Nothing Then Return matn
        Return matn.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Adds one row to kala. Text fields go through sql_text, and name, moshakhasat and sharh get
    ''' the N prefix so they are sent as Unicode literals. maliat and kala_active are first parsed
    ''' by num, so text that fails to parse is stored as 0. The resulting Double is turned back into
    ''' text using the current culture's number format.
    ''' </summary>
    Public Function kala_insert(ByVal groh_kala_id As String, ByVal dasteh_kala_id As String, ByVal kala_id As String, ByVal barcode As String, ByVal name As String, ByVal moshakhasat As String, ByVal sharh As String, ByVal image_kod As String, ByVal vahed_meghdari As String, ByVal maliat As String, ByVal value As String, ByVal kala_active As String, ByVal darsad_sood As String) As Boolean

        ' Columns and values are matched only by position. Adding or removing a column means
        ' editing both lists at the same place and in the same order.
        sql_str = " INSERT INTO [dbo].[kala]   ( groh_kala_id,dasteh_kala_id,kala_id,barcode,name,moshakhasat,sharh,image_kod,vahed_meghdari, maliat, kala_active,darsad_sood )  VALUES  ( '" & sql_text(groh_kala_id) & "','" & sql_text(dasteh_kala_id) & "','" & sql_text(kala_id) & "','" & sql_text(barcode) & "',N'" & sql_text(name) & "',N'" & sql_text(moshakhasat) & "',N'" & sql_text(sharh) & "','" & sql_text(image_kod) & "','" & sql_text(vahed_meghdari) & "','" & num(maliat) & "','" & num(kala_active) & "','" & sql_text(darsad_sood) & "')"

        Try
            ' The function returns True exactly when tak_Data returns without throwing; any
            ' failure leads to the Catch below.
            tak_Data(sql_str)
            Return True
        Catch ex As Exception
            ' SQL Server error 229 is the permission-denied error, and only that case shows the
            ' access message. Every other failure returns False without a message. The TypeOf test
            ' makes sure the cast is only tried on a SqlException.
            If TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Adds one row to kharid. String arguments are quoted after sql_text. Boolean arguments are
    ''' concatenated as the text True or False. Double arguments are formatted with the current
    ''' culture, so 2.5 appears as '2.5' only where the decimal separator is a dot. The bayegani
    ''' column takes the module-level sal_mali value rather than an argument.
    ''' </summary>
    Public Function buoght_insert( _
                                  ByVal kod_noe_kharid As String, _
                                  ByVal tarikh As String, _
                                  ByVal shomareh_factor As String, _
                                  ByVal kod_froshandeh As String, _
                                  ByVal shomareh_factor_froshandeh As String, _
                                  ByVal nahveh_tasvieh As String, _
                                   ByVal shomareh_sanad As String, _
                                    ByVal sabt_hesabdari As String, _
                                 ByVal barcode_froshandeh As String, _
                                ByVal barcode_kala As String, _
                                ByVal mojodi_aval_doreh As Boolean, _
                                  ByVal maliat As String, _
                                    ByVal kod_anbardar As String, _
                                    ByVal kod_sandoghdar As String, _
                                   ByVal kod_hesabdar As String, _
                                   ByVal tarikh_eslah As String, _
                                 ByVal kod_eslah_konandeh As String, _
                                    ByVal kod_anbar As String, _
                                    ByVal kod_kala As String, _
                                      ByVal sharh_kala_dar_in_kharid As String, _
                                                ByVal vazn As Double, _
                                        ByVal tedad As Double, _
                                         ByVal ayar_tala As Double, _
                                         ByVal standard_vazn As Double, _
                                        ByVal ojrat_ril As Double, _
                                           ByVal ojrat_darsad_tala As Double, _
                                     ByVal arzesh_roz_tala As Double, _
                                               ByVal arzesh_kol As Double, _
                                   ByVal kod_javaher As String, _
                                        ByVal darsad_sood As Double, _
                                    ByVal pish_farz_1_frosh As Double, _
                                      ByVal kharid_ba_tala As Boolean, _
                                      ByVal noe_ashkhas As String) As Boolean

        ' Thirty-four columns are listed: the 33 arguments in signature order, with sal_mali
        ' inserted for bayegani just before noe_ashkhas. sharh_kala_dar_in_kharid is the only
        ' Unicode (N'') literal.
        sql_str = "INSERT INTO [dbo].[kharid] ([kod_noe_kharid],[tarikh],[shomareh_factor],[kod_froshandeh],[shomareh_factor_froshandeh],[nahveh_tasvieh] " & _
                     " , [shomareh_sanad],[sabt_hesabdari],[barcode_froshandeh],[barcode_kala],[mojodi_aval_doreh],[maliat]" & _
                    " , [kod_anbardar],[kod_sandoghdar],[kod_hesabdar],[tarikh_eslah],[kod_eslah_konandeh],[kod_anbar],[kod_kala],[sharh_kala_dar_in_kharid]" & _
               " , [vazn],[tedad],[ayar_tala],[standard_vazn],[ojrat_ril],[ojrat_darsad_tala],[arzesh_roz_tala],[arzesh_kol],[kod_javaher]" & _
               " , [darsad_sood],[pish_farz_1_frosh],[kharid_ba_tala],[bayegani],[noe_ashkhas])  " & _
     " VALUES ( '" & sql_text(kod_noe_kharid) & "','" & sql_text(tarikh) & "','" & sql_text(shomareh_factor) & "','" & sql_text(kod_froshandeh) & "','" & sql_text(shomareh_factor_froshandeh) & "','" & sql_text(nahveh_tasvieh) & _
                  "','" & sql_text(shomareh_sanad) & "','" & sql_text(sabt_hesabdari) & "','" & sql_text(barcode_froshandeh) & "','" & sql_text(barcode_kala) & "','" & mojodi_aval_doreh & "','" & sql_text(maliat) & _
                     "','" & sql_text(kod_anbardar) & "','" & sql_text(kod_sandoghdar) & "','" & sql_text(kod_hesabdar) & "','" & sql_text(tarikh_eslah) & "','" & sql_text(kod_eslah_konandeh) & "','" & sql_text(kod_anbar) & "','" & sql_text(kod_kala) & "',N'" & sql_text(sharh_kala_dar_in_kharid) & _
                        "','" & vazn & "','" & tedad & "','" & ayar_tala & "','" & standard_vazn & "','" & ojrat_ril & "','" & ojrat_darsad_tala & "','" & arzesh_roz_tala & "','" & arzesh_kol & "','" & sql_text(kod_javaher) & _
               "','" & darsad_sood & "','" & pish_farz_1_frosh & "','" & kharid_ba_tala & "', '" & sal_mali & "', '" & sql_text(noe_ashkhas) & "' )"


        ' A constraint violation, a conversion error from a badly formatted number or a lost
        ' connection all end the same way: False, with a message only for error 229.
        Try
            tak_Data(sql_str)
            Return True
        Catch ex As Exception
            If TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Writes to the same kharid table with the same values as buoght_insert. It has no noe_ashkhas
    ''' argument and instead sets the tolidi column to the literal 1, which buoght_insert never
    ''' sets. Rows written here can therefore be told apart by tolidi = 1.
    ''' </summary>
    Public Function tolid_insert( _
                                 ByVal kod_noe_kharid As String, _
                                 ByVal tarikh As String, _
                                 ByVal shomareh_factor As String, _
                                 ByVal kod_froshandeh As String, _
                                 ByVal shomareh_factor_froshandeh As String, _
                                 ByVal nahveh_tasvieh As String, _
                                  ByVal shomareh_sanad As String, _
                                   ByVal sabt_hesabdari As String, _
                                ByVal barcode_froshandeh As String, _
                               ByVal barcode_kala As String, _
                               ByVal mojodi_aval_doreh As Boolean, _
                                 ByVal maliat As String, _
                                   ByVal kod_anbardar As String, _
                                   ByVal kod_sandoghdar As String, _
                                  ByVal kod_hesabdar As String, _
                                  ByVal tarikh_eslah As String, _
                                ByVal kod_eslah_konandeh As String, _
                                   ByVal kod_anbar As String, _
                                   ByVal kod_kala As String, _
                                     ByVal sharh_kala_dar_in_kharid As String, _
                                               ByVal vazn As Double, _
                                       ByVal tedad As Double, _
                                        ByVal ayar_tala As Double, _
                                        ByVal standard_vazn As Double, _
                                       ByVal ojrat_ril As Double, _
                                          ByVal ojrat_darsad_tala As Double, _
                                    ByVal arzesh_roz_tala As Double, _
                                              ByVal arzesh_kol As Double, _
                                  ByVal kod_javaher As String, _
                                       ByVal darsad_sood As Double, _
                                   ByVal pish_farz_1_frosh As Double, _
                                     ByVal kharid_ba_tala As Boolean) As Boolean

        ' The trailing 1 in VALUES pairs with the unbracketed tolidi column at the end of the
        ' column list. sal_mali still fills bayegani just before it, so both lists must keep these
        ' last two entries in step.
        sql_str = "INSERT INTO [dbo].[kharid] ([kod_noe_kharid],[tarikh],[shomareh_factor],[kod_froshandeh],[shomareh_factor_froshandeh],[nahveh_tasvieh] " & _
                     " , [shomareh_sanad],[sabt_hesabdari],[barcode_froshandeh],[barcode_kala],[mojodi_aval_doreh],[maliat]" & _
                     " , [kod_anbardar],[kod_sandoghdar],[kod_hesabdar],[tarikh_eslah],[kod_eslah_konandeh],[kod_anbar],[kod_kala],[sharh_kala_dar_in_kharid]" & _
                " , [vazn],[tedad],[ayar_tala],[standard_vazn],[ojrat_ril],[ojrat_darsad_tala],[arzesh_roz_tala],[arzesh_kol],[kod_javaher]" & _
                " , [darsad_sood],[pish_farz_1_frosh],[kharid_ba_tala],[bayegani],tolidi)  " & _
      " VALUES ( '" & sql_text(kod_noe_kharid) & "','" & sql_text(tarikh) & "','" & sql_text(shomareh_factor) & "','" & sql_text(kod_froshandeh) & "','" & sql_text(shomareh_factor_froshandeh) & "','" & sql_text(nahveh_tasvieh) & _
                   "','" & sql_text(shomareh_sanad) & "','" & sql_text(sabt_hesabdari) & "','" & sql_text(barcode_froshandeh) & "','" & sql_text(barcode_kala) & "','" & mojodi_aval_doreh & "','" & sql_text(maliat) & _
                      "','" & sql_text(kod_anbardar) & "','" & sql_text(kod_sandoghdar) & "','" & sql_text(kod_hesabdar) & "','" & sql_text(tarikh_eslah) & "','" & sql_text(kod_eslah_konandeh) & "','" & sql_text(kod_anbar) & "','" & sql_text(kod_kala) & "',N'" & sql_text(sharh_kala_dar_in_kharid) & _
                         "','" & vazn & "','" & tedad & "','" & ayar_tala & "','" & standard_vazn & "','" & ojrat_ril & "','" & ojrat_darsad_tala & "','" & arzesh_roz_tala & "','" & arzesh_kol & "','" & sql_text(kod_javaher) & _
                "','" & darsad_sood & "','" & pish_farz_1_frosh & "','" & kharid_ba_tala & "', '" & sal_mali & "',1 )"


        Try
            tak_Data(sql_str)
            Return True
        Catch ex As Exception
            If TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Adds one row to javaher. Unlike the kharid inserts, every argument arrives as a String,
    ''' numeric ones included, and is written as a quoted literal after sql_text. The text is stored
    ''' exactly as the caller formatted it, and any conversion the column type needs is done by SQL
    ''' Server.
    ''' </summary>
    Public Function javaher_insert( _
                       ByVal tarikh As String, _
                       ByVal shomareh_factor As String, _
                       ByVal shomareh_factor_froshandeh As String, _
                       ByVal barcode_froshandeh As String, _
                       ByVal kod_noe_kharid As String, _
                       ByVal kod_javaher As String, _
                       ByVal kod_anbar As String, _
                       ByVal kod_payeh_ojrat As String, _
                       ByVal vazn As String, _
                       ByVal ayar_tala As String, _
                       ByVal standard_vazn As String, _
                       ByVal ojrat_ril As String, _
                       ByVal ojrat_darsad_tala As String, _
                       ByVal ril As String, _
                       ByVal tedad As String, _
                       ByVal kod_mekhrajkar As String, _
                       ByVal kharid_ba_tala As String, _
                       ByVal arzesh_roz_tala As String, _
                       ByVal kod_anbardar As String, _
                       ByVal kod_sandoghdar As String, _
                       ByVal sabt As String, _
                       ByVal mojodi_aval_doreh As String) As Boolean
        ' Twenty-three columns: the 22 arguments in signature order, followed by sal_mali for
        ' bayegani. None of these literals has the N prefix.
        sql_str = "INSERT INTO [dbo].[javaher] ([tarikh],[shomareh_factor],[shomareh_factor_froshandeh],[barcode_froshandeh],[kod_noe_kharid],[kod_javaher] " & _
                 ",[kod_anbar],[kod_payeh_ojrat],[vazn],[ayar_tala],[standard_vazn],[ojrat_ril],[ojrat_darsad_tala],[ril],[tedad],[kod_mekhrajkar],[kharid_ba_tala] " & _
                 ",[arzesh_roz_tala],[kod_anbardar],[kod_sandoghdar],[sabt],[mojodi_aval_doreh],[bayegani])  " & _
     "VALUES('" & sql_text(tarikh) & "','" & sql_text(shomareh_factor) & "','" & sql_text(shomareh_factor_froshandeh) & "','" & sql_text(barcode_froshandeh) & "','" & sql_text(kod_noe_kharid) & "'," & _
              "'" & sql_text(kod_javaher) & "','" & sql_text(kod_anbar) & "','" & sql_text(kod_payeh_ojrat) & "','" & sql_text(vazn) & "','" & sql_text(ayar_tala) & "','" & sql_text(standard_vazn) & "','" & sql_text(ojrat_ril) & "'," & _
              "'" & sql_text(ojrat_darsad_tala) & "','" & sql_text(ril) & "','" & sql_text(tedad) & "','" & sql_text(kod_mekhrajkar) & "','" & sql_text(kharid_ba_tala) & "'," & _
              "'" & sql_text(arzesh_roz_tala) & "','" & sql_text(kod_anbardar) & "','" & sql_text(kod_sandoghdar) & "','" & sql_text(sabt) & "','" & sql_text(mojodi_aval_doreh) & "', '" & sal_mali & "' )"


        Try
            tak_Data(sql_str)
            ' True only means tak_Data did not throw.
            Return True
        Catch ex As Exception
            If TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Adds one row to javaher_sang holding id_javaher, name_sang, vazn and tedad, plus the
    ''' id_kharid number. It sends the statement through sqlExecute rather than tak_Data, and it
    ''' writes no sal_mali value.
    ''' </summary>
    Public Function javaher_sang_insert(ByVal id_javaher As String, _
                                        ByVal name_sang As String, _
                                          ByVal vazn As String, _
                                        ByVal tedad As String, _
                                        ByVal id_kharid As Integer) As Boolean


        ' id_kharid is an Integer, so VB formats it as digits; it is still quoted like the rest,
        ' e.g. '17'.
        sql_str = "INSERT INTO [dbo].[javaher_sang] (id_javaher, name_sang , vazn , tedad ,id_kharid) " & _
                 " VALUES('" & sql_text(id_javaher) & "','" & sql_text(name_sang) & "','" & sql_text(vazn) & "','" & sql_text(tedad) & "','" & id_kharid & "' )"


        Try
            ' sqlExecute is used here instead of tak_Data. Whatever it throws is handled in the
            ' Catch below and turns into False.
            sqlExecute(sql_str)
            Return True
        Catch ex As Exception
            If CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Adds one row to frosh. Every value is a String quoted after sql_text, and only
    ''' sharh_kala_dar_in_kharid is Unicode. Values map to columns purely by position, so tarikh
    ''' fills tarikh_frosh and ojrat_ril_2 fills ojrat_darsad_tala.
    ''' </summary>
    Public Function frosh_insert(ByVal noe_frosh As String, _
                                 ByVal tarikh As String, _
                                 ByVal kod_kharidar As String, _
                                 ByVal frosh_shomareh_factor As String, _
                                 ByVal vaziat_tasvieh As String, _
                                 ByVal shomareh_sanad As String, _
                               ByVal sabt_hesabdari As String, _
                                   ByVal kod_anbardar As String, _
                                   ByVal kod_sandoghdar As String, _
                                  ByVal kod_hesabdar As String, _
                                  ByVal tarikh_eslah As String, _
                                ByVal kod_eslah_konandeh As String, _
                                   ByVal kod_anbar As String, _
                                   ByVal kod_kala As String, _
                                     ByVal sharh_kala_dar_in_kharid As String, _
                                               ByVal vazn As String, _
                                       ByVal tedad As String, _
                                        ByVal ayar_tala As String, _
                                        ByVal standard_vazn As String, _
                                       ByVal ojrat_ril As String, _
                                       ByVal ojrat_ril_2 As String, _
                                    ByVal arzesh_roz_tala As String, _
                                              ByVal arzesh_kol As String, _
                                  ByVal javaher_ril As String, _
                                     ByVal frosh_ba_tala As String, _
                                     ByVal noe_ashkhas As String) As Boolean

        ' Twenty-seven columns: the 26 arguments in signature order, with sal_mali for bayegani
        ' placed just before noe_ashkhas.
        sql_str = "INSERT INTO [dbo].[frosh] ([noe_frosh],[tarikh_frosh],[kod_kharidar],[frosh_shomareh_factor],[vaziat_tasvieh] " & _
                     " , [shomareh_sanad],[sabt_hesabdari]" & _
                " , [kod_anbardar],[kod_sandoghdar],[kod_hesabdar],[tarikh_eslah],[kod_eslah_konandeh],[kod_anbar],[kod_kala],[sharh_kala_dar_in_kharid]" & _
           " , [vazn],[tedad],[ayar_tala],[standard_vazn],[ojrat_ril],[ojrat_darsad_tala],[arzesh_roz_tala],[arzesh_kol],[javaher_ril]" & _
           " , [frosh_ba_tala],[bayegani],[noe_ashkhas])  " & _
     " VALUES ( '" & sql_text(noe_frosh) & "','" & sql_text(tarikh) & "','" & sql_text(kod_kharidar) & "','" & sql_text(frosh_shomareh_factor) & "','" & sql_text(vaziat_tasvieh) & _
                  "','" & sql_text(shomareh_sanad) & "','" & sql_text(sabt_hesabdari) & _
                        "','" & sql_text(kod_anbardar) & "','" & sql_text(kod_sandoghdar) & "','" & sql_text(kod_hesabdar) & "','" & sql_text(tarikh_eslah) & "','" & sql_text(kod_eslah_konandeh) & "','" & sql_text(kod_anbar) & "','" & sql_text(kod_kala) & "',N'" & sql_text(sharh_kala_dar_in_kharid) & _
                           "','" & sql_text(vazn) & "','" & sql_text(tedad) & "','" & sql_text(ayar_tala) & "','" & sql_text(standard_vazn) & "','" & sql_text(ojrat_ril) & "','" & sql_text(ojrat_ril_2) & "','" & sql_text(arzesh_roz_tala) & "','" & sql_text(arzesh_kol) & "','" & sql_text(javaher_ril) & _
               "','" & sql_text(frosh_ba_tala) & "', '" & sal_mali & "', '" & sql_text(noe_ashkhas) & "' )"


        Try
            tak_Data(sql_str)
            ' Success is reported as soon as tak_Data returns without an exception.
            Return True
        Catch ex As Exception

            If TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            ' Runs only after a failure, and can follow the permission message for the same
            ' failure. If the weight text contains a slash, e.g. vazn "2/5", it adds a hint about
            ' the Windows regional number-format settings. Text such as '2/5' is not a number SQL
            ' Server can convert.
            If InStr(vazn, "/") > 0 Then payam_msgbox("لطفا ممیز سیستم را در کنترل پنل  تغییر دهید در آدرس change date,time,or number format>format>persian>addittional setting>     National =ابتدا ریست و بعدا آخرین گزینه ")

            Return False
        End Try


    End Function


    ''' <summary>
    ''' Same frosh insert as frosh_insert, with one extra argument, kod_bed_bes_va_raygan, written
    ''' as a 28th column. Error handling, including the slash hint on vazn, is identical.
    ''' </summary>
    Public Function mavad_masrafi_insert(ByVal noe_frosh As String, _
                                 ByVal tarikh As String, _
                                 ByVal kod_kharidar As String, _
                                 ByVal frosh_shomareh_factor As String, _
                                 ByVal vaziat_tasvieh As String, _
                                 ByVal shomareh_sanad As String, _
                               ByVal sabt_hesabdari As String, _
                                   ByVal kod_anbardar As String, _
                                   ByVal kod_sandoghdar As String, _
                                  ByVal kod_hesabdar As String, _
                                  ByVal tarikh_eslah As String, _
                                ByVal kod_eslah_konandeh As String, _
                                   ByVal kod_anbar As String, _
                                   ByVal kod_kala As String, _
                                     ByVal sharh_kala_dar_in_kharid As String, _
                                               ByVal vazn As String, _
                                       ByVal tedad As String, _
                                        ByVal ayar_tala As String, _
                                        ByVal standard_vazn As String, _
                                       ByVal ojrat_ril As String, _
                                       ByVal ojrat_ril_2 As String, _
                                    ByVal arzesh_roz_tala As String, _
                                              ByVal arzesh_kol As String, _
                                  ByVal javaher_ril As String, _
                                     ByVal frosh_ba_tala As String, _
                                     ByVal noe_ashkhas As String, _
                                     ByVal kod_bed_bes_va_raygan As String) As Boolean

        ' Only the final value differs from frosh_insert: kod_bed_bes_va_raygan pairs with the new
        ' last column, after noe_ashkhas. The positional mapping of ojrat_ril_2 to
        ' ojrat_darsad_tala is kept.
        sql_str = "INSERT INTO [dbo].[frosh] ([noe_frosh],[tarikh_frosh],[kod_kharidar],[frosh_shomareh_factor],[vaziat_tasvieh] " & _
                     " , [shomareh_sanad],[sabt_hesabdari]" & _
                " , [kod_anbardar],[kod_sandoghdar],[kod_hesabdar],[tarikh_eslah],[kod_eslah_konandeh],[kod_anbar],[kod_kala],[sharh_kala_dar_in_kharid]" & _
           " , [vazn],[tedad],[ayar_tala],[standard_vazn],[ojrat_ril],[ojrat_darsad_tala],[arzesh_roz_tala],[arzesh_kol],[javaher_ril]" & _
           " , [frosh_ba_tala],[bayegani],[noe_ashkhas],[kod_bed_bes_va_raygan])  " & _
     " VALUES ( '" & sql_text(noe_frosh) & "','" & sql_text(tarikh) & "','" & sql_text(kod_kharidar) & "','" & sql_text(frosh_shomareh_factor) & "','" & sql_text(vaziat_tasvieh) & _
                  "','" & sql_text(shomareh_sanad) & "','" & sql_text(sabt_hesabdari) & _
                        "','" & sql_text(kod_anbardar) & "','" & sql_text(kod_sandoghdar) & "','" & sql_text(kod_hesabdar) & "','" & sql_text(tarikh_eslah) & "','" & sql_text(kod_eslah_konandeh) & "','" & sql_text(kod_anbar) & "','" & sql_text(kod_kala) & "',N'" & sql_text(sharh_kala_dar_in_kharid) & _
                           "','" & sql_text(vazn) & "','" & sql_text(tedad) & "','" & sql_text(ayar_tala) & "','" & sql_text(standard_vazn) & "','" & sql_text(ojrat_ril) & "','" & sql_text(ojrat_ril_2) & "','" & sql_text(arzesh_roz_tala) & "','" & sql_text(arzesh_kol) & "','" & sql_text(javaher_ril) & _
               "','" & sql_text(frosh_ba_tala) & "', '" & sal_mali & "','" & sql_text(noe_ashkhas) & "','" & sql_text(kod_bed_bes_va_raygan) & "' )"


        Try
            tak_Data(sql_str)
            Return True
        Catch ex As Exception

            If TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            If InStr(vazn, "/") > 0 Then payam_msgbox("لطفا ممیز سیستم را در کنترل پنل  تغییر دهید در آدرس change date,time,or number format>format>persian>addittional setting>     National =ابتدا ریست و بعدا آخرین گزینه ")

            Return False
        End Try


    End Function

    ''' <summary>
    ''' Adds one row to daryaft. The two Double amounts are sent as SqlParameter values instead of
    ''' text, so they keep their numeric type and the culture's decimal separator never enters the
    ''' SQL. The Integer arguments shomareh_ghabz_daryaft and noe_daryaft are written unquoted,
    ''' while the Integer shomareh_frosh is quoted.
    ''' </summary>
    Public Function daryaft_insert(ByVal shomareh_ghabz_daryaft As Integer _
                                  , ByVal tarikh_ghabz_daryaft As String _
                                , ByVal kod_pardakht_konandeh As String _
                                , ByVal noe_daryaft As Integer _
                                , ByVal tarikh As String _
                                , ByVal shomareh_frosh As Integer _
                                , ByVal sharh As String _
                                , ByVal sabt As String _
                                 , ByVal ril As Double _
                                , ByVal ril_taffikh_ezafeh_kasri As Double _
                                    , ByVal shomareh_chek As String _
                                     , ByVal shomareh_jari As String _
                                    , ByVal tarikh_chek As String _
                                      , ByVal bank_name As String _
                                    , ByVal kod_daryaf_konandeh As String _
                                   , ByVal sryal_chek As String _
                                   , ByVal noe_ashkhas As String) As Boolean

        ' kod_sandoghdar is filled from id_user through @kod_sandoghdar, not from any argument.
        ' sryal_chek fills serial_chek, and sharh and bank_name are the Unicode literals.
        sql_str = "INSERT INTO [dbo].[daryaft] ([shomareh_ghabz_daryaft],[tarikh_ghabz_daryaft],[kod_pardakht_konandeh],[noe_daryaft] " & _
                   ",[tarikh],[shomareh_frosh],[sharh],[sabt],[ril],[ril_taffikh_ezafeh_kasri],[shomareh_chek],[shomareh_jari],[tarikh_chek],[bank_name],[kod_daryaf_konandeh],[kod_sandoghdar],[bayegani],[serial_chek],[noe_ashkhas]) " & _
                   "VALUES ( " & shomareh_ghabz_daryaft & ",'" & sql_text(tarikh_ghabz_daryaft) & "','" & sql_text(kod_pardakht_konandeh) & "'," & noe_daryaft & ",'" & _
                   sql_text(tarikh) & "','" & shomareh_frosh & "',N'" & sql_text(sharh) & "','" & sql_text(sabt) & "',@ril,@ril_taffikh_ezafeh_kasri,'" & sql_text(shomareh_chek) & "','" & sql_text(shomareh_jari) & "','" & sql_text(tarikh_chek) & "',N'" & sql_text(bank_name) & "','" & sql_text(kod_daryaf_konandeh) & "',@kod_sandoghdar, '" & sal_mali & "','" & sql_text(sryal_chek) & "','" & sql_text(noe_ashkhas) & "' )"
        Try
            ' Each @name in the statement needs a matching SqlParameter in this call. If one is
            ' left out, SQL Server rejects the statement with an undeclared-variable error, and
            ' the function returns False.
            tak_Data(sql_str, New SqlParameter("@kod_sandoghdar", id_user), New SqlParameter("@ril", ril), New SqlParameter("@ril_taffikh_ezafeh_kasri", ril_taffikh_ezafeh_kasri))
            Return True
        Catch ex As Exception
            ' Unlike most inserts here, there is no permission message: every failure, error 229
            ' included, only returns False.
            Return False
        End Try


    End Function

    Public Function pardakht_insert(ByVal shomareh_ghabz_pardakht As Integer _
                                  , ByVal tarikh_ghabz_pardakht As String _
                                , ByVal kod_daryaf_konandeh As String _
                                , ByVal noe_pardakht As Integer _
                                , ByVal tarikh As String _
                                , ByVal sharh As String _
                                , ByVal sabt As String _
                                 , ByVal ril As Double _
                                    , ByVal shomareh_chek As String _
                                     , ByVal shomareh_jari As String _
                                    , ByVal tarikh_chek As String _
                                      , ByVal bank_name As String _
                                    , ByVal kod_pardakht_konandeh As String _
                                   , ByVal kod_sandogh_dar As String _
                                   , ByVal vajhe_bargashti As String _
                                   , ByVal noe_ashkhas As String) As Boolean


        ' shomareh_ghabz_pardakht and noe_pardakht are Integers written without quotes, so a value
        ' like 0 appears as a bare 0 in the statement.
        sql_str = "INSERT INTO [dbo].[pardakht] ([shomareh],[tarikh],[kod_daryaft_konandeh],[noe_pardakht] " & _
                   ",[pardakht_date] ,[sharh],[sabt],[mablagh],[shomareh_chek],[shomareh_jari],[tarikh_chek],[namebank],[kod_pardakht_konandeh],[kod_sandoghdar],[bayegani],[vajhe_bargashti],[noe_ashkhas]) " & _
                   "VALUES ( " & shomareh_ghabz_pardakht & ",'" & sql_text(tarikh_ghabz_pardakht) & "','" & sql_text(kod_daryaf_konandeh) & "'," & noe_pardakht & ",'" & _
                   sql_text(tarikh) & "',N'" & sql_text(sharh) & "','" & sql_text(sabt) & "',@ril,'" & sql_text(shomareh_chek) & "','" & sql_text(shomareh_jari) & "','" & sql_text(tarikh_chek) & "',N'" & sql_text(bank_name) & "','" & sql_text(kod_pardakht_konandeh) & "','" & sql_text(kod_sandogh_dar) & "','" & sal_mali & "','" & sql_text(vajhe_bargashti) & "','" & sql_text(noe_ashkhas) & "' )"
        Try
            ' Only @ril is passed, since mablagh is the only parameterised value. The amount keeps
            ' its Double type instead of being formatted as text.
            tak_Data(sql_str, New SqlParameter("@ril", ril))
            Return True
        Catch ex As Exception
            ' Any failure, permission errors included, returns False without a message.
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Adds one row to ashkhas. name and address are Unicode literals; the phone, fax, email, noe
    ''' and image fields are plain quoted text. It sends the statement through sqlExecute.
    ''' </summary>
    Public Function ashkhas_insert(ByVal id As String, _
                                 ByVal name As String, _
                                 ByVal address As String, _
                                 ByVal mobile_1 As String, _
                                 ByVal mobile_2 As String, _
                                 ByVal tel As String, _
                                 ByVal fax As String, _
                                 ByVal email As String, _
                                 ByVal noe As String, _
                                      ByVal image_kod As String) As Boolean
        ' Ten columns, filled in the same order as the ten arguments.
        sql_str = "INSERT INTO [dbo].[ashkhas] ([id],[name],[address],[mobile_1],[mobile_2],[tel],[fax],[email],[noe],[image_kod]) " & _
                " VALUES( '" & sql_text(id) & "',N'" & sql_text(name) & "',N'" & sql_text(address) & "','" & sql_text(mobile_1) & "','" & sql_text(mobile_2) & "','" & sql_text(tel) & "','" & sql_text(fax) & "','" & sql_text(email) & "','" & sql_text(noe) & "','" & sql_text(image_kod) & "')"

        Try
            sqlExecute(sql_str)
            Return True
        Catch ex As Exception
            If CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Adds one row to hesab_asnad_auto. The Integer arguments shomareh, noe, shomareh_factor and
    ''' sabt are formatted as digits and quoted. debit and credit are Doubles concatenated in the
    ''' current culture's format, e.g. '1500000' or '12.5'.
    ''' </summary>
    Public Function hesab_insert(ByVal _tarikh As String, _
                                    ByVal shomareh As Integer, _
                                    ByVal shomareh_auto As Integer, _
                                    ByVal moi_id As String, _
                                    ByVal tafzil_1 As String, _
                                    ByVal tafzil_2 As String, _
                                     ByVal tafzil_3 As String, _
                                    ByVal modir_id As String, _
                                    ByVal noe As Integer, _
                                    ByVal shomareh_factor As Integer, _
                                    ByVal tarikh_factor As String, _
                                    ByVal kod_hesabdar As String, _
                                    ByVal sabt As Integer, _
                                     ByVal tarikh_eslah_sanad As String, _
                                      ByVal kod_eslah_konandeh As String, _
                                      ByVal sharh_sanad As String, _
                                      ByVal debit As Double, _
                                   ByVal credit As Double, _
                                   ByVal shomareh_jadid As String) As Boolean
        ' The shomareh_auto column is filled by the database function dbo.Shomareh_Sanad, which
        ' SQL Server evaluates at insert time with 33, the quoted date and shomareh. sharh_sanad
        ' fills sharh and shomareh_jadid fills shomareh_update. bayegani gets sal_mali.
        sql_str = "INSERT INTO [dbo].[hesab_asnad_auto] ([tarikh],[shomareh],[shomareh_auto],[moi_id],[tafzil_1],[tafzil_2],[tafzil_3],[modir_id],[noe],[shomareh_factor],[tarikh_factor],[kod_hesabdar],[sabt],[tarikh_eslah_sanad],[kod_eslah_konandeh],[sharh],[debit],[credit],[bayegani],[shomareh_update]) " & _
                   " VALUES( '" & sql_text(_tarikh) & "','" & shomareh & "', dbo.Shomareh_Sanad (33, '" & sql_text(_tarikh) & "' ,'" & shomareh & "') ,'" & sql_text(moi_id) & "','" & sql_text(tafzil_1) & "','" & sql_text(tafzil_2) & "','" & sql_text(tafzil_3) & "','" & sql_text(modir_id) & "','" & noe & "','" & shomareh_factor & "','" & sql_text(tarikh_factor) & "','" & _
                    sql_text(kod_hesabdar) & "','" & sabt & "','" & sql_text(tarikh_eslah_sanad) & "','" & sql_text(kod_eslah_konandeh) & "',N'" & sql_text(sharh_sanad) & "','" & debit & "','" & credit & "', '" & sal_mali & "','" & sql_text(shomareh_jadid) & "')  "


        Try
            tak_Data(sql_str)
            Return True
        Catch ex As Exception
            If TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Adds one row to hesab_kol. id is stored as given, name goes into kol_title as a Unicode
    ''' literal, and noe goes into the type column.
    ''' </summary>
    Public Function hesab_kol__insert(ByVal id As String, _
                                      ByVal name As String, _
                                      ByVal noe As String) As Boolean
        sql_str = "INSERT INTO [dbo].[hesab_kol] ([id],[kol_title],[type] ) VALUES( '" & sql_text(id) & "',N'" & sql_text(name) & "','" & sql_text(noe) & "')"


        Try
            tak_Data(sql_str)
            Return True
        Catch ex As Exception
            If TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same shape as hesab_kol__insert, but it writes to hesab_moi and its moi_title column.
    ''' </summary>
    Public Function hesab_moi__insert(ByVal id As String, _
                                     ByVal name As String, _
                                     ByVal noe As String) As Boolean
        sql_str = "INSERT INTO [dbo].[hesab_moi] ([id],[moi_title],[type] ) VALUES( '" & sql_text(id) & "',N'" & sql_text(name) & "','" & sql_text(noe) & "')"


        Try
            tak_Data(sql_str)
            Return True
        Catch ex As Exception
            If TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes to tafzil, whose type column is spelled tepe here. It calls sqlExecute, while the
    ''' hesab_kol and hesab_moi inserts use tak_Data.
    ''' </summary>
    Public Function hesab_tafzil__insert(ByVal id As String, _
                                    ByVal name As String, _
                                    ByVal noe As String) As Boolean
        sql_str = "INSERT INTO [dbo].[tafzil] ([id],[name],[tepe] ) VALUES( '" & sql_text(id) & "',N'" & sql_text(name) & "','" & sql_text(noe) & "')"


        Try
            sqlExecute(sql_str)
            Return True
        Catch ex As Exception
            If CType(ex, SqlException).Number = 229 Then msgbox1("انجام عملیات فوق برای سطح دسترسی شما تعریف نشده است .", "پیام سیستم", 0)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' In VB, a String compared with = Nothing is True for both Nothing and "", so either input
    ''' gives "0". Any other text, even "abc" or a single space, comes back unchanged, since
    ''' Convert.ToString on a String returns that string.
    ''' </summary>
    Public Function str_num(ByVal str1 As String) As String
        Try
            If str1 = Nothing Then
                Return "0"
            End If
            Return Convert.ToString(str1)

        Catch ex As Exception
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' For a Boolean, Nothing means False, so a False argument takes the first branch. True passes
    ''' through Convert.ToBoolean unchanged. The result therefore always equals the argument.
    ''' </summary>
    Public Function num_boolean(ByVal adad As Boolean) As Boolean
        Try
            If adad = Nothing Then
                Return False
            End If
            Return Convert.ToBoolean(adad)

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function num(ByVal adad As String) As Double
        Try
            If adad = Nothing Then
                Return 0
            End If
            Return Convert.ToDouble(adad)

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Convert.ToInt32 accepts only whole numbers within range. "42" gives 42, while "12.5" (format
    ''' error) and "3000000000" (beyond Int32) both throw and come back as 0. Nothing and "" also
    ''' give 0.
    ''' </summary>
    Public Function num_Integer(ByVal adad As String) As Integer
        Try
            If adad = Nothing Then
                Return 0
            End If
            Return Convert.ToInt32(adad)

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same steps and results as num. Nothing or "" gives 0, other text is parsed with the current
    ''' culture, and any parse failure also gives 0.
    ''' </summary>
    Public Function doub(ByVal adad As String) As Double
        Try
            If adad = Nothing Then
                Return 0
            End If
            Return Convert.ToDouble(adad)

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Decimal counterpart of num. Nothing or "" gives 0, other text goes through Convert.ToDecimal
    ''' with the current culture, and any exception becomes 0. Because Decimal is base-10, "0.1" is
    ''' held exactly.
    ''' </summary>
    Public Function dec(ByVal adad As String) As Decimal
        Try
            If adad = Nothing Then
                Return 0
            End If
            Return Convert.ToDecimal(adad)

        Catch ex As Exception
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Gets SQL text by passing "sharik" to file_dll_read and hands it to sqlExecute. The
    ''' completion message appears only if both calls return without throwing. An exception from
    ''' either call skips that message and shows its Message through payam_msgbox instead.
    ''' </summary>
    Public Sub mohasebeh_sharik()
        Try
            Dim Sql As String = file_dll_read("sharik")
            sqlExecute(Sql)
            msgbox1("محاسبه تسهیم سود انجام شد", "پیام سیستم", 0)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub


End Module
