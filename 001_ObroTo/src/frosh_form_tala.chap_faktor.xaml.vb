' Prints the sale invoice selected in the form's grid through one of several DevExpress report
' layouts, chosen by the user_noe_chap_frosh setting. The single method takes the invoice date,
' number and buyer id from the form, escapes them with matn_sql, and puts them into every query.
' Those queries fetch line items, seller details from the options table, buyer address and account
' balances. Each layout fills its labels and then hands the report to a ReportPrintTool. Depending
' on ersal_imail and chap_auto, that tool exports a page image to strJPGFile, opens a ribbon
' preview, or prints directly. Every runtime error is routed to one handler that shows the error
' text.
Imports DevExpress.XtraReports.UI
Imports DevExpress.Xpf.Core
Imports DevExpress.XtraPrinting
Imports Drawing = System.Drawing
Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Output is produced only when noe_hesabdari is 0 and user_noe_chap_frosh is 1, 2, 3, 5, 11,
    ''' 12 or 13, each value building its own report class. Any other value, such as 4, reads the
    ''' grid and builds the query text, then leaves without output or message. The layout tests are
    ''' separate If blocks rather than ElseIf, so the order of the blocks is the order in which a
    ''' matching value is checked.
    ''' </summary>
    Private Sub chap_faktor_rol_a4_a5_b5_sefareshi()
        ' Any runtime error jumps to payan, which shows the error message and ends the method with
        ' nothing printed.
        On Error GoTo payan

        '================================
        Dim tarikh = CType(grid.CurrentItem, DataRowView)("tarikh_frosh")

        Dim moshtari
        Dim shomare_factor As String

        Dim roz_tala As String
        Dim katal As String
        Dim ayar As String
        Dim full_kod
        Dim kalaname
        Dim image_kod As String

        Dim arzesh_kol = CType(grid.CurrentItem, DataRowView)("arzesh_kol").ToString

        moshtari = CType(grid.CurrentItem, DataRowView)("kharidar_name")
        shomare_factor = CType(grid.CurrentItem, DataRowView)("frosh_shomareh_factor").ToString

        katal = CType(grid.CurrentItem, DataRowView)("standard_vazn").ToString

        ayar = CType(grid.CurrentItem, DataRowView)("ayar_tala").ToString
        full_kod = CType(grid.CurrentItem, DataRowView)("full_kod")
        image_kod = CType(grid.CurrentItem, DataRowView)("image_kod").ToString

        kalaname = CType(grid.CurrentItem, DataRowView)("kala_name") & " " & CType(grid.CurrentItem, DataRowView)("moshakhasat")
        roz_tala = CType(grid.CurrentItem, DataRowView)("arzesh_roz_tala").ToString

        ' The date picker text, the invoice number box and the buyer combo value, not the grid
        ' row, identify the invoice in all queries below. Each passes through matn_sql because it
        ' is placed inside quoted SQL literals.
        Dim tarikh_matn As String = matn_sql(tarikh_persianDatePicker.text)
        Dim shomareh_matn As String = matn_sql(shomareh.Text)
        Dim ashkhas_matn As String = matn_sql(comboashkhas.value_combo)

        ' Shared line-item query for layouts 1, 2, 5, 12 and 13. It numbers rows by arzesh_kol
        ' from highest to lowest, so the most valuable line is row 1. For items whose kod_kala
        ' starts with 999, it returns an empty vazn and weight_name and a formatted tedad of 0, so
        ' those lines print without weight or quantity.
        Dim string_sql = "SELECT    ROW_NUMBER() OVER (ORDER BY arzesh_kol desc) AS row" & _
                ",id, noe_frosh, tarikh_frosh, kod_kharidar, frosh_shomareh_factor, vaziat_tasvieh, shomareh_sanad, sabt_hesabdari, bayegani, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah" & _
                ",   kod_kala" & _
                ",  case when left(kod_kala,3)='999' then '' else  convert(char,vazn) end as vazn" & _
                ",dbo.format_number(case when left(kod_kala,3)='999' then 0 else  tedad end) as tedad" & _
                ", ayar_tala, standard_vazn, ojrat_ril, arzesh_roz_tala, arzesh_kol, javaher_ril, anbarer_name, vahed_name, hesaber_name" & _
                ",  full_kod, BarCode, kala_name, " & _
                " sharh, vahed_meghdari,case when left(kod_kala,3)='999' then '' else  weight_name end as  weight_name, ril, darsad_sood, kala_active" & _
                ", maliat, groh_kala_name, dasteh_kala_name, anbar_name, " & _
                " frosh_ba_tala, darsad_arzesh_amani, ojrat_darsad_tala, kharidar_name, image_kod, fi_frosh" & _
                " FROM   View_frosh('" & tarikh_matn & "','" & shomareh_matn & "')  "

        ' Printing continues only for noe_hesabdari 0; any other value returns here silently,
        ' before any report object is created.
        If noe_hesabdari = 0 Then
        Else
            Exit Sub
        End If

        ' Layout 1 uses print_faktor_rol_tala and fills only the company name, address, total in
        ' words and row numbers.
        If user_noe_chap_frosh = 1 Then

            Dim report_a4 As New print_faktor_rol_tala
            ' The report binds to the DataTable that databasetable returns for string_sql, so its
            ' fields are the column names selected there.
            report_a4.DataSource = databasetable(string_sql)
            With report_a4
                ' Each options value is fetched with its own top(1) query, so only the first
                ' options row is ever used.
                .name_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = tak_Data("select top(1) adres  from options")
                .jam_horof.Text = " جمع کل به حروف : " & GetNumber(Convert.ToDouble(tak_Data(" select sum(arzesh_kol) from  View_frosh('" & tarikh_matn & "','" & shomareh_matn & "') ")).ToString) & "  "
                ' Binds the row label to the row column that ROW_NUMBER produces in string_sql, so
                ' line numbers follow the descending arzesh_kol order.
                .row_text.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh().row")})
                Using printTool1 As New ReportPrintTool(report_a4)
                    ' A value of 1 scales the generated document so its content fits one page in
                    ' width.
                    printTool1.PrintingSystem.Document.AutoFitToPagesWidth = 1
                    ' In image mode, CreateDocument(False) builds the pages synchronously so that
                    ' ExportToImage has finished pages to write to strJPGFile.
                    If ersal_imail = True Then
                        printTool1.Report.CreateDocument(False)
                        printTool1.PrintingSystem.ExportToImage(strJPGFile)
                        ' Leaving from inside Using still disposes the print tool, but it skips
                        ' payam_ersal, so the image path never shows that message.
                        Exit Sub
                    Else
                        If chap_auto = False Then
                            ' The ribbon preview is modal, so execution waits here until the user
                            ' closes it.
                            printTool1.ShowRibbonPreviewDialog() ' Invoke the Print Preview window, allowing page setup  
                        Else
                            printTool1.Print()
                        End If
                    End If
                    ' Runs after either the closed preview or the direct print.
                    payam_ersal()

                End Using
            End With
        End If

        '-----------------------------------------------------

        If user_noe_chap_frosh = 2 Then

            ' Layout 2 follows the same steps as layout 1 with the print_faktor_a5_tala report
            ' class.
            Dim report_a5 As New print_faktor_a5_tala
            report_a5.DataSource = databasetable(string_sql)
            With report_a5
                .name_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = tak_Data("select top(1) adres  from options")

                ' Same SUM(arzesh_kol) total in words as layout 1; a non-numeric result ends the
                ' method in payan.
                .jam_horof.Text = " جمع کل به حروف : " & GetNumber(Convert.ToDouble(tak_Data(" select sum(arzesh_kol) from  View_frosh('" & tarikh_matn & "','" & shomareh_matn & "') ")).ToString) & "  "
                .row_text.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh().row")})
                Using printTool1 As New ReportPrintTool(report_a5)
                    printTool1.PrintingSystem.Document.AutoFitToPagesWidth = 1
                    If ersal_imail = True Then
                        printTool1.Report.CreateDocument(False)
                        printTool1.PrintingSystem.ExportToImage(strJPGFile)
                        Exit Sub
                    Else
                        If chap_auto = False Then
                            printTool1.ShowRibbonPreviewDialog() ' Invoke the Print Preview window, allowing page setup  
                        Else
                            printTool1.Print()
                        End If
                    End If
                    payam_ersal()
                End Using
            End With
        End If
        '------------------------------------------------
        ' ============= Faktor Daraei A5=======================
        If user_noe_chap_frosh = 3 Then
            ' From here to the end of the method, a failing statement still jumps to payan, so a
            ' failed lookup cancels the invoice instead of printing stale text.
            On Error GoTo payan

            ' Layout 3 builds a full invoice with seller and buyer identity blocks, a time stamp,
            ' a code check, the daily price and a balance-driven payment mark.
            Dim report_b5 As New print_faktor_tala
            With report_b5
                ' Unlike the other layouts, line items come from print_factor_tala with arguments
                ' in the order fiscal year, date, invoice number.
                .DataSource = databasetable("select * from dbo.print_factor_tala('" & sal_mali.ToString & "','" & tarikh_matn & "','" & shomareh_matn & "')")

                ' Province and city come from options.kod_adres_shahr through left joins. isnull
                ' turns a missing city or province into an empty string instead of a null label.
                .froshandeh_ostan.Text = tak_Data(" select top(1) isnull(Province .ProvinceName,'')    FROM options LEFT OUTER JOIN   dbo.City   ON options.kod_adres_shahr = city.CityID LEFT OUTER JOIN   dbo.Province    ON city.ProvinceID = Province.ProvinceID ")


                .froshandeh_shahr.Text = tak_Data(" select top(1) isnull(city.City,'')   FROM options LEFT OUTER JOIN   dbo.City   ON options.kod_adres_shahr = city.CityID LEFT OUTER JOIN   dbo.Province    ON city.ProvinceID = Province.ProvinceID ")

                ' Seller name, address, economic code, national id, postal code and phone each
                ' come from the first options row; the two codes are checked further down.
                .nam_froshandeh.Text = tak_Data("select top(1) name_sherkat  from options")
                .froshandeh_adres.Text = tak_Data("select top(1) adres  from options")
                .froshandeh_eghtesadi.Text = tak_Data("select top(1) kod_eghtesadi  from options")
                .froshandeh_meli.Text = tak_Data("select top(1) kod_meli  from options")
                .froshandeh_kod_posti.Text = tak_Data("select top(1) kod_posti  from options")
                .froshandeh_tel.Text = tak_Data("select top(1) tel  from options")

                ' Buyer province and city come from ashkhas.adress_shahr. The right join keeps the
                ' buyer row even when no city matches, which then gives a null name.
                .ostan.Text = tak_Data(" SELECT   top(1) dbo.Province.ProvinceName FROM  dbo.Province LEFT OUTER JOIN " & _
                          " dbo.City ON dbo.Province.ProvinceID = dbo.City.ProvinceID RIGHT OUTER JOIN  dbo.ashkhas ON dbo.City.CityID = dbo.ashkhas.adress_shahr WHERE (dbo.ashkhas.id = N'" & ashkhas_matn & "')")
                .shahr.Text = tak_Data(" SELECT   top(1) dbo.City.City FROM  dbo.Province LEFT OUTER JOIN " & _
                          " dbo.City ON dbo.Province.ProvinceID = dbo.City.ProvinceID RIGHT OUTER JOIN  dbo.ashkhas ON dbo.City.CityID = dbo.ashkhas.adress_shahr WHERE (dbo.ashkhas.id = N'" & ashkhas_matn & "')")
                Dim classDateg As New Class_date

                Dim gregorianDate As String
                ' The stored frosh_time for this date and invoice number is the input that
                ' t_f_tarikh_time converts on the next guarded line.
                gregorianDate = tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & tarikh_matn & "'  and frosh_shomareh_factor='" & shomareh_matn & "'")

                ' The sale time stored with the invoice is converted by t_f_tarikh_time for
                ' display. A sale saved before frosh_time existed has no time, so only this field
                ' is skipped then and the invoice still prints.
                On Error Resume Next
                .saat.Text = classDateg.t_f_tarikh_time(gregorianDate)
                On Error GoTo payan



                Dim s_eghtesadi As String
                ' cotrol_daraei is called with mode 1 and then mode 2 on the seller national id
                ' and economic code. Its results are compared with the literal text "True".
                s_eghtesadi = cotrol_daraei(1, .froshandeh_meli.Text, .froshandeh_eghtesadi.Text)
                Dim s_sabt As String
                s_sabt = cotrol_daraei(2, .froshandeh_meli.Text, .froshandeh_eghtesadi.Text)

                ' Both seller codes are blanked only when neither check returns "True". For
                ' example, results "False" and "True" keep both codes on the invoice.
                If s_eghtesadi <> "True" And s_sabt <> "True" Then
                    .froshandeh_eghtesadi.Text = ""
                    .froshandeh_meli.Text = ""
                End If

                Dim index As Integer = 0
                ' Reads the buyer's kontrol_kod_daraei flag, with null treated as 0, and converts
                ' it through StoredProcedures.num.
                index = StoredProcedures.num(tak_Data(" select top(1) isnull(kontrol_kod_daraei,0)  from ashkhas  where  id  ='" & ashkhas_matn & "'").ToString)
                If index = 1 Then
                Else
                    ' For any flag other than 1, both buyer code labels are bound to the
                    ' data-source field ttt, which replaces their designed text at render time.
                    .sh_eghtesadi.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ttt")})
                    .sh_sabt_meli.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ttt")})
                End If



                ' The logo path comes from the main/logo entry of the ini file. The image is
                ' replaced only when that path names an existing file; otherwise the report keeps
                ' the image it was designed with.
                Dim logo_address As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If System.IO.File.Exists(logo_address) Then ' Make sure the file exists before trying to open it.
                    .arm.Image = New System.Drawing.Bitmap(logo_address)
                End If


                ' Shows the highest arzesh_roz_tala among the invoice lines. CDbl raises on a
                ' non-numeric result, which ends the method in payan.
                .fi_tala.Text = Format_number(CDbl(tak_Data(" select max(arzesh_roz_tala) from  View_frosh('" & tarikh_matn & "','" & shomareh_matn & "') ")))


                ' Despite its name, TarikhEmrooz holds the invoice's summed ril_kol from
                ' frosh_faktor_daraei_tala. That function takes invoice number, date and fiscal
                ' year in this order, unlike print_factor_tala above.
                Dim TarikhEmrooz As String = tak_Data(" select sum(ril_kol) from [dbo].[frosh_faktor_daraei_tala] ('" & shomareh_matn & "','" & tarikh_matn & "','" & sal_mali & "')")

                Dim mandeh_hesab_ghabli As Double
                ' When the buyer combo text contains either of the two marker words, the invoice
                ' total stands in for the account balance and naghdi_not is cleared.
                If InStr(Me.comboashkhas.Text, "متفرقه") > 0 Or InStr(Me.comboashkhas.Text, "اشخاص") > 0 Then
                    mandeh_hesab_ghabli = CDbl(TarikhEmrooz)
                    .naghdi_not.Text = ""

                Else
                    ' Otherwise the balance is the buyer's bedehi_ril minus talab_ril from
                    ' sorat_hesab for the current noe_hesabdari, summed over entries up to and
                    ' including the invoice date.
                    mandeh_hesab_ghabli = StoredProcedures.num(tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & ashkhas_matn & "', " & noe_hesabdari & ")  where tarikh<='" & tarikh_matn & "'"))
                End If

                '================================================


                Dim tozihat As String
                Dim sh As String
                ' Takes the largest sharh_kala_dar_in_kharid among this invoice's rows as the
                ' invoice note.
                sh = "SELECT  MAX(sharh_kala_dar_in_kharid) AS Expr1, tarikh_frosh, frosh_shomareh_factor  FROM dbo.frosh  GROUP BY tarikh_frosh, frosh_shomareh_factor HAVING (tarikh_frosh = N'" & tarikh_matn & "') AND (frosh_shomareh_factor = '" & shomareh_matn & "')"
                tozihat = tak_Data(sh)

                ' An empty note prints as an empty label in this layout; layouts 12 and 13 use a
                ' placeholder text instead.
                If IsDBNull(tozihat) = True Or tozihat = "" Then tozihat = ""
                .tozihat.Text = tozihat

                ' Here the words total spells out the ril_kol sum, not arzesh_kol as in layouts 1,
                ' 2 and 5.
                .jam_horof.Text = " " & GetNumber(TarikhEmrooz.ToString) & " ریال"

                ' A positive balance clears naghdi; a zero or negative balance clears naghdi_not.
                ' For a marker-named buyer with a positive total, both labels therefore end up
                ' empty.
                If mandeh_hesab_ghabli > 0 Then
                    .naghdi.Text = ""
                Else
                    .naghdi_not.Text = ""
                End If

                ' If the buyer province label still reads the literal ostan_kharidar, the buyer
                ' fields fall back to the seller's province and city. The bindings are cleared
                ' first because a bound Text would replace the assigned value when the report
                ' renders.
                If .ostan.Text = "ostan_kharidar" Then
                    .ostan.DataBindings.Clear()
                    .shahr.DataBindings.Clear()
                    .ostan.Text = .froshandeh_ostan.Text
                    .shahr.Text = .froshandeh_shahr.Text
                End If

                Using printTool As New ReportPrintTool(report_b5)
                    ' Subscribes the form's handler so page setup changes made in the preview
                    ' reach printTool_PrintingSystem_PageSettingsChanged.
                    AddHandler printTool.PrintingSystem.PageSettingsChanged, AddressOf printTool_PrintingSystem_PageSettingsChanged

                    Dim size_faktor As Integer
                    ' options.noe_print selects the paper, with null read as 3. A value of 1 gives
                    ' A4 landscape, 2 gives A4 portrait, 3 gives A5 landscape and 4 gives A5
                    ' portrait. Any other value keeps the paper the report was designed with.
                    size_faktor = tak_Data("select top(1) isnull(noe_print,3) from options")
                    If size_faktor = 1 Then report_b5.PaperKind = Drawing.Printing.PaperKind.A4 : report_b5.Landscape = True
                    If size_faktor = 2 Then report_b5.PaperKind = Drawing.Printing.PaperKind.A4 : report_b5.Landscape = False
                    If size_faktor = 3 Then report_b5.PaperKind = Drawing.Printing.PaperKind.A5 : report_b5.Landscape = True
                    If size_faktor = 4 Then report_b5.PaperKind = Drawing.Printing.PaperKind.A5 : report_b5.Landscape = False
                    printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1

                    ' Same three-way output as the earlier layouts: image export and exit, modal
                    ' preview, or direct print.
                    If ersal_imail = True Then
                        printTool.Report.CreateDocument(False)
                        printTool.PrintingSystem.ExportToImage(strJPGFile)
                        Exit Sub
                    Else
                        If chap_auto = False Then
                            printTool.ShowRibbonPreviewDialog() ' Invoke the Print Preview window, allowing page setup  
                        Else
                            printTool.Print()
                        End If
                    End If
                    payam_ersal()

                End Using
            End With
        End If
        '-------------------------------------------------------------
        If user_noe_chap_frosh = 5 Then

            ' Layout 5 uses print_faktor_sefareshi with the same labels as layout 1. It sets
            ' neither page-width fitting nor paper size, so the designed page setup is used as is.
            Dim report_sefareshi As New print_faktor_sefareshi
            report_sefareshi.DataSource = databasetable(string_sql)
            With report_sefareshi
                .name_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = tak_Data("select top(1) adres  from options")

                .jam_horof.Text = " جمع کل به حروف : " & GetNumber(Convert.ToDouble(tak_Data(" select sum(arzesh_kol) from  View_frosh('" & tarikh_matn & "','" & shomareh_matn & "') ")).ToString) & "  "
                .row_text.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh().row")})
                Using printTool1 As New ReportPrintTool(report_sefareshi)
                    If ersal_imail = True Then
                        printTool1.Report.CreateDocument(False)
                        printTool1.PrintingSystem.ExportToImage(strJPGFile)
                        Exit Sub
                    Else
                        If chap_auto = False Then
                            printTool1.ShowRibbonPreviewDialog() ' Invoke the Print Preview window, allowing page setup  
                        Else
                            printTool1.Print()
                        End If
                    End If
                    payam_ersal()
                End Using
            End With
        End If

        ' ============= Faktor Daraei A3=======================
        If user_noe_chap_frosh = 11 Then
            On Error GoTo payan

            Dim report_b3 As New print_faktor_a3_ofoghi_daraei
            With report_b3
                ' Layout 11 reads its lines from frosh_faktor_daraei_tala and numbers them as
                ' radif by descending arzesh_kol. The row label binds to radif rather than to
                ' View_frosh().row.
                .DataSource = databasetable("select ROW_NUMBER() OVER (ORDER BY arzesh_kol  desc) as radif,* from [dbo].[frosh_faktor_daraei_tala] ('" & shomareh_matn & "','" & tarikh_matn & "','" & sal_mali & "')")

                .row_text.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "radif")})
                ' The address label is bound to an address column that this function's result must
                ' supply.
                .address.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "address")})

                .froshandeh_ostan.Text = tak_Data(" select top(1) isnull(Province .ProvinceName,'')    FROM options LEFT OUTER JOIN   dbo.City   ON options.kod_adres_shahr = city.CityID LEFT OUTER JOIN   dbo.Province    ON city.ProvinceID = Province.ProvinceID ")


                .froshandeh_shahr.Text = tak_Data(" select top(1) isnull(city.City,'')   FROM options LEFT OUTER JOIN   dbo.City   ON options.kod_adres_shahr = city.CityID LEFT OUTER JOIN   dbo.Province    ON city.ProvinceID = Province.ProvinceID ")

                .nam_froshandeh.Text = tak_Data("select top(1) name_sherkat  from options")
                .froshandeh_adres.Text = tak_Data("select top(1) adres  from options")
                .froshandeh_eghtesadi.Text = tak_Data("select top(1) kod_eghtesadi  from options")
                .froshandeh_meli.Text = tak_Data("select top(1) kod_meli  from options")
                .froshandeh_kod_posti.Text = tak_Data("select top(1) kod_posti  from options")
                .froshandeh_tel.Text = tak_Data("select top(1) tel  from options")


                Dim classDateg As New Class_date

                Dim gregorianDate As String
                gregorianDate = tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & tarikh_matn & "'  and frosh_shomareh_factor='" & shomareh_matn & "'")

                On Error Resume Next
                ' As in layout 3, a time that cannot be converted leaves this label unset and
                ' printing continues.
                .saat.Text = classDateg.t_f_tarikh_time(gregorianDate)
                On Error GoTo payan


                Dim s_eghtesadi As String
                ' Same seller code check as layout 3: both codes are blanked only when neither
                ' mode returns "True".
                s_eghtesadi = cotrol_daraei(1, .froshandeh_meli.Text, .froshandeh_eghtesadi.Text)
                Dim s_sabt As String
                s_sabt = cotrol_daraei(2, .froshandeh_meli.Text, .froshandeh_eghtesadi.Text)

                If s_eghtesadi <> "True" And s_sabt <> "True" Then
                    .froshandeh_eghtesadi.Text = ""
                    .froshandeh_meli.Text = ""
                End If

                Dim index As Integer = 0
                ' The existing note on the next line gives the meaning of flag values 1 and 2;
                ' only 1 skips the ttt bindings.
                index = StoredProcedures.num(tak_Data(" select top(1) isnull(kontrol_kod_daraei,0)  from ashkhas  where  id  ='" & ashkhas_matn & "'").ToString)
                If index = 1 Then ' کنترل  کد اقتصادی از طریق سرویس ثبت احوال 1=غیر فعال   2= فعال 
                Else
                    .sh_eghtesadi.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ttt")})
                    .sh_sabt_meli.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ttt")})
                End If


                Dim logo_address As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If System.IO.File.Exists(logo_address) Then ' Make sure the file exists before trying to open it.
                    .arm.Image = New System.Drawing.Bitmap(logo_address)
                End If

                ' Same ril_kol total and argument order as layout 3.
                Dim TarikhEmrooz As String = tak_Data(" select sum(ril_kol) from [dbo].[frosh_faktor_daraei_tala] ('" & shomareh_matn & "','" & tarikh_matn & "','" & sal_mali & "')")
                Dim mandeh_hesab_ghabli As Double
                ' Same marker-word rule as layout 3 for choosing between the invoice total and the
                ' buyer's account balance.
                If InStr(Me.comboashkhas.Text, "متفرقه") > 0 Or InStr(Me.comboashkhas.Text, "اشخاص") > 0 Then
                    mandeh_hesab_ghabli = CDbl(TarikhEmrooz)
                    .naghdi_not.Text = ""

                Else
                    mandeh_hesab_ghabli = StoredProcedures.num(tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & ashkhas_matn & "', " & noe_hesabdari & ")  where tarikh<='" & tarikh_matn & "'"))
                End If

                '================================================
                Dim tozihat As String
                Dim sh As String
                sh = "SELECT  MAX(sharh_kala_dar_in_kharid) AS Expr1, tarikh_frosh, frosh_shomareh_factor  FROM dbo.frosh  GROUP BY tarikh_frosh, frosh_shomareh_factor HAVING (tarikh_frosh = N'" & tarikh_matn & "') AND (frosh_shomareh_factor = '" & shomareh_matn & "')"
                tozihat = tak_Data(sh)
                If IsDBNull(tozihat) = True Or tozihat = "" Then tozihat = ""
                .tozihat.Text = tozihat

                .jam_horof.Text = " " & GetNumber(TarikhEmrooz.ToString) & " ریال"
                ' The string total is compared as a number. Once it exceeds 99999999, for example
                ' 150000000, seven amount labels switch to bold fonts of 9 and 11 points.
                If TarikhEmrooz > 99999999 Then
                    .x_jam_nahaei.Font = New Drawing.Font("B Compset", 9, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(178, Byte))
                    .x_khales.Font = New Drawing.Font("B Compset", 9, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(178, Byte))
                    .x_kol.Font = New Drawing.Font("B Compset", 9, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(178, Byte))
                    .fi.Font = New Drawing.Font("B Compset", 9, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(178, Byte))
                    .jam.Font = New Drawing.Font("B Compset", 11, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(178, Byte))
                    .jam_khales.Font = New Drawing.Font("B Compset", 11, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(178, Byte))
                    .jam_kol.Font = New Drawing.Font("B Compset", 11, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(178, Byte))
                End If
                ' Same naghdi and naghdi_not clearing rule as layout 3.
                If mandeh_hesab_ghabli > 0 Then
                    .naghdi.Text = ""
                Else
                    .naghdi_not.Text = ""
                End If

                ' Same fallback to the seller's province and city when the buyer label still shows
                ' its design text.
                If .ostan.Text = "ostan_kharidar" Then
                    .ostan.DataBindings.Clear()
                    .shahr.DataBindings.Clear()
                    .ostan.Text = .froshandeh_ostan.Text
                    .shahr.Text = .froshandeh_shahr.Text
                End If
                ' This layout adds no page-settings handler and reads no noe_print, so the A3
                ' report keeps its designed paper.
                Using printTool As New ReportPrintTool(report_b3)

                    printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1

                    If ersal_imail = True Then
                        printTool.Report.CreateDocument(False)
                        printTool.PrintingSystem.ExportToImage(strJPGFile)
                        Exit Sub
                    Else
                        If chap_auto = False Then
                            printTool.ShowRibbonPreviewDialog() ' Invoke the Print Preview window, allowing page setup  
                        Else
                            printTool.Print()
                        End If
                    End If
                    payam_ersal()

                End Using
            End With
        End If

        '------------------------------------------------
        ' ============سرفصل 2 فاکتور======================
        If user_noe_chap_frosh = 12 Then

            ' Layout 12 prints the invoice lines with an account summary: the current balance,
            ' today's other movements and the balance before today.
            Dim report_a5tala As New print_faktor_a5_ofoghi_trol
            report_a5tala.DataSource = databasetable(string_sql)
            With report_a5tala

                .name_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = tak_Data("select top(1) adres  from options")
                ' Adds the seller's activity description from options, which layouts 1 to 11 do
                ' not show.
                .sharh_faaliat.Text = tak_Data("select top(1) sharh_faaliat  from options")


                Dim classDateg As New Class_date

                Dim gregorianDate As String
                gregorianDate = tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & tarikh_matn & "'  and frosh_shomareh_factor='" & shomareh_matn & "'")

                ' Unlike layouts 3 and 11, this call is not under Resume Next, so a frosh_time
                ' that cannot be converted jumps to payan and nothing prints.
                .saat.Text = classDateg.t_f_tarikh_time(gregorianDate)


                ' Buyer address is cut to 54 characters and mobile to 11, with trailing spaces
                ' removed. The where clause skips empty values, so a buyer without them yields no
                ' row.
                .adres_kharidar.Text = tak_Data("select  rtrim(isnull(left((address),54),'')) from ashkhas where  id='" & ashkhas_matn & "' and  (isnull(address,'')>'' )")
                .hamrah.Text = tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & ashkhas_matn & "' and  (isnull(mobile_1 ,'')>'' )")


                Dim logo_address As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If System.IO.File.Exists(logo_address) Then ' Make sure the file exists before trying to open it.
                    .arm.Image = New System.Drawing.Bitmap(logo_address)
                End If


                Dim tarikh_emrooz_factor As Double
                ' Invoice total from SUM(arzesh_kol); it feeds both the marker-buyer balance and
                ' the previous-balance calculation below.
                tarikh_emrooz_factor = Convert.ToDouble(tak_Data(" select sum(arzesh_kol) from  View_frosh('" & tarikh_matn & "','" & shomareh_matn & "') "))

                Dim mandeh_hesab_ghabli As Double
                ' For marker-named buyers, only the invoice total is shown as the balance, and the
                ' two movement labels are cleared.
                If InStr(Me.comboashkhas.Text, "متفرقه") > 0 Or InStr(Me.comboashkhas.Text, "اشخاص") > 0 Then
                    mandeh_hesab_ghabli = tarikh_emrooz_factor
                    .mandeh.Text = String.Format("{0:N0}", tarikh_emrooz_factor)
                    .daryaft_pardakht_emroz.Text = ""
                    .bed_bes_ghabl.Text = ""
                Else
                    ' Balance up to and including the invoice date, as in layout 3.
                    mandeh_hesab_ghabli = StoredProcedures.num(tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & ashkhas_matn & "', " & noe_hesabdari & ")  where tarikh<='" & tarikh_matn & "'"))
                    If mandeh_hesab_ghabli < 0 Then
                        ' Negative amounts print as their magnitude in parentheses with thousands
                        ' grouping, so -2500000 shows as ( 2,500,000 ).
                        .mandeh.Text = "( " & String.Format("{0:N0}", (-mandeh_hesab_ghabli)) & " )"
                    Else
                        .mandeh.Text = String.Format("{0:N0}", mandeh_hesab_ghabli)
                    End If

                    '=========================================================================================
                    Dim Tarikh_Emrooz_pardakht_daryaft As Double

                    ' Today's movements are the same balance sum limited to the invoice date and
                    ' excluding entries with noe 8.
                    Tarikh_Emrooz_pardakht_daryaft = StoredProcedures.num(tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & ashkhas_matn & "', " & noe_hesabdari & ") where noe<>8  and  tarikh='" & tarikh_matn & "'"))
                    If Tarikh_Emrooz_pardakht_daryaft < 0 Then
                        .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", (-Tarikh_Emrooz_pardakht_daryaft)) & " )"
                    Else
                        .daryaft_pardakht_emroz.Text = String.Format("{0:N0}", Tarikh_Emrooz_pardakht_daryaft)
                    End If

                    '===========================محاسبه مانده قبلی========================================
                    Dim bedehicas_ghabl As Double
                    ' The previous balance subtracts today's movements and this invoice from the
                    ' current balance. For example, 5,000,000 - (-1,000,000 + 3,000,000) =
                    ' 3,000,000.
                    bedehicas_ghabl = mandeh_hesab_ghabli - (Tarikh_Emrooz_pardakht_daryaft + tarikh_emrooz_factor)

                    If bedehicas_ghabl < 0 Then
                        .bed_bes_ghabl.Text = "( " & String.Format("{0:N0}", (-bedehicas_ghabl)) & " )"
                    Else
                        .bed_bes_ghabl.Text = String.Format("{0:N0}", bedehicas_ghabl)
                    End If

                End If

                Dim tozihat As String
                Dim sh As String
                sh = "SELECT  MAX(sharh_kala_dar_in_kharid) AS Expr1, tarikh_frosh, frosh_shomareh_factor  FROM dbo.frosh  GROUP BY tarikh_frosh, frosh_shomareh_factor HAVING (tarikh_frosh = N'" & tarikh_matn & "') AND (frosh_shomareh_factor = '" & shomareh_matn & "')"
                tozihat = tak_Data(sh)

                ' An empty note is replaced by a fixed placeholder text in this layout and in
                ' layout 13.
                If IsDBNull(tozihat) = True Or tozihat = "" Then tozihat = "توضیحات فاکتور"
                .tozihat.Text = tozihat

                ' The buyer name printed is the combo's display text, not a database value.
                .kharidar.Text = Me.comboashkhas.Text

                ' The balance in words always spells the absolute value. A negative balance gets
                ' the creditor suffix instead of the rial suffix, so -700000 is spelled as 700000
                ' followed by that suffix.
                If mandeh_hesab_ghabli < 0 Then
                    mandeh_hesab_ghabli = mandeh_hesab_ghabli * -1
                    .jam_horof.Text = " مانده حساب به حروف : " & GetNumber(mandeh_hesab_ghabli.ToString) & " -  بستانکار"

                Else
                    .jam_horof.Text = " مانده حساب به حروف : " & GetNumber(mandeh_hesab_ghabli.ToString) & " ریال "
                End If

                .row_text.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh().row")})
                Using printTool As New ReportPrintTool(report_a5tala)
                    ' Same noe_print paper mapping and page-settings handler as layout 3.
                    AddHandler printTool.PrintingSystem.PageSettingsChanged, AddressOf printTool_PrintingSystem_PageSettingsChanged

                    Dim size_faktor As Integer
                    size_faktor = tak_Data("select top(1) isnull(noe_print,3) from options")
                    If size_faktor = 1 Then report_a5tala.PaperKind = Drawing.Printing.PaperKind.A4 : report_a5tala.Landscape = True
                    If size_faktor = 2 Then report_a5tala.PaperKind = Drawing.Printing.PaperKind.A4 : report_a5tala.Landscape = False
                    If size_faktor = 3 Then report_a5tala.PaperKind = Drawing.Printing.PaperKind.A5 : report_a5tala.Landscape = True
                    If size_faktor = 4 Then report_a5tala.PaperKind = Drawing.Printing.PaperKind.A5 : report_a5tala.Landscape = False
                    printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1

                    If ersal_imail = True Then
                        printTool.Report.CreateDocument(False)
                        printTool.PrintingSystem.ExportToImage(strJPGFile)
                        Exit Sub
                    Else
                        If chap_auto = False Then
                            printTool.ShowRibbonPreviewDialog() ' Invoke the Print Preview window, allowing page setup  
                        Else
                            printTool.Print()
                        End If
                    End If
                    payam_ersal()
                End Using
            End With
        End If

        '=============================================se-3
        If user_noe_chap_frosh = 13 Then

            ' Layout 13 repeats layout 12 with the print_faktor_va_daryaft report and adds a line
            ' listing the receipts taken on the invoice date.
            Dim report_sefareshi As New print_faktor_va_daryaft
            report_sefareshi.DataSource = databasetable(string_sql)
            With report_sefareshi
                .name_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = tak_Data("select top(1) adres  from options")
                .sharh_faaliat.Text = tak_Data("select top(1) sharh_faaliat  from options")

                Dim classDateg As New Class_date

                Dim gregorianDate As String
                gregorianDate = tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & tarikh_matn & "'  and frosh_shomareh_factor='" & shomareh_matn & "'")

                ' Also unguarded here, so a failed time conversion cancels this invoice as well.
                .saat.Text = classDateg.t_f_tarikh_time(gregorianDate)

                .adres_kharidar.Text = tak_Data("select  rtrim(isnull(left((address),54),'')) from ashkhas where  id='" & ashkhas_matn & "' and  (isnull(address,'')>'' )")
                .hamrah.Text = tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & ashkhas_matn & "' and  (isnull(mobile_1 ,'')>'' )")

                Dim logo_address As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If System.IO.File.Exists(logo_address) Then ' Make sure the file exists before trying to open it.
                    .arm.Image = New System.Drawing.Bitmap(logo_address)
                End If


                Dim tarikh_emrooz_factor As Double
                tarikh_emrooz_factor = Convert.ToDouble(tak_Data(" select sum(arzesh_kol) from  View_frosh('" & tarikh_matn & "','" & shomareh_matn & "') "))

                Dim mandeh_hesab_ghabli As Double
                If InStr(Me.comboashkhas.Text, "متفرقه") > 0 Or InStr(Me.comboashkhas.Text, "اشخاص") > 0 Then
                    mandeh_hesab_ghabli = tarikh_emrooz_factor
                    .mandeh.Text = String.Format("{0:N0}", tarikh_emrooz_factor)
                    .daryaft_pardakht_emroz.Text = ""
                    .bed_bes_ghabl.Text = ""
                Else
                    mandeh_hesab_ghabli = StoredProcedures.num(tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & ashkhas_matn & "', " & noe_hesabdari & ")  where tarikh<='" & tarikh_matn & "'"))

                    If mandeh_hesab_ghabli < 0 Then
                        .mandeh.Text = "( " & String.Format("{0:N0}", (-mandeh_hesab_ghabli)) & " )"
                    Else
                        .mandeh.Text = String.Format("{0:N0}", mandeh_hesab_ghabli)
                    End If
                    ' The receipts text starts with a fixed label; each receipt row then adds one
                    ' item in parentheses.
                    Dim t_ghabzha As String = "دریافتها: "

                    Dim Tarikh_Emrooz_pardakht_daryaft As Double

                    Dim d As List(Of System.Data.DataRow)
                    ' Lists the daryaft rows for this payer on the invoice date. A kind label is
                    ' chosen by noe_daryaft: 1 or 4, 2 or 5, 3 or 6, and above 6. The 3 or 6 group
                    ' also adds the cheque number, cheque date and bank name, the above-6 group
                    ' adds the bank name, and every group adds the formatted amount. Select
                    ' without a filter returns all rows.
                    d = databasetable("SELECT case when noe_daryaft in (1,4) then ' نقدی '+' '+dbo.format_number(ril)  when noe_daryaft in (2,5) then ' کارتخوان '+dbo.format_number(ril)    when noe_daryaft in (3,6) then ' چک '+shomareh_chek+' تاریخ ' +tarikh_chek+' '+bank_name+' '+dbo.format_number(ril)  when noe_daryaft>6 then ' ارز '+ bank_name+' '+ dbo.format_number(ril)   Else '' end as sharh  FROM daryaft  where tarikh_ghabz_daryaft='" & tarikh_matn & "' and  kod_pardakht_konandeh='" & ashkhas_matn & "'").Select.ToList
                    For Each row As System.Data.DataRow In d
                        ' With no receipts, the label shows only the fixed prefix.
                        t_ghabzha = t_ghabzha & "(" & row.ItemArray(0).ToString & ")"
                    Next

                    .daryaft.Text = t_ghabzha

                    ' Same noe 8 exclusion and same-date filter as layout 12.
                    Tarikh_Emrooz_pardakht_daryaft = StoredProcedures.num(tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & ashkhas_matn & "', " & noe_hesabdari & ") where noe<>8  and  tarikh='" & tarikh_matn & "'"))

                    If Tarikh_Emrooz_pardakht_daryaft < 0 Then
                        .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", (-Tarikh_Emrooz_pardakht_daryaft)) & " )"
                    Else
                        .daryaft_pardakht_emroz.Text = String.Format("{0:N0}", Tarikh_Emrooz_pardakht_daryaft)
                    End If


                    '===========================محاسبه مانده قبلی========================================
                    Dim bedehicas_ghabl As Double
                    ' Same previous-balance formula as layout 12, so the receipts listed above are
                    ' shown but not counted separately.
                    bedehicas_ghabl = mandeh_hesab_ghabli - (Tarikh_Emrooz_pardakht_daryaft + tarikh_emrooz_factor)

                    If bedehicas_ghabl < 0 Then
                        .bed_bes_ghabl.Text = "( " & String.Format("{0:N0}", (-bedehicas_ghabl)) & " )"
                    Else
                        .bed_bes_ghabl.Text = String.Format("{0:N0}", bedehicas_ghabl)
                    End If

                End If

                Dim tozihat As String
                Dim sh As String
                sh = "SELECT  MAX(sharh_kala_dar_in_kharid) AS Expr1, tarikh_frosh, frosh_shomareh_factor  FROM dbo.frosh  GROUP BY tarikh_frosh, frosh_shomareh_factor HAVING (tarikh_frosh = N'" & tarikh_matn & "') AND (frosh_shomareh_factor = '" & shomareh_matn & "')"
                tozihat = tak_Data(sh)
                If IsDBNull(tozihat) = True Or tozihat = "" Then tozihat = "توضیحات فاکتور"
                .tozihat.Text = tozihat

                .kharidar.Text = Me.comboashkhas.Text

                ' Same absolute-value wording and creditor suffix as layout 12.
                If mandeh_hesab_ghabli < 0 Then
                    mandeh_hesab_ghabli = mandeh_hesab_ghabli * -1
                    .jam_horof.Text = " مانده حساب به حروف : " & GetNumber(mandeh_hesab_ghabli.ToString) & " -  بستانکار"
                Else
                    .jam_horof.Text = " مانده حساب به حروف : " & GetNumber(mandeh_hesab_ghabli.ToString) & " ریال "
                End If

                .row_text.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh().row")})

                Using printTool1 As New ReportPrintTool(report_sefareshi)
                    ' Same handler and noe_print paper mapping as layouts 3 and 12.
                    AddHandler printTool1.PrintingSystem.PageSettingsChanged, AddressOf printTool_PrintingSystem_PageSettingsChanged

                    Dim size_faktor As Integer
                    size_faktor = tak_Data("select top(1) isnull(noe_print,3) from options")
                    If size_faktor = 1 Then report_sefareshi.PaperKind = Drawing.Printing.PaperKind.A4 : report_sefareshi.Landscape = True
                    If size_faktor = 2 Then report_sefareshi.PaperKind = Drawing.Printing.PaperKind.A4 : report_sefareshi.Landscape = False
                    If size_faktor = 3 Then report_sefareshi.PaperKind = Drawing.Printing.PaperKind.A5 : report_sefareshi.Landscape = True
                    If size_faktor = 4 Then report_sefareshi.PaperKind = Drawing.Printing.PaperKind.A5 : report_sefareshi.Landscape = False
                    printTool1.PrintingSystem.Document.AutoFitToPagesWidth = 1

                    If ersal_imail = True Then
                        printTool1.Report.CreateDocument(False)
                        printTool1.PrintingSystem.ExportToImage(strJPGFile)
                        Exit Sub
                    Else
                        If chap_auto = False Then
                            printTool1.ShowRibbonPreviewDialog() ' Invoke the Print Preview window, allowing page setup  
                        Else
                            printTool1.Print()
                        End If
                    End If
                    payam_ersal()
                End Using
            End With
        End If

        ' Keeps the normal path from falling through into the error message below.
        Exit Sub
payan:
        ' Shows the text of whichever error was raised. The report, if one was started, is never
        ' shown or printed.
        System.Windows.MessageBox.Show(Err.Description)
    End Sub


End Class
