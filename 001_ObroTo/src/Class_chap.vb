Imports ObroTo.StoredProcedures
Imports System.Windows.Forms
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Public Class Class_chap
    ''' <summary>A copy of the image in the file at path, so the file itself is released at once.</summary>
    Friend Shared Function kopi_tasvir(path As String) As Bitmap
        ' GDI+ keeps the source file locked while a Bitmap loaded from it is alive. Copying into a
        ' second Bitmap and disposing the first one at the end of the Using block lets the logo
        ' file be replaced or deleted while a report is still open.
        Using bmp As New Bitmap(path)
            Return New Bitmap(bmp)
        End Using
    End Function
''' <summary>
''' These six fields carry the current invoice from chapfaktorha or chapfaktorkharid into chap_reprt
''' and payam_ersal. Those helpers take only the report, so the fields must be set before either
''' helper is called. chapfaktorkharid sets only the four invoice fields and leaves ersal_imail and
''' strJPGFile from the last sales call, but chap_reprt_kharid reads neither of them.
''' </summary>
Dim faktor_tarikh As String
Dim factor_shomareh As String
Dim factor_name_kharidar As String
Dim factor_kod_kharidar As String
Dim strJPGFile As String
Dim ersal_imail As Boolean
''' <summary>
''' Builds and outputs the sales invoice for the grid's current row.
''' Module_dadeha.user_noe_chap_frosh picks one layout branch (1, 2, 5, 11, 12, 13, 14, 15, 16, 17,
''' 18 or 31); any other value matches no branch and nothing is printed. When _ersal_imail is True,
''' branch 1 and the branches that call chap_reprt export an image to _strJPGFile instead of
''' printing. Branches 1, 18 and 31 also write lab_shomareh_rozaneh onto the report as a daily
''' number.
''' </summary>
Sub chapfaktorha(grid As GridControl, _strJPGFile As String, _ersal_imail As Boolean, lab_shomareh_rozaneh As String)

        ' These are stored first because chap_reprt reads ersal_imail and strJPGFile later, after
        ' the layout branch has filled its report.
        ersal_imail = _ersal_imail
        strJPGFile = _strJPGFile
        ' The invoice date and number read here become the two arguments of every View_frosh(...)
        ' call below, date first and number second. Only layout 11 and chapfaktorkharid pass these
        ' values to other functions, in the opposite order.
        faktor_tarikh = CType(grid.CurrentItem, Data.DataRowView)("tarikh_frosh")

        Dim arzesh_kol_radif As String = CType(grid.CurrentItem, Data.DataRowView)("arzesh_kol").ToString
        ' The buyer name and code are kept in fields because payam_ersal needs them after
        ' printing. name_jadid_kharidar and the balance branches also test the name for marker
        ' words.
        factor_name_kharidar = CType(grid.CurrentItem, Data.DataRowView)("kharidar_name").ToString
        factor_kod_kharidar = CType(grid.CurrentItem, Data.DataRowView)("kod_kharidar").ToString
        factor_shomareh = CType(grid.CurrentItem, Data.DataRowView)("frosh_shomareh_factor").ToString

        Dim vazn_standard As String = CType(grid.CurrentItem, Data.DataRowView)("standard_vazn").ToString
        Dim ayar_tala As String = CType(grid.CurrentItem, Data.DataRowView)("ayar_tala").ToString
        Dim full_kod_group_daste As String = CType(grid.CurrentItem, Data.DataRowView)("full_kod").ToString
        Dim image_kod As String = CType(grid.CurrentItem, Data.DataRowView)("image_kod").ToString
        Dim moshakhasat_kala As Object = CType(grid.CurrentItem, Data.DataRowView)("kala_name") & " " & CType(grid.CurrentItem, Data.DataRowView)("moshakhasat")
        Dim arzeh_roz_tala As String = CType(grid.CurrentItem, Data.DataRowView)("arzesh_roz_tala").ToString

        ' With activity type 7, layout 1 is redirected to the queue-number layout 18. The
        ' assignment writes the shared module setting, so the switch also holds for every later
        ' call in the session, not just this invoice.
        If Module_dadeha.user_noe_chap_frosh = 1 And Module_dadeha.noe_faaliat = 7 Then Module_dadeha.user_noe_chap_frosh = 18
        ' sel stays empty for layout 14. Layouts 1 and 18 overwrite it with their own query.
        ' Layouts 2, 5, 12 and 13 use the generic query built below. Layouts 11, 14, 15, 16, 17
        ' and 31 use separate query strings.
        Dim sel As String = ""
        If Not Module_dadeha.user_noe_chap_frosh = 14 Then
            ' Generic line-item query: rows are numbered by line value, highest first, and only
            ' noe_frosh = 3 rows are kept. Items whose code starts with 999 show a blank weight
            ' and unit and a count of 0, so they print as text-only lines.
            sel = "SELECT    ROW_NUMBER() OVER (ORDER BY arzesh_kol desc) AS row,id, noe_frosh, tarikh_frosh, kod_kharidar, frosh_shomareh_factor, vaziat_tasvieh, shomareh_sanad, sabt_hesabdari, bayegani, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah,   kod_kala,  case when left(kod_kala,3)='999' then '' else  convert(char,vazn) end as vazn,dbo.format_number(case when left(kod_kala,3)='999' then 0 else  tedad end) as tedad, ayar_tala, standard_vazn, ojrat_ril, arzesh_roz_tala, arzesh_kol, javaher_ril, anbarer_name, vahed_name, hesaber_name,  full_kod, BarCode,dbo.right_text(kala_name) as kala_name,  sharh, vahed_meghdari,case when left(kod_kala,3)='999' then '' else  weight_name end as  weight_name, ril, darsad_sood, kala_active, maliat, groh_kala_name, dasteh_kala_name, anbar_name,  frosh_ba_tala, darsad_arzesh_amani, ojrat_darsad_tala, kharidar_name, image_kod, fi_frosh,darsad_takhfif as takhfif,raygan FROM   View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')   where noe_frosh=3 "
        End If

        ' Layout 1 is the narrow roll receipt. It sizes its own page from the measured content. It
        ' can also print a second ticket on the workshop printer, and it sends the SMS directly
        ' instead of going through chap_reprt.
        If Module_dadeha.user_noe_chap_frosh = 1 Then
            Dim report As New print_faktor_rol
            ' Column order matters here because the savings loop below reads values by position: 6
            ' = tedad, 7 = fi_karkhaneh, 9 = fi_frosh. fi_frosh is the line value divided by the
            ' quantity, with a null quantity treated as 1. fi_karkhaneh is the item's factory
            ' price when that is higher than the unit price. Otherwise it is fi_frosh when a
            ' discount percentage exists, or 0. A buyer name containing the marker word is
            ' replaced by a fixed greeting.
            sel = "SELECT convert(nvarchar(6),  ROW_NUMBER() OVER (ORDER BY view_frosh_1.id)) AS row, view_frosh_1.id,1 as noe, tarikh_frosh,frosh_shomareh_factor, kod_kala, tedad, " &
                "case when (dbo.kala.fi_karkhaneh > (view_frosh_1.arzesh_kol / ISNULL(view_frosh_1.tedad, 1))) then    dbo.kala.fi_karkhaneh	 when isnull(darsad_takhfif,0)>0 then  fi_frosh else 0 end as fi_karkhaneh, " &
                " arzesh_kol, CONVERT(money, arzesh_kol / ISNULL(tedad, 1))  AS fi_frosh, hesaber_name, dbo.right_text(kala_name) AS kala_name, weight_name, case when  kharidar_name like  N'%متفرقه%'  then 'مشتری گرامی' else kharidar_name end as kharidar_name  FROM  dbo.view_frosh('" & faktor_tarikh & "','" & factor_shomareh & "') AS view_frosh_1 " &
                " LEFT OUTER JOIN  dbo.kala ON view_frosh_1.full_kod = dbo.kala.full_kod  WHERE(noe_frosh = 3) "
            ' The report gets its own DataTable. The savings loop runs the same query again and
            ' reads a separate copy, so the report's rows are never touched by the loop.
            report.DataSource = takdata_execute_table.databasetable(sel)
            Dim ClassDate As Class_date
            With report
                Dim sood_shoma As Double = 0
                ' Savings per line are tedad × (fi_karkhaneh − fi_frosh), counted only where
                ' fi_karkhaneh > 0. For example, 2 items with a factory price of 120,000 and a
                ' unit price of 100,000 add 40,000. Lines with a 0 factory price add nothing.
                Dim AllRows As List(Of DataRow) = takdata_execute_table.databasetable(sel).Select().ToList()
                ' Counts the lines that print a factory price. Each such line takes extra vertical
                ' space, and this count is added to the page height estimate below.
                Dim shomaresh_radif_noe_3 As Integer = 0
                For Each row As DataRow In AllRows
                    If Convert.ToDouble(row.ItemArray.GetValue(7)) > 0 Then
                        shomaresh_radif_noe_3 += 1
                        sood_shoma += Convert.ToDouble(row.ItemArray.GetValue(6)) * (Convert.ToDouble(row.ItemArray.GetValue(7)) - Convert.ToDouble(row.ItemArray.GetValue(9)))
                    End If
                Next
                ' The savings text is written first. When the total saving is below 1 (no
                ' discount, or a factory price under the sale price), it is replaced with a
                ' thank-you message.
                .sood.Text = " سود شما از این خرید :" & String.Format("{0:N0}", sood_shoma) & " ریال "
                If sood_shoma < 1 Then
                    .sood.Text = "از خرید شما سپاسگزاریم"
                End If

                ' Company name and address come from the first row of options. Every branch reads
                ' these header values the same way.
                .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = takdata_execute_table.tak_Data("select top(1) adres  from options")

                ' The invoice total is summed over all noe_frosh = 3 lines and spelled out in
                ' words by GetNumber. The 999 lines are included here, although they are left out
                ' of the item count below.
                .jam_horof.Text = " جمع کل به حروف : " &
                    Module_payamha.GetNumber(Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')   where  noe_frosh=3 ")).ToString) & "  "

                'logo
                Dim logo As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If File.Exists(logo) Then
                    .arm.Image = kopi_tasvir(logo)
                End If

                ' ClassDate is created inside this With block but declared outside it, so the
                ' workshop ticket after the block can reuse it.
                ClassDate = New Class_date

                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    .XrLabel1.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try

                ' The item count skips 999 lines, so text-only lines do not add to the printed
                ' quantity.
                Dim tedad As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(tedad) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')   where noe_frosh=3 and left(kod_kala,3)<>'999'"))
                .XrLabel12.Text = factor_shomareh
                .XrLabel8.Text = String.Format("{0:N0}", tedad)


                ' An invoice with no lines stops here, after the header labels were filled. No
                ' page is sized or printed, no SMS is sent and no workshop ticket is made.
                If CType(.DataSource, DataTable).Rows.Count = 0 Then Exit Sub

                ' The halving result is stored back into an Integer, so Visual Basic rounds half
                ' to even. For example, 3 lines give 1.5, which becomes 2, and 5 lines give 2.5,
                ' which also becomes 2. A single line stays at 1.
                If shomaresh_radif_noe_3 > 1 Then shomaresh_radif_noe_3 = shomaresh_radif_noe_3 / 2

                ' This first height estimate allows 100 report units per row, plus the extra
                ' factory-price lines, plus 370 for header and footer. For example, 4 rows with 1
                ' extra line give (4 + 1) × 100 + 370 = 870. This height is only used to lay out
                ' the document so its real content height can be measured.
                .PageHeight = ((CType(.DataSource, DataTable).Rows.Count + shomaresh_radif_noe_3) * 100) + 370
                .ShowPreviewMarginLines = False
                .ShowPrintMarginsWarning = False
                .ShowPrintStatusDialog = False
                Dim height_max As Single = 0
                ' The document must be generated before measuring. The brick iterator below reads
                ' the bricks that CreateDocument has placed on the pages.
                .CreateDocument()
                Dim pageSettings As XtraPageSettingsBase = .PrintingSystem.PageSettings
                ' The paper height becomes the page height times the number of generated pages,
                ' with the width, margins and orientation kept. This stretches the paper so the
                ' whole receipt counts as one tall custom sheet.
                XtraPageSettingsBase.ApplyPageSettings(pageSettings, PaperKind.Custom, New Size(pageSettings.Bounds.Width, pageSettings.Bounds.Height * .Pages.Count), pageSettings.Margins, pageSettings.MinMargins, pageSettings.Landscape)

                ' Walks every nested brick on the first page and keeps the largest bottom edge
                ' among the visual bricks. That value is where the printed content ends.
                Dim it As New DevExpress.XtraPrinting.Native.NestedBrickIterator(.Pages(0).InnerBricks)
                While it.MoveNext()
                    If TypeOf it.CurrentBrick Is VisualBrick Then
                        Dim brick As VisualBrick = DirectCast(it.CurrentBrick, VisualBrick)
                        Dim brich_bot_value As Single = DirectCast(brick, Brick).Rect.Bottom
                        If brich_bot_value > height_max Then height_max = brich_bot_value
                    End If

                End While
                ' Brick coordinates are in document units, which are 1/300 inch. Converting to
                ' inches and multiplying by 100 gives hundredths of an inch. For example, a bottom
                ' edge of 2,400 units is 8 inches, which becomes 800.
                height_max = GraphicsUnitConverter.Convert(height_max, GraphicsUnit.Document, GraphicsUnit.Inch) * 100

                ' The content height is capped at 880 (8.8 inches). The final paper height is that
                ' value plus the top and bottom margins. The custom paper is applied again so the
                ' roll printout ends just below the last printed element.
                If height_max > 880 Then height_max = 880
                Dim height As Integer = pageSettings.Margins.Top + pageSettings.Margins.Bottom + Convert.ToInt32(height_max)
                XtraPageSettingsBase.ApplyPageSettings(pageSettings, PaperKind.Custom, New Size(pageSettings.Bounds.Width, height), pageSettings.Margins, pageSettings.MinMargins, pageSettings.Landscape)

                ' The print tool is disposed in the Finally block. That block also runs when the
                ' export path returns early.
                Dim printTool As New ReportPrintTool(report)
                Try
                    If ersal_imail Then


                        ' In image mode the document is created again without progress UI before
                        ' ExportToImage writes the file at strJPGFile. The Return skips the SMS
                        ' and the workshop ticket, and the Finally block still disposes the tool
                        ' and the logo.
                        printTool.Report.CreateDocument(False)

                        printTool.PrintingSystem.ExportToImage(strJPGFile)
                        Return

                    ElseIf Not Module_dadeha.chap_auto = True Then

                        printTool.ShowRibbonPreviewDialog()

                    Else
                        printTool.Print()
                    End If
                    ' The SMS goes out only after the preview closes or printing returns without
                    ' an exception. An exception skips it, while the Finally block still cleans
                    ' up.
                    payam_ersal(faktor_tarikh, factor_shomareh, factor_name_kharidar, factor_kod_kharidar)
                Finally
                    If printTool IsNot Nothing Then printTool.Dispose()
                    ' The logo copy from kopi_tasvir is released only here, after the report is
                    ' finished with it.
                    If .arm.Image IsNot Nothing Then .arm.Image.Dispose()
                End Try

            End With

            '-------------------------------------ashpaz
            If Module_dadeha.printer_kargah_active = False Then Return
            Dim report_ashpaz As New print_faktor_rol_ashpaz
            report_ashpaz.DataSource = takdata_execute_table.databasetable(sel)
            With report_ashpaz
                ' The title is fixed text instead of the company name from options.
                .name_sherkat.Text = "قبض انبار / آشپزخانه"

                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    ' This reuses the ClassDate created in the receipt block above. This block has
                    ' no date object of its own.
                    .XrLabel1.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try

                ' The height is (quantity + 10) × 35 report units. For example, a total quantity
                ' of 4 gives 490. With a zero or negative quantity the designed height stays.
                Dim tedad As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(tedad) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')   where noe_frosh=3 and left(kod_kala,3)<>'999'"))
                If tedad > 0 Then .PageHeight = (tedad + 10) * 35
                ' The ticket shows the daily number passed in by the caller instead of the invoice
                ' number, plus the buyer name.
                .XrLabel12.Text = lab_shomareh_rozaneh
                .XrLabel15.Text = factor_name_kharidar
                ' Sends the ticket to the printer configured for the kitchen or workshop, not to
                ' the receipt printer.
                .PrinterName = Module_dadeha.name_printer_for_ashpaz
                .ShowPreviewMarginLines = False
                .ShowPrintMarginsWarning = False
                .ShowPrintStatusDialog = False

                Dim printTool As New ReportPrintTool(report_ashpaz)
                Try
                    ' AutoFitToPagesWidth = 1 scales the content to one page width, so wide
                    ' layouts still fit the narrow paper.
                    printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                    If Not Module_dadeha.chap_auto = True Then


                        printTool.ShowRibbonPreviewDialog()

                    Else
                        printTool.Print()
                    End If
                Finally
                    If printTool IsNot Nothing Then printTool.Dispose()
                End Try

            End With
        ElseIf Module_dadeha.user_noe_chap_frosh = 2 Then
            ' Layout 2 is the landscape A5 invoice. It is filled here, and chap_reprt picks the
            ' paper from options.noe_print, then prints, previews or exports it and sends the SMS.
            Dim report As New print_faktor_a5_ofoghi_trol
            report.DataSource = takdata_execute_table.databasetable(sel)
            With report
                .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = takdata_execute_table.tak_Data("select top(1) adres  from options")
                .sharh_faaliat.Text = takdata_execute_table.tak_Data("select top(1) sharh_faaliat  from options")

                Dim ClassDate As New Class_date
                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    .saat.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try

                ' The address is cut to 54 characters and the mobile number to 11. The WHERE
                ' clause drops buyers whose field is empty or null, so such buyers get no row.
                .adres_kharidar.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((address),54),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(address,'')>'' )")
                .hamrah.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(mobile_1 ,'')>'' )")

                'logo
                Dim logo As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If File.Exists(logo) Then
                    .arm.Image = kopi_tasvir(logo)
                End If

                ' arzesh_kol1 is the invoice total. The balance calculations below use it either
                ' directly or to work back to the balance before today.
                Dim arzesh_kol1 As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')  where noe_frosh=3 "))
                Dim mande_hesab, daryaft_pardakht_emroz, bed_bes As Double
                daryaft_pardakht_emroz = 0
                ' A buyer whose name contains either marker word is treated as having no running
                ' account. The balance is this invoice's total minus the receipts recorded against
                ' this invoice number in the fiscal year sal_mali. For example, a total of
                ' 1,500,000 with 1,000,000 received gives a balance of 500,000. The previous
                ' balance is left blank.
                If InStr(factor_name_kharidar, "متفرقه") > 0 Or InStr(factor_name_kharidar, "اشخاص") > 0 Then
                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("SELECT sum(ril) FROM daryaft where  bayegani='" & sal_mali & "' and  kod_pardakht_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "'  and shomareh_frosh ='" & factor_shomareh & "'"))

                    mande_hesab = arzesh_kol1 - daryaft_pardakht_emroz
                    .mandeh.Text = String.Format("{0:N0}", mande_hesab)

                    .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", daryaft_pardakht_emroz) & " )"
                    .bed_bes_ghabl.Text = ""
                Else
                    ' For a named buyer, the balance is the sum of debit minus credit in
                    ' sorat_hesab up to the invoice date. A negative result means the buyer is in
                    ' credit, and it is printed as the positive amount in parentheses. This
                    ' parentheses rule holds for every amount below.
                    mande_hesab = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ")  where tarikh<='" & faktor_tarikh & "'"))
                    If mande_hesab < 0 Then
                        .mandeh.Text = "( " & String.Format("{0:N0}", -mande_hesab) & " )"
                    Else
                        .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                    End If

                    ' Today's movement sums the same ledger for the invoice date only, leaving out
                    ' entries of type 8. Together with the invoice total, it is used to work back
                    ' to the balance before today.
                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ") where noe<>8  and  tarikh='" & faktor_tarikh & "'"))
                    If daryaft_pardakht_emroz < 0 Then
                        .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", -daryaft_pardakht_emroz) & " )"
                    Else
                        .daryaft_pardakht_emroz.Text = String.Format("{0:N0}", daryaft_pardakht_emroz)
                    End If
                    ' The balance before today is bed_bes = balance − (today's movement + invoice
                    ' total). For example, a balance of 2,000,000, a movement of −300,000 and a
                    ' total of 800,000 give 2,000,000 − 500,000 = 1,500,000.
                    bed_bes = mande_hesab - (daryaft_pardakht_emroz + arzesh_kol1)
                    If bed_bes < 0 Then
                        .bed_bes_ghabl.Text = "( " & String.Format("{0:N0}", -bed_bes) & " )"
                    Else
                        .bed_bes_ghabl.Text = String.Format("{0:N0}", bed_bes)
                    End If

                End If

                Dim sharh_kala_dar_in_kharid As String
                ' The description is the largest sharh_kala_dar_in_kharid among this invoice's
                ' frosh rows; the query's first column holds it. When it is null or empty, a fixed
                ' default caption is printed instead.
                sharh_kala_dar_in_kharid = takdata_execute_table.tak_Data("SELECT  MAX(sharh_kala_dar_in_kharid) AS Expr1, tarikh_frosh, frosh_shomareh_factor  FROM dbo.frosh  GROUP BY tarikh_frosh, frosh_shomareh_factor HAVING (tarikh_frosh = N'" & faktor_tarikh & "') AND (frosh_shomareh_factor = '" & factor_shomareh & "')")
                If System.DBNull.Value.Equals(sharh_kala_dar_in_kharid) = True Or sharh_kala_dar_in_kharid = "" Then
                    sharh_kala_dar_in_kharid = "توضیحات فاکتور"
                End If

                .tozihat.Text = sharh_kala_dar_in_kharid

                ' For a buyer whose name contains a marker word, this opens an input box and waits
                ' for the user's answer. Report preparation pauses here until the user responds.
                .kharidar.Text = name_jadid_kharidar(factor_name_kharidar)

                ' The balance is spelled out as a positive number. A credit balance gets the
                ' creditor suffix and a debit balance gets the rial suffix. This layout writes the
                ' words into XrLabel11, while layouts 12 to 17 use jam_horof.
                If mande_hesab < 0 Then
                    mande_hesab = mande_hesab * -1
                    .XrLabel11.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " -  بستانکار"
                Else
                    .XrLabel11.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " ریال "
                End If

                ' Binds the row-number label to the row column of the View_frosh() data member.
                .row_text.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "View_frosh().row")})

                .PrinterName = Module_dadeha.name_printer_for_faktor
                ' chap_reprt prints, previews or exports. The logo copy is disposed only after
                ' that call returns.
                chap_reprt(report)
                If .arm.Image IsNot Nothing Then .arm.Image.Dispose()
            End With
        ElseIf Module_dadeha.user_noe_chap_frosh = 12 Then
            ' Layout 12 uses the same report class and the same calculations as layout 2. The only
            ' difference is that the balance in words goes into jam_horof.
            Dim report As New print_faktor_a5_ofoghi_trol
            report.DataSource = takdata_execute_table.databasetable(sel)
            With report
                .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = takdata_execute_table.tak_Data("select top(1) adres  from options")
                .sharh_faaliat.Text = takdata_execute_table.tak_Data("select top(1) sharh_faaliat  from options")

                Dim ClassDate As New Class_date
                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    .saat.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try

                .adres_kharidar.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((address),54),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(address,'')>'' )")
                .hamrah.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(mobile_1 ,'')>'' )")

                'logo
                Dim logo As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If File.Exists(logo) Then
                    .arm.Image = kopi_tasvir(logo)
                End If

                Dim arzesh_kol1 As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')  where noe_frosh=3 "))
                Dim mande_hesab, daryaft_pardakht_emroz, bed_bes As Double
                daryaft_pardakht_emroz = 0
                If InStr(factor_name_kharidar, "متفرقه") > 0 Or InStr(factor_name_kharidar, "اشخاص") > 0 Then
                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("SELECT sum(ril) FROM daryaft where  bayegani='" & sal_mali & "' and  kod_pardakht_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "'  and shomareh_frosh ='" & factor_shomareh & "'"))

                    mande_hesab = arzesh_kol1 - daryaft_pardakht_emroz
                    .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                    .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", daryaft_pardakht_emroz) & " )"
                    .bed_bes_ghabl.Text = ""
                Else
                    mande_hesab = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ")  where tarikh<='" & faktor_tarikh & "'"))
                    If mande_hesab < 0 Then
                        .mandeh.Text = "( " & String.Format("{0:N0}", -mande_hesab) & " )"
                    Else
                        .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                    End If

                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ") where noe<>8  and  tarikh='" & faktor_tarikh & "'"))
                    If daryaft_pardakht_emroz < 0 Then
                        .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", -daryaft_pardakht_emroz) & " )"
                    Else
                        .daryaft_pardakht_emroz.Text = String.Format("{0:N0}", daryaft_pardakht_emroz)
                    End If
                    bed_bes = mande_hesab - (daryaft_pardakht_emroz + arzesh_kol1)
                    If bed_bes < 0 Then
                        .bed_bes_ghabl.Text = "( " & String.Format("{0:N0}", -bed_bes) & " )"
                    Else
                        .bed_bes_ghabl.Text = String.Format("{0:N0}", bed_bes)
                    End If

                End If

                Dim sharh_kala_dar_in_kharid As String
                sharh_kala_dar_in_kharid = takdata_execute_table.tak_Data("SELECT  MAX(sharh_kala_dar_in_kharid) AS Expr1, tarikh_frosh, frosh_shomareh_factor  FROM dbo.frosh  GROUP BY tarikh_frosh, frosh_shomareh_factor HAVING (tarikh_frosh = N'" & faktor_tarikh & "') AND (frosh_shomareh_factor = '" & factor_shomareh & "')")
                If System.DBNull.Value.Equals(sharh_kala_dar_in_kharid) = True Or sharh_kala_dar_in_kharid = "" Then
                    sharh_kala_dar_in_kharid = "توضیحات فاکتور"
                End If

                .tozihat.Text = sharh_kala_dar_in_kharid

                .kharidar.Text = name_jadid_kharidar(factor_name_kharidar)

                If mande_hesab < 0 Then
                    mande_hesab = mande_hesab * -1
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " -  بستانکار"
                Else
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " ریال "
                End If

                .row_text.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "View_frosh().row")})

                .PrinterName = Module_dadeha.name_printer_for_faktor
                chap_reprt(report)
                If .arm.Image IsNot Nothing Then .arm.Image.Dispose()
            End With
        ElseIf Module_dadeha.user_noe_chap_frosh = 13 Then
            ' Layout 13 adds a receipts summary line to the layout 2 calculations. It is built
            ' differently for marker-named buyers and for buyers with an account.
            Dim report As New print_faktor_va_daryaft
            report.DataSource = takdata_execute_table.databasetable(sel)
            With report
                .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = takdata_execute_table.tak_Data("select top(1) adres  from options")
                .sharh_faaliat.Text = takdata_execute_table.tak_Data("select top(1) sharh_faaliat  from options")

                Dim ClassDate As New Class_date
                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    .saat.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try

                .adres_kharidar.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((address),54),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(address,'')>'' )")
                .hamrah.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(mobile_1 ,'')>'' )")

                'logo
                Dim logo As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If File.Exists(logo) Then
                    .arm.Image = kopi_tasvir(logo)
                End If

                Dim arzesh_kol1 As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')   where  noe_frosh=3 "))
                Dim mande_hesab, daryaft_pardakht_emroz, bed_bes As Double
                daryaft_pardakht_emroz = 0
                If InStr(factor_name_kharidar, "متفرقه") > 0 Or InStr(factor_name_kharidar, "اشخاص") > 0 Then
                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("SELECT sum(ril) FROM daryaft where  bayegani='" & sal_mali & "' and  kod_pardakht_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "'  and shomareh_frosh ='" & factor_shomareh & "'"))

                    mande_hesab = arzesh_kol1 - daryaft_pardakht_emroz
                    .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                    .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", daryaft_pardakht_emroz) & " )"
                    .bed_bes_ghabl.Text = ""

                    'add daryaft

                    Try
                        ' The receipt summary starts with a fixed prefix, and each receipt is
                        ' added in parentheses. Receipt types 1/4 become cash, 2/5 card reader,
                        ' 3/6 cheque (with number, date and bank) and types above 6 currency. For
                        ' example, two receipts give prefix(cash …)(card …). With no receipts the
                        ' whole text is empty.
                        Dim daryaft As String = "دریافتها: "
                        Dim Allrowsdaryaft As List(Of DataRow) = takdata_execute_table.databasetable("SELECT case when noe_daryaft in (1,4) then ' نقدی '+' '+dbo.format_number(ril)  when noe_daryaft in (2,5) then ' کارتخوان '+dbo.format_number(ril)    when noe_daryaft in (3,6) then ' چک '+shomareh_chek+' تاریخ ' +tarikh_chek+' '+bank_name+' '+dbo.format_number(ril)  when noe_daryaft>6 then ' ارز '+ bank_name+' '+ dbo.format_number(ril)   Else '' end as sharh" &
                                                                                               "  FROM daryaft  where  bayegani='" & sal_mali & "' and  kod_pardakht_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "'  and shomareh_frosh ='" & factor_shomareh & "'").Select().ToList()
                        If Allrowsdaryaft.Count = 0 Then daryaft = ""
                        For Each row_ As DataRow In Allrowsdaryaft
                            daryaft = daryaft & "(" & row_.ItemArray.GetValue(0).ToString & ")"
                        Next
                        ' Any error while building the summary is swallowed, and the daryaft label
                        ' then keeps its designed text.
                        .daryaft.Text = daryaft
                    Catch ex As Exception
                    End Try
                    'end daryaft


                Else
                    mande_hesab = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ")  where tarikh<='" & faktor_tarikh & "'"))
                    If mande_hesab < 0 Then
                        .mandeh.Text = "( " & String.Format("{0:N0}", -mande_hesab) & " )"
                    Else
                        .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                    End If
                    'add12
                    Try
                        Dim daryaft As String = "دریافتها: "
                        ' For an account buyer, the receipts are all of the buyer's receipts dated
                        ' on the invoice date, not only those tied to this invoice number. Here
                        ' the prefix is kept even when there are no rows.
                        Dim Allrowsdaryaft As List(Of DataRow) = takdata_execute_table.databasetable("SELECT case when noe_daryaft in (1,4) then ' نقدی '+' '+dbo.format_number(ril)  when noe_daryaft in (2,5) then ' کارتخوان '+dbo.format_number(ril)    when noe_daryaft in (3,6) then ' چک '+shomareh_chek+' تاریخ ' +tarikh_chek+' '+bank_name+' '+dbo.format_number(ril)  when noe_daryaft>6 then ' ارز '+ bank_name+' '+ dbo.format_number(ril)   Else '' end as sharh" &
                                                                                               "  FROM daryaft  where tarikh_ghabz_daryaft='" & faktor_tarikh & "' and  kod_pardakht_konandeh='" & factor_kod_kharidar & "'").Select().ToList()
                        For Each row_ As DataRow In Allrowsdaryaft
                            daryaft = daryaft & "(" & row_.ItemArray.GetValue(0).ToString & ")"
                        Next
                        .daryaft.Text = daryaft
                    Catch ex As Exception
                    End Try
                    'end12

                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ") where noe<>8  and  tarikh='" & faktor_tarikh & "'"))
                    If daryaft_pardakht_emroz < 0 Then
                        .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", -daryaft_pardakht_emroz) & " )"
                    Else
                        .daryaft_pardakht_emroz.Text = String.Format("{0:N0}", daryaft_pardakht_emroz)
                    End If
                    bed_bes = mande_hesab - (daryaft_pardakht_emroz + arzesh_kol1)
                    If bed_bes < 0 Then
                        .bed_bes_ghabl.Text = "( " & String.Format("{0:N0}", -bed_bes) & " )"
                    Else
                        .bed_bes_ghabl.Text = String.Format("{0:N0}", bed_bes)
                    End If

                End If

                Dim sharh_kala_dar_in_kharid As String
                sharh_kala_dar_in_kharid = takdata_execute_table.tak_Data("SELECT  MAX(sharh_kala_dar_in_kharid) AS Expr1, tarikh_frosh, frosh_shomareh_factor  FROM dbo.frosh  GROUP BY tarikh_frosh, frosh_shomareh_factor HAVING (tarikh_frosh = N'" & faktor_tarikh & "') AND (frosh_shomareh_factor = '" & factor_shomareh & "')")
                If System.DBNull.Value.Equals(sharh_kala_dar_in_kharid) = True Or sharh_kala_dar_in_kharid = "" Then
                    sharh_kala_dar_in_kharid = "توضیحات فاکتور"
                End If

                .tozihat.Text = sharh_kala_dar_in_kharid

                .kharidar.Text = name_jadid_kharidar(factor_name_kharidar)

                If mande_hesab < 0 Then
                    mande_hesab = mande_hesab * -1
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " -  بستانکار"
                Else
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " ریال "
                End If

                .row_text.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "View_frosh().row")})

                .PrinterName = Module_dadeha.name_printer_for_faktor
                chap_reprt(report)
                If .arm.Image IsNot Nothing Then .arm.Image.Dispose()
            End With
            '------------------------------------------------14
        ElseIf Module_dadeha.user_noe_chap_frosh = 14 Then
            ' Layout 14's query shows gross, discount and net per line. The arzesh_kol column
            ' becomes fi_frosh × tedad, takhfif is that gross minus the stored value, and mandeh
            ' is the stored net value. When a tabdili conversion count exists for the item, the
            ' unit price is divided by it and tedad_joze is multiplied by it. For example, with a
            ' count of 12, a price of 120,000 and a quantity of 2, the unit price is 10,000 and
            ' tedad_joze is 24.
            Dim sel_vahed As String = "SELECT    ROW_NUMBER() OVER (ORDER BY arzesh_kol desc) AS row,id, noe_frosh, tarikh_frosh, kod_kharidar, frosh_shomareh_factor, vaziat_tasvieh, shomareh_sanad, sabt_hesabdari, bayegani, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah,   kod_kala,  case when left(kod_kala,3)='999' then '' else  convert(char,vazn) end as vazn,dbo.format_number(case when left(kod_kala,3)='999' then 0 else  tedad end) as tedad, ayar_tala, standard_vazn, ojrat_ril, arzesh_roz_tala,arzesh_kol as mandeh,(fi_frosh*tedad)-arzesh_kol as takhfif,fi_frosh*tedad as arzesh_kol, javaher_ril, anbarer_name, vahed_name, hesaber_name,  full_kod, BarCode,dbo.right_text(kala_name) as kala_name,  sharh, vahed_meghdari,case when left(kod_kala,3)='999' then '' else  weight_name end as  weight_name, ril, darsad_sood, kala_active, maliat, groh_kala_name, dasteh_kala_name, anbar_name,  frosh_ba_tala, darsad_arzesh_amani, ojrat_darsad_tala, kharidar_name, image_kod,case when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then  fi_frosh /  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)  else fi_frosh end as fi_frosh , darsad_takhfif as takhfif,raygan,case when isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)*isnull(tedad,0) else tedad end as tedad_joze  FROM    View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')    where noe_frosh=3 "
            Dim report As New print_faktor_va_daryaft_vahed
            report.DataSource = takdata_execute_table.databasetable(sel_vahed)

            With report
                .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = takdata_execute_table.tak_Data("select top(1) adres  from options")
                .sharh_faaliat.Text = takdata_execute_table.tak_Data("select top(1) sharh_faaliat  from options")

                Dim ClassDate As New Class_date
                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    .saat.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try

                ' Grouping on the constant 1 turns the whole invoice into a single totals row of
                ' gross, discount and net. The date and number are passed as named SqlParameters.
                ' For example, a gross of 1,000,000 and a net of 900,000 give a discount of
                ' 100,000. An invoice with no lines returns no row, and the labels keep their
                ' designed text.
                Dim Allrows_mande_takhfif As List(Of DataRow) = takdata_execute_table.databasetable("SELECT  SUM(arzesh_kol) AS arzesh_kol, SUM(takhfif) AS takhfif, SUM(mandeh) AS mandeh " & _
                  "FROM  (SELECT 1 AS noe, fi_frosh*tedad AS arzesh_kol, " & _
                  " (fi_frosh*tedad)-arzesh_kol AS takhfif, arzesh_kol AS mandeh FROM dbo.view_frosh(@tarikh, @shomareh) " & _
                  " WHERE noe_frosh=3) AS a GROUP BY noe", New SqlClient.SqlParameter("@tarikh", faktor_tarikh), New SqlClient.SqlParameter("@shomareh", factor_shomareh)).Select().ToList()
                For Each row As DataRow In Allrows_mande_takhfif
                    .takhfif1.Text = format_ril(row.ItemArray.GetValue(1))
                    .mandeh1.Text = format_ril(row.ItemArray.GetValue(2))
                Next

                ' The buyer line shows the code, then the name, which may come from the input box.
                .kharidar.Text = factor_kod_kharidar.ToString & " - " & name_jadid_kharidar(factor_name_kharidar)
                .adres_kharidar.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((address),54),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(address,'')>'' )")
                .hamrah.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(mobile_1 ,'')>'' )")
                'hamrah
                Dim kontrol_kod_daraei As Integer = 0
                ' The flag defaults to 0 when the query or its conversion fails. Only a value of
                ' exactly 1 leaves the economic and registration labels with their design
                ' bindings. Any other value rebinds both labels to the ttt data member.
                Try
                    kontrol_kod_daraei = takdata_execute_table.tak_Data(" select top(1) isnull(kontrol_kod_daraei,0)  from ashkhas  where  id  ='" & factor_kod_kharidar & "'")
                Catch ex As Exception
                    kontrol_kod_daraei = 0
                End Try
                If Not kontrol_kod_daraei = 1 Then
                    .sh_eghtesadi.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "ttt")})
                    .sh_sabt_meli.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "ttt")})
                End If
                'logo
                Dim logo As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If File.Exists(logo) Then
                    .arm.Image = kopi_tasvir(logo)
                End If

                Dim arzesh_kol1 As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')    where  noe_frosh=3 "))
                Dim sharh_kala_dar_in_kharid As String
                sharh_kala_dar_in_kharid = takdata_execute_table.tak_Data("SELECT  MAX(sharh_kala_dar_in_kharid) AS Expr1, tarikh_frosh, frosh_shomareh_factor  FROM dbo.frosh  GROUP BY tarikh_frosh, frosh_shomareh_factor HAVING (tarikh_frosh = N'" & faktor_tarikh & "') AND (frosh_shomareh_factor = '" & factor_shomareh & "')")
                If System.DBNull.Value.Equals(sharh_kala_dar_in_kharid) = True Or sharh_kala_dar_in_kharid = "" Then
                    sharh_kala_dar_in_kharid = "توضیحات فاکتور"
                End If

                .tozihat.Text = sharh_kala_dar_in_kharid

                ' The balance in words is taken back from the net label's text. The commas are
                ' removed and Val reads the leading number. For example, "900,000" becomes 900000.
                ' This relies on format_ril using commas, and on the totals loop above having run.
                Dim mande_hesab As Double = Val(Replace(.mandeh1.Text, ",", ""))

                If mande_hesab < 0 Then
                    mande_hesab = mande_hesab * -1
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " -  بستانکار"
                Else
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " ریال "
                End If

                .row_text.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "View_frosh().row")})

                .PrinterName = Module_dadeha.name_printer_for_faktor
                chap_reprt(report)
                If .arm.Image IsNot Nothing Then .arm.Image.Dispose()
            End With
        ElseIf Module_dadeha.user_noe_chap_frosh = 15 Then
            ' Layout 15 adds a split of each quantity into large units and remainder. When the
            ' unit's tedad_kol is above 0, m_kol is the whole number of large units and m_joz the
            ' rest; for example, 25 with tedad_kol 12 gives 2 and 1. Items with a tabdili count
            ' show the full quantity as m_kol and 0 as m_joz. Other items show 0 and the full
            ' quantity. Rows are numbered in id order.
            Dim sel_vahed As String = "SELECT ROW_NUMBER() OVER (ORDER BY id ) AS row,id, noe_frosh, tarikh_frosh, kod_kharidar, frosh_shomareh_factor, vaziat_tasvieh, shomareh_sanad, sabt_hesabdari, bayegani, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah,   kod_kala,  case when left(kod_kala,3)='999' then '' else  convert(char,vazn) end  as vazn,   " & _
                 "case when (select isnull(tedad_kol,0) from vahed_meghdari where id=vahed_meghdari)>0 then convert(int,tedad/(select isnull(tedad_kol,0) from vahed_meghdari where id=vahed_meghdari))   " & _
                 "when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then tedad else 0 end as m_kol, ayar_tala, standard_vazn, ojrat_ril, arzesh_roz_tala,arzesh_kol as mandeh, " & _
                 "(fi_frosh*tedad)-arzesh_kol as takhfif,fi_frosh*tedad as arzesh_kol, javaher_ril, anbarer_name, vahed_name, hesaber_name,  full_kod, BarCode, dbo.right_text(kala_name) as kala_name,  sharh, vahed_meghdari,  " & _
                 "case when left(kod_kala,3)='999' then '' else  weight_name end as  weight_name, ril, darsad_sood, kala_active, maliat, groh_kala_name, dasteh_kala_name, anbar_name,  frosh_ba_tala,   " & _
                 "darsad_arzesh_amani, ojrat_darsad_tala, kharidar_name, image_kod,case when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then  fi_frosh /  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)  else fi_frosh end as fi_frosh , darsad_takhfif as takhfif,raygan, " & _
                 "case when isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)*isnull(tedad,0) else tedad end as meghdar,  " & _
                 "case when (select isnull(tedad_kol,0) from vahed_meghdari where id=vahed_meghdari)>0 then  tedad%(select isnull(tedad_kol,0) from vahed_meghdari where id=vahed_meghdari) 	when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then 0   else tedad end as m_joz," & _
                 "case when (select isnull(tedad_kol,0) from vahed_meghdari where id=vahed_meghdari)>0 then (select isnull(name_kol ,'') from vahed_meghdari where id=vahed_meghdari)   " & _
                 "when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then (select isnull(name,'') from vahed_meghdari where id=(select vahed_meghdari  from kala  where full_kod =(select kod_tabdili from tabdili  where kod_tabdili =View_frosh.kod_kala)))   " & _
                 "when left(kod_kala,3)='999' then '' else  weight_name end vahed_kol  FROM    View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')    where noe_frosh=3 "
            Dim report As New print_faktor_va_daryaft_vahed2

            report.DataSource = takdata_execute_table.databasetable(sel_vahed)

            With report
                .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = takdata_execute_table.tak_Data("select top(1) adres  from options")
                .sharh_faaliat.Text = takdata_execute_table.tak_Data("select top(1) sharh_faaliat  from options")
                ' The footer text comes from the INI key matnprint, with a built-in default.
                .mant.Text = read_Write_IniFile("main", "matnprint", " کانال رسمی نرم افزار (شریک) : 09100000000  @ExampleChannel", False)

                Dim ClassDate As New Class_date
                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    .saat.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try

                Dim Allrows_mande_takhfif As List(Of DataRow) = takdata_execute_table.databasetable("SELECT  SUM(arzesh_kol) AS arzesh_kol, SUM(takhfif) AS takhfif, SUM(mandeh) AS mandeh " & _
                  "FROM  (SELECT 1 AS noe, fi_frosh*tedad AS arzesh_kol, " & _
                  " (fi_frosh*tedad)-arzesh_kol AS takhfif, arzesh_kol AS mandeh FROM dbo.view_frosh(@tarikh, @shomareh) " & _
                  " WHERE noe_frosh=3) AS a GROUP BY noe", New SqlClient.SqlParameter("@tarikh", faktor_tarikh), New SqlClient.SqlParameter("@shomareh", factor_shomareh)).Select().ToList()
                For Each row As DataRow In Allrows_mande_takhfif
                    .takhfif.Text = format_ril(row.ItemArray.GetValue(1))
                    .mandeh.Text = format_ril(row.ItemArray.GetValue(2))
                Next
                ' The discount is wrapped in parentheses. The net total is copied into
                ' jam_factor_bad_takhfif before the balance code below overwrites the mandeh
                ' label, so this copy keeps the invoice net.
                .takhfif.Text = "( " & .takhfif.Text & " )"
                .jam_factor_bad_takhfif.Text = .mandeh.Text

                .kharidar.Text = factor_kod_kharidar.ToString & " - " & name_jadid_kharidar(factor_name_kharidar)
                .adres_kharidar.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((address),54),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(address,'')>'' )")
                .hamrah.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(mobile_1 ,'')>'' )")
                'hamrah

                Dim kontrol_kod_daraei As Integer = 0
                Try
                    kontrol_kod_daraei = takdata_execute_table.tak_Data(" select top(1) isnull(kontrol_kod_daraei,0)  from ashkhas  where  id  ='" & factor_kod_kharidar & "'")
                Catch ex As Exception
                    kontrol_kod_daraei = 0
                End Try

                'logo
                Dim logo As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If File.Exists(logo) Then
                    .arm.Image = kopi_tasvir(logo)
                End If

                Dim arzesh_kol1 As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')    where  noe_frosh=3 "))
                Dim mande_hesab, daryaft_pardakht_emroz, bed_bes As Double
                daryaft_pardakht_emroz = 0
                If InStr(factor_name_kharidar, "متفرقه") > 0 Or InStr(factor_name_kharidar, "اشخاص") > 0 Then
                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("SELECT sum(ril) FROM daryaft where  bayegani='" & sal_mali & "' and  kod_pardakht_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "'  and shomareh_frosh ='" & factor_shomareh & "'"))

                    mande_hesab = arzesh_kol1 - daryaft_pardakht_emroz
                    ' From here on the mandeh label shows the account balance instead of the
                    ' invoice net printed by the totals loop.
                    .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                    .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", daryaft_pardakht_emroz) & " )"
                    .bed_bes_ghabl.Text = ""

                    'add daryaft

                    Try
                        Dim daryaft As String = "دریافتها: "
                        Dim Allrowsdaryaft As List(Of DataRow) = takdata_execute_table.databasetable("SELECT case when noe_daryaft in (1,4) then ' نقدی '+' '+dbo.format_number(ril)  when noe_daryaft in (2,5) then ' کارتخوان '+dbo.format_number(ril)    when noe_daryaft in (3,6) then ' چک '+shomareh_chek+' تاریخ ' +tarikh_chek+' '+bank_name+' '+dbo.format_number(ril)  when noe_daryaft>6 then ' ارز '+ bank_name+' '+ dbo.format_number(ril)   Else '' end as sharh" &
                                                                                               "  FROM daryaft  where  bayegani='" & sal_mali & "' and  kod_pardakht_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "'  and shomareh_frosh ='" & factor_shomareh & "'").Select().ToList()
                        If Allrowsdaryaft.Count = 0 Then daryaft = ""
                        For Each row_ As DataRow In Allrowsdaryaft
                            daryaft = daryaft & "(" & row_.ItemArray.GetValue(0).ToString & ")"
                        Next
                        .daryaft.Text = daryaft
                    Catch ex As Exception
                    End Try
                    'end daryaft

                Else
                    mande_hesab = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ")  where tarikh<='" & faktor_tarikh & "'"))
                    If mande_hesab < 0 Then
                        .mandeh.Text = "( " & String.Format("{0:N0}", -mande_hesab) & " )"
                    Else
                        .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                    End If
                    'add12

                    Try
                        Dim daryaft As String = "دریافتها: "
                        Dim Allrowsdaryaft As List(Of DataRow) = takdata_execute_table.databasetable("SELECT case when noe_daryaft in (1,4) then ' نقدی '+' '+dbo.format_number(ril)  when noe_daryaft in (2,5) then ' کارتخوان '+dbo.format_number(ril)    when noe_daryaft in (3,6) then ' چک '+shomareh_chek+' تاریخ ' +tarikh_chek+' '+bank_name+' '+dbo.format_number(ril)  when noe_daryaft>6 then ' ارز '+ bank_name+' '+ dbo.format_number(ril)   Else '' end as sharh" &
                                                                                               "  FROM daryaft  where tarikh_ghabz_daryaft='" & faktor_tarikh & "' and  kod_pardakht_konandeh='" & factor_kod_kharidar & "'").Select().ToList()
                        For Each row_ As DataRow In Allrowsdaryaft
                            daryaft = daryaft & "(" & row_.ItemArray.GetValue(0).ToString & ")"
                        Next
                        .daryaft.Text = daryaft
                    Catch ex As Exception

                    End Try
                    'end12
                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ") where noe<>8  and  tarikh='" & faktor_tarikh & "'"))
                    If daryaft_pardakht_emroz < 0 Then
                        .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", -daryaft_pardakht_emroz) & " )"
                    Else
                        .daryaft_pardakht_emroz.Text = String.Format("{0:N0}", daryaft_pardakht_emroz)
                    End If
                    bed_bes = mande_hesab - (daryaft_pardakht_emroz + arzesh_kol1)
                    If bed_bes < 0 Then
                        .bed_bes_ghabl.Text = "( " & String.Format("{0:N0}", -bed_bes) & " )"
                    Else
                        .bed_bes_ghabl.Text = String.Format("{0:N0}", bed_bes)
                    End If

                End If

                ' The words are built from the balance, not from the invoice net that was copied
                ' into jam_factor_bad_takhfif.
                If mande_hesab < 0 Then
                    mande_hesab = mande_hesab * -1
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " -  بستانکار"
                Else
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " ریال "
                End If

                .row_text.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "View_frosh().row")})

                .PrinterName = Module_dadeha.name_printer_for_faktor

                chap_reprt(report)
                If .arm.Image IsNot Nothing Then .arm.Image.Dispose()
            End With
            '------------------------------------------------16
        ElseIf Module_dadeha.user_noe_chap_frosh = 16 Then
            ' Layout 16 adds m2_kol and m2_joz. When ojrat_ril is above 0 they come from the
            ' database functions tedad_kala_kol and tedad_kala_joz. Otherwise they use the same
            ' large-unit split as layout 15's m_kol and m_joz.
            Dim sel_vahed As String = "SELECT ROW_NUMBER() OVER (ORDER BY arzesh_kol desc) AS row,id, noe_frosh, tarikh_frosh, kod_kharidar, frosh_shomareh_factor, vaziat_tasvieh, shomareh_sanad, sabt_hesabdari, bayegani, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah,   kod_kala,   " & _
                "case when left(kod_kala,3)='999' then '' else  convert(char,vazn) end  as vazn,  " & _
                "ayar_tala, standard_vazn, ojrat_ril, arzesh_roz_tala,arzesh_kol as mandeh, " & _
                "(fi_frosh*tedad)-arzesh_kol as takhfif,fi_frosh*tedad as arzesh_kol, javaher_ril, anbarer_name, vahed_name, hesaber_name, " & _
                "full_kod, BarCode, dbo.right_text(kala_name) as kala_name,  sharh, vahed_meghdari,  " & _
                "case when left(kod_kala,3)='999' then '' else  weight_name end as  weight_name, ril, darsad_sood, kala_active, maliat, groh_kala_name, dasteh_kala_name, anbar_name,  frosh_ba_tala,   " & _
                "darsad_arzesh_amani, ojrat_darsad_tala, kharidar_name, image_kod, case when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then  fi_frosh /  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)  else fi_frosh end as fi_frosh , darsad_takhfif as takhfif,raygan, " & _
                "case when isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)*isnull(tedad,0) else tedad end as meghdar, " & _
                "case when (select isnull(tedad_kol,0) from vahed_meghdari where id=vahed_meghdari)>0 then (select isnull(name_kol ,'') from vahed_meghdari where id=vahed_meghdari)   " & _
                "when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then (select isnull(name,'') from vahed_meghdari where id=(select vahed_meghdari  from kala  where full_kod =(select kod_tabdili from tabdili  where kod_tabdili =View_frosh.kod_kala)))   " & _
                "when left(kod_kala,3)='999' then '' else  weight_name end vahed_kol," & _
                "case when ojrat_ril>0 then  dbo.tedad_kala_kol(ojrat_ril ,kod_kala ) else  case when (select isnull(tedad_kol,0) from vahed_meghdari  where id=vahed_meghdari)>0 then convert(int,tedad/(select isnull(tedad_kol,0)	from vahed_meghdari where id=vahed_meghdari))   when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then tedad else 0 end end as m2_kol,  " & _
                "case when ojrat_ril>0 then 	   dbo.tedad_kala_joz(ojrat_ril ,kod_kala ) else case when (select isnull(tedad_kol,0) from vahed_meghdari where id=vahed_meghdari)>0 then  tedad%(select isnull(tedad_kol,0)   from vahed_meghdari where id=vahed_meghdari) 	when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then 0   else tedad end end	as m2_joz   " & _
                "FROM    View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')    where noe_frosh=3 "
            Dim report As New print_faktor_va_daryaft_vahed2_takhfif
            report.DataSource = takdata_execute_table.databasetable(sel_vahed)

            With report
                .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = takdata_execute_table.tak_Data("select top(1) adres  from options")
                .sharh_faaliat.Text = takdata_execute_table.tak_Data("select top(1) sharh_faaliat  from options")
                .mant.Text = read_Write_IniFile("main", "matnprint", " کانال رسمی نرم افزار (شریک) : 09100000000  @ExampleChannel", False)

                Dim ClassDate As New Class_date
                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    .saat.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try

                Dim Allrows_mande_takhfif As List(Of DataRow) = takdata_execute_table.databasetable("SELECT  SUM(arzesh_kol) AS arzesh_kol, SUM(takhfif) AS takhfif, SUM(mandeh) AS mandeh " & _
                  "FROM  (SELECT 1 AS noe, fi_frosh*tedad AS arzesh_kol, " & _
                  " (fi_frosh*tedad)-arzesh_kol AS takhfif, arzesh_kol AS mandeh FROM dbo.view_frosh(@tarikh, @shomareh) " & _
                  " WHERE noe_frosh=3) AS a GROUP BY noe", New SqlClient.SqlParameter("@tarikh", faktor_tarikh), New SqlClient.SqlParameter("@shomareh", factor_shomareh)).Select().ToList()
                For Each row As DataRow In Allrows_mande_takhfif
                    ' Unlike layout 15, the discount here is not wrapped in parentheses, and no
                    ' net copy is kept before the balance code overwrites mandeh.
                    .takhfif.Text = format_ril(row.ItemArray.GetValue(1))
                    .mandeh.Text = format_ril(row.ItemArray.GetValue(2))
                Next

                .kharidar.Text = factor_kod_kharidar.ToString & " - " & name_jadid_kharidar(factor_name_kharidar)
                .adres_kharidar.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((address),54),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(address,'')>'' )")
                .hamrah.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(mobile_1 ,'')>'' )")
                'hamrah

                Dim kontrol_kod_daraei As Integer = 0
                Try
                    kontrol_kod_daraei = takdata_execute_table.tak_Data(" select top(1) isnull(kontrol_kod_daraei,0)  from ashkhas  where  id  ='" & factor_kod_kharidar & "'")
                Catch ex As Exception
                    kontrol_kod_daraei = 0
                End Try

                'logo
                Dim logo As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If File.Exists(logo) Then
                    .arm.Image = kopi_tasvir(logo)
                End If

                Dim arzesh_kol1 As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')    where  noe_frosh=3 "))
                Dim mande_hesab, daryaft_pardakht_emroz, bed_bes As Double
                daryaft_pardakht_emroz = 0
                If InStr(factor_name_kharidar, "متفرقه") > 0 Or InStr(factor_name_kharidar, "اشخاص") > 0 Then
                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("SELECT sum(ril) FROM daryaft where  bayegani='" & sal_mali & "' and  kod_pardakht_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "'  and shomareh_frosh ='" & factor_shomareh & "'"))

                    mande_hesab = arzesh_kol1 - daryaft_pardakht_emroz

                    .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                    .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", daryaft_pardakht_emroz) & " )"
                    .bed_bes_ghabl.Text = ""

                    'add daryaft

                    Try
                        Dim daryaft As String = "دریافتها: "
                        Dim Allrowsdaryaft As List(Of DataRow) = takdata_execute_table.databasetable("SELECT case when noe_daryaft in (1,4) then ' نقدی '+' '+dbo.format_number(ril)  when noe_daryaft in (2,5) then ' کارتخوان '+dbo.format_number(ril)    when noe_daryaft in (3,6) then ' چک '+shomareh_chek+' تاریخ ' +tarikh_chek+' '+bank_name+' '+dbo.format_number(ril)  when noe_daryaft>6 then ' ارز '+ bank_name+' '+ dbo.format_number(ril)   Else '' end as sharh" &
                                                                                               "  FROM daryaft  where  bayegani='" & sal_mali & "' and  kod_pardakht_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "'  and shomareh_frosh ='" & factor_shomareh & "'").Select().ToList()
                        If Allrowsdaryaft.Count = 0 Then daryaft = ""
                        For Each row_ As DataRow In Allrowsdaryaft
                            daryaft = daryaft & "(" & row_.ItemArray.GetValue(0).ToString & ")"
                        Next
                        .daryaft.Text = daryaft
                    Catch ex As Exception
                    End Try
                    'end daryaft


                Else
                    mande_hesab = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ")  where tarikh<='" & faktor_tarikh & "'"))
                    If mande_hesab < 0 Then
                        .mandeh.Text = "( " & String.Format("{0:N0}", -mande_hesab) & " )"
                    Else
                        .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                    End If
                    'add12

                    Try
                        Dim daryaft As String = "دریافتها: "
                        Dim Allrowsdaryaft As List(Of DataRow) = takdata_execute_table.databasetable("SELECT case when noe_daryaft in (1,4) then ' نقدی '+' '+dbo.format_number(ril)  when noe_daryaft in (2,5) then ' کارتخوان '+dbo.format_number(ril)    when noe_daryaft in (3,6) then ' چک '+shomareh_chek+' تاریخ ' +tarikh_chek+' '+bank_name+' '+dbo.format_number(ril)  when noe_daryaft>6 then ' ارز '+ bank_name+' '+ dbo.format_number(ril)   Else '' end as sharh" &
                                                                                               "  FROM daryaft  where tarikh_ghabz_daryaft='" & faktor_tarikh & "' and  kod_pardakht_konandeh='" & factor_kod_kharidar & "'").Select().ToList()
                        For Each row_ As DataRow In Allrowsdaryaft
                            daryaft = daryaft & "(" & row_.ItemArray.GetValue(0).ToString & ")"
                        Next
                        .daryaft.Text = daryaft
                    Catch ex As Exception

                    End Try
                    'end12
                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ") where noe<>8  and  tarikh='" & faktor_tarikh & "'"))
                    If daryaft_pardakht_emroz < 0 Then
                        .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", -daryaft_pardakht_emroz) & " )"
                    Else
                        .daryaft_pardakht_emroz.Text = String.Format("{0:N0}", daryaft_pardakht_emroz)
                    End If
                    bed_bes = mande_hesab - (daryaft_pardakht_emroz + arzesh_kol1)
                    If bed_bes < 0 Then
                        .bed_bes_ghabl.Text = "( " & String.Format("{0:N0}", -bed_bes) & " )"
                    Else
                        .bed_bes_ghabl.Text = String.Format("{0:N0}", bed_bes)
                    End If

                End If

                If mande_hesab < 0 Then
                    mande_hesab = mande_hesab * -1
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " -  بستانکار"
                Else
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " ریال "
                End If
                .row_text.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "View_frosh().row")})

                .PrinterName = Module_dadeha.name_printer_for_faktor

                chap_reprt(report)
                If .arm.Image IsNot Nothing Then .arm.Image.Dispose()
            End With
            '------------------------------------------------17
        ElseIf Module_dadeha.user_noe_chap_frosh = 17 Then
            ' Layout 17 uses the same line query as layout 16, except that the two function
            ' results are converted to money. Its report also prints full seller and buyer
            ' identity blocks.
            Dim sel_vahed As String = "SELECT ROW_NUMBER() OVER (ORDER BY arzesh_kol desc) AS row,id, noe_frosh, tarikh_frosh, kod_kharidar, frosh_shomareh_factor, vaziat_tasvieh, shomareh_sanad, sabt_hesabdari, bayegani, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah,   kod_kala,   " & _
                "case when left(kod_kala,3)='999' then '' else  convert(char,vazn) end  as vazn,  " & _
                "ayar_tala, standard_vazn, ojrat_ril, arzesh_roz_tala,arzesh_kol as mandeh, " & _
                "(fi_frosh*tedad)-arzesh_kol as takhfif,fi_frosh*tedad as arzesh_kol, javaher_ril, anbarer_name, vahed_name, hesaber_name, " & _
                "full_kod, BarCode, dbo.right_text(kala_name) as kala_name,  sharh, vahed_meghdari,  " & _
                "case when left(kod_kala,3)='999' then '' else  weight_name end as  weight_name, ril, darsad_sood, kala_active, maliat, groh_kala_name, dasteh_kala_name, anbar_name,  frosh_ba_tala,   " & _
                "darsad_arzesh_amani, ojrat_darsad_tala, kharidar_name, image_kod, case when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then  fi_frosh /  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)  else fi_frosh end as fi_frosh , darsad_takhfif as takhfif,raygan, " & _
                "case when isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)*isnull(tedad,0) else tedad end as meghdar, " & _
                "case when (select isnull(tedad_kol,0) from vahed_meghdari where id=vahed_meghdari)>0 then (select isnull(name_kol ,'') from vahed_meghdari where id=vahed_meghdari)   " & _
                "when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then (select isnull(name,'') from vahed_meghdari where id=(select vahed_meghdari  from kala  where full_kod =(select kod_tabdili from tabdili  where kod_tabdili =View_frosh.kod_kala)))   " & _
                "when left(kod_kala,3)='999' then '' else  weight_name end vahed_kol," & _
                "case when ojrat_ril>0 then  convert(money,dbo.tedad_kala_kol(ojrat_ril ,kod_kala )) else  case when (select isnull(tedad_kol,0) from vahed_meghdari  where id=vahed_meghdari)>0 then convert(int,tedad/(select isnull(tedad_kol,0)	from vahed_meghdari where id=vahed_meghdari))   when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then tedad else 0 end end as m2_kol,  " & _
                "case when ojrat_ril>0 then convert(money,dbo.tedad_kala_joz(ojrat_ril ,kod_kala )) else case when (select isnull(tedad_kol,0) from vahed_meghdari where id=vahed_meghdari)>0 then  tedad%(select isnull(tedad_kol,0)   from vahed_meghdari where id=vahed_meghdari) 	when  isnull((select tedad from tabdili  where kod_tabdili =View_frosh.kod_kala),0)>0 then 0   else tedad end end	as m2_joz   " & _
                "FROM    View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')  where noe_frosh=3 "
            Dim report As New print_faktor_va_daryaft_vahed2_takhfif2

            report.DataSource = takdata_execute_table.databasetable(sel_vahed)

            With report
                .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                ' The seller's province and city come from options.kod_adres_shahr joined to City
                ' and Province. With no match, an empty string is printed.
                .froshandeh_ostan.Text = takdata_execute_table.tak_Data(" select top(1) isnull(Province .ProvinceName,'')    FROM options LEFT OUTER JOIN   dbo.City   ON options.kod_adres_shahr = city.CityID LEFT OUTER JOIN   dbo.Province    ON city.ProvinceID = Province.ProvinceID ")
                .froshandeh_shahr.Text = takdata_execute_table.tak_Data(" select top(1) isnull(city.City,'')   FROM options LEFT OUTER JOIN   dbo.City   ON options.kod_adres_shahr = city.CityID LEFT OUTER JOIN   dbo.Province    ON city.ProvinceID = Province.ProvinceID ")
                .nam_froshandeh.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .froshandeh_adres.Text = takdata_execute_table.tak_Data("select top(1) adres+' ( '+hamrah+' )0'  from options")
                .froshandeh_eghtesadi.Text = takdata_execute_table.tak_Data("select top(1) kod_eghtesadi  from options")
                .froshandeh_meli.Text = takdata_execute_table.tak_Data("select top(1) kod_meli  from options")
                .froshandeh_kod_posti.Text = takdata_execute_table.tak_Data("select top(1) kod_posti  from options")
                .froshandeh_tel.Text = takdata_execute_table.tak_Data("select top(1) tel  from options")
                Try
                    ' The buyer's province id is the first two characters of adress_shahr, and the
                    ' city id is the whole value. For example, 1234 looks up province 12 and city
                    ' 1234. If either lookup fails, the labels keep their design text, and the
                    ' fallback further down may use the seller's location instead.
                    .ostan.Text = takdata_execute_table.tak_Data("select isnull((select ProvinceName  from Province where ProvinceID =(select left(isnull(adress_shahr,0),2)  from ashkhas where id='" & factor_kod_kharidar & "')),'')")
                    .shahr.Text = takdata_execute_table.tak_Data("select isnull((select City  from city where CityID =(select isnull(adress_shahr,0)  from ashkhas where id='" & factor_kod_kharidar & "')),'')")
                Catch ex As Exception

                End Try
                .matn.Text = read_Write_IniFile("main", "matnprint", "این فاکتور پس از امضاء اینجانب یا نماینده ام (خریدار) سند معتبر تجاری تلقی می شود و اجناس این فاکتور صحیح و سالم تحویل گرفته و متعهد به پرداخت کل مانده حساب می باشم (عندالمطالبه)0", False)


                Dim ClassDate As New Class_date
                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    .saat.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try

                Dim Allrows_mande_takhfif As List(Of DataRow) = takdata_execute_table.databasetable("SELECT  SUM(arzesh_kol) AS arzesh_kol, SUM(takhfif) AS takhfif, SUM(mandeh) AS mandeh " & _
                  "FROM  (SELECT 1 AS noe, fi_frosh*tedad AS arzesh_kol, " & _
                  " (fi_frosh*tedad)-arzesh_kol AS takhfif, arzesh_kol AS mandeh FROM dbo.view_frosh(@tarikh, @shomareh) " & _
                  " WHERE noe_frosh=3) AS a GROUP BY noe", New SqlClient.SqlParameter("@tarikh", faktor_tarikh), New SqlClient.SqlParameter("@shomareh", factor_shomareh)).Select().ToList()
                For Each row As DataRow In Allrows_mande_takhfif
                    .takhfif.Text = format_ril(row.ItemArray.GetValue(1))
                    .mandeh.Text = format_ril(row.ItemArray.GetValue(2))
                Next
                '-------------------kharidar
                Dim Allrows_kharidar As List(Of DataRow) = takdata_execute_table.databasetable("SELECT    top(1)    name, isnull(address,''), isnull(mobile_1,''), isnull(tel,''),isnull(sh_eghtesadi,''),isnull(sh_sabt_meli,''), isnull(kod_posti,'') FROM dbo.ashkhas WHERE (id = N'" & factor_kod_kharidar & "')").Select().ToList()
                For Each row_kharidar As DataRow In Allrows_kharidar
                    .kharidar.Text = name_jadid_kharidar(row_kharidar.ItemArray.GetValue(0))
                    ' The address line is built when the trimmed address is not empty or when the
                    ' mobile text sorts after "0" in string comparison. An empty mobile never
                    ' passes that test. In that case the line is the address followed by the
                    ' mobile in parentheses; otherwise the address label is cleared.
                    If RTrim(LTrim(row_kharidar.ItemArray.GetValue(1))) > "" Or row_kharidar.ItemArray.GetValue(2) > "0" Then .address.Text = RTrim(LTrim(row_kharidar.ItemArray.GetValue(1))) & " ( " & RTrim(LTrim(row_kharidar.ItemArray.GetValue(2))) & " )0" Else .address.Text = ""
                    .tel.Text = row_kharidar.ItemArray.GetValue(3)
                    .sh_eghtesadi.Text = row_kharidar.ItemArray.GetValue(4)
                    .sh_sabt_meli.Text = row_kharidar.ItemArray.GetValue(5)
                    .kod_posti.Text = row_kharidar.ItemArray.GetValue(6)

                Next
                'logo
                Dim logo As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If File.Exists(logo) Then
                    .arm.Image = kopi_tasvir(logo)
                End If

                Dim arzesh_kol1 As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')  where  noe_frosh=3 "))
                Dim mande_hesab, daryaft_pardakht_emroz, bed_bes As Double
                daryaft_pardakht_emroz = 0
                If InStr(factor_name_kharidar, "متفرقه") > 0 Or InStr(factor_name_kharidar, "اشخاص") > 0 Then
                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("SELECT sum(ril) FROM daryaft where  bayegani='" & sal_mali & "' and  kod_pardakht_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "'  and shomareh_frosh ='" & factor_shomareh & "'"))

                    mande_hesab = arzesh_kol1 - daryaft_pardakht_emroz
                    .mandeh.Text = String.Format("{0:N0}", mande_hesab)

                    .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", daryaft_pardakht_emroz) & " )"
                    .bed_bes_ghabl.Text = ""

                    'add daryaft

                    Try
                        Dim daryaft As String = "دریافتها: "
                        Dim Allrowsdaryaft As List(Of DataRow) = takdata_execute_table.databasetable("SELECT case when noe_daryaft in (1,4) then ' نقدی '+' '+dbo.format_number(ril)  when noe_daryaft in (2,5) then ' کارتخوان '+dbo.format_number(ril)    when noe_daryaft in (3,6) then ' چک '+shomareh_chek+' تاریخ ' +tarikh_chek+' '+bank_name+' '+dbo.format_number(ril)  when noe_daryaft>6 then ' ارز '+ bank_name+' '+ dbo.format_number(ril)   Else '' end as sharh" &
                                                                                               "  FROM daryaft  where  bayegani='" & sal_mali & "' and  kod_pardakht_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "'  and shomareh_frosh ='" & factor_shomareh & "'").Select().ToList()
                        If Allrowsdaryaft.Count = 0 Then daryaft = ""
                        For Each row_ As DataRow In Allrowsdaryaft
                            daryaft = daryaft & "(" & row_.ItemArray.GetValue(0).ToString & ")"
                        Next
                        .daryaft.Text = daryaft
                    Catch ex As Exception
                    End Try
                    'end daryaft


                Else
                    ' For account buyers only: when the province label still shows the design
                    ' placeholder or is empty, its bindings and the city's are removed and the
                    ' seller's province and city are shown instead.
                    If .ostan.Text = "ostan_kharidar" Or .ostan.Text = "" Then

                        ' Bindings are cleared first because a bound label would replace the
                        ' assigned text when the document is built.
                        .ostan.DataBindings.Clear()
                        .shahr.DataBindings.Clear()
                        .ostan.Text = .froshandeh_ostan.Text
                        .shahr.Text = .froshandeh_shahr.Text
                    End If
                    mande_hesab = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ")  where tarikh<='" & faktor_tarikh & "'"))
                    If mande_hesab < 0 Then
                        .mandeh.Text = "( " & String.Format("{0:N0}", -mande_hesab) & " )"
                    Else
                        .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                    End If
                    'add12

                    Try
                        Dim daryaft As String = "دریافتها: "
                        Dim Allrowsdaryaft As List(Of DataRow) = takdata_execute_table.databasetable("SELECT case when noe_daryaft in (1,4) then ' نقدی '+' '+dbo.format_number(ril)  when noe_daryaft in (2,5) then ' کارتخوان '+dbo.format_number(ril)    when noe_daryaft in (3,6) then ' چک '+shomareh_chek+' تاریخ ' +tarikh_chek+' '+bank_name+' '+dbo.format_number(ril)  when noe_daryaft>6 then ' ارز '+ bank_name+' '+ dbo.format_number(ril)   Else '' end as sharh" &
                                                                                               "  FROM daryaft  where tarikh_ghabz_daryaft='" & faktor_tarikh & "' and  kod_pardakht_konandeh='" & factor_kod_kharidar & "'").Select().ToList()
                        ' This layout and chapfaktorkharid empty the summary when no receipt
                        ' exists. Layouts 13, 15 and 16 keep the bare prefix in that case.
                        If Allrowsdaryaft.Count = 0 Then daryaft = ""
                        For Each row_ As DataRow In Allrowsdaryaft
                            daryaft = daryaft & "(" & row_.ItemArray.GetValue(0).ToString & ")"
                        Next
                        .daryaft.Text = daryaft
                    Catch ex As Exception

                    End Try
                    'end12
                    daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ") where noe<>8  and  tarikh='" & faktor_tarikh & "'"))
                    If daryaft_pardakht_emroz < 0 Then
                        .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", -daryaft_pardakht_emroz) & " )"
                    Else
                        .daryaft_pardakht_emroz.Text = String.Format("{0:N0}", daryaft_pardakht_emroz)
                    End If
                    bed_bes = mande_hesab - (daryaft_pardakht_emroz + arzesh_kol1)
                    If bed_bes < 0 Then
                        .bed_bes_ghabl.Text = "( " & String.Format("{0:N0}", -bed_bes) & " )"
                    Else
                        .bed_bes_ghabl.Text = String.Format("{0:N0}", bed_bes)
                    End If

                End If

                If mande_hesab < 0 Then
                    mande_hesab = mande_hesab * -1
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " -  بستانکار"
                Else
                    .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " ریال "
                End If

                .row_text.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "View_frosh().row")})

                .PrinterName = Module_dadeha.name_printer_for_faktor

                chap_reprt(report)
                If .arm.Image IsNot Nothing Then .arm.Image.Dispose()
            End With

        ElseIf Module_dadeha.user_noe_chap_frosh = 18 Then


            ' Layout 18 adds a queue number, nobat. For each line it counts frosh rows of the same
            ' item on the same day with an id up to this line's id, across all invoices. For
            ' example, the third sale of an item that day gets 3.
            sel = " select (SELECT    top(1)  SUM(1) AS nobat  FROM dbo.frosh WHERE (id <=tt1.id)  and kod_kala=tt1.kod_kala and tarikh_frosh =tt1.tarikh_frosh  GROUP BY tarikh_frosh, LEFT(kod_kala, 3)) as nobat ,tt1.*  from (  " & _
            "SELECT    ROW_NUMBER() OVER (ORDER BY arzesh_kol desc) AS row,id, noe_frosh, tarikh_frosh, kod_kharidar, frosh_shomareh_factor, vaziat_tasvieh, shomareh_sanad, sabt_hesabdari, bayegani, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah,   kod_kala,  case when left(kod_kala,3)='999' then '' else  convert(char,vazn) end as vazn,dbo.format_number(case when left(kod_kala,3)='999' then 0 else  tedad end) as tedad, ayar_tala, standard_vazn, ojrat_ril, arzesh_roz_tala, arzesh_kol, javaher_ril, anbarer_name, vahed_name, hesaber_name,  full_kod, BarCode, dbo.right_text(kala_name) as kala_name,  sharh, vahed_meghdari,case when left(kod_kala,3)='999' then '' else  weight_name end as  weight_name, ril, darsad_sood, kala_active, maliat, groh_kala_name, dasteh_kala_name, anbar_name,  frosh_ba_tala, darsad_arzesh_amani, ojrat_darsad_tala, kharidar_name, image_kod, fi_frosh,darsad_takhfif as takhfif,raygan FROM   View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')    where noe_frosh=3  ) tt1"
            Dim report As New print_faktor_rol_nobat
            report.DataSource = takdata_execute_table.databasetable(sel)
            Dim adres_kharidar_nobat As String
            Dim ClassDate As Class_date
            With report

                .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = takdata_execute_table.tak_Data("select top(1) adres  from options")

                ' The buyer's address, mobile and phone are joined into one string. When it is
                ' longer than 4 characters, it replaces the seller address in the header. The same
                ' length test later decides whether the second ticket is printed.
                adres_kharidar_nobat = takdata_execute_table.tak_Data("select  rtrim(isnull(left((address),54),'')) +( mobile_1)+'  '+(tel)  from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(address,'')>'' )")
                If Len(adres_kharidar_nobat) > 4 Then .adres.Text = adres_kharidar_nobat

                ' The daily number from the caller is printed here. This layout calls neither
                ' chap_reprt nor payam_ersal, so it sends no SMS and never exports an image.
                .XrLabel12.Text = lab_shomareh_rozaneh
                .jam_horof.Text = " جمع کل به حروف : " & Module_payamha.GetNumber(Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')   where   noe_frosh=3 ")).ToString) & "  "
                ClassDate = New Class_date
                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    .XrLabel1.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try


                ' The page height uses the number of lines, not the quantity: (lines + 10) × 35.
                ' For example, 5 lines give 525.
                Dim tedad_radif As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(1) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')   where   noe_frosh=3 "))

                If tedad_radif > 0 Then .PageHeight = (tedad_radif + 10) * 35
                ' This receipt goes to the printer configured for slips. The optional second
                ' ticket goes to the kitchen printer.
                .PrinterName = Module_dadeha.name_printer_for_fish
                .ShowPreviewMarginLines = False
                .ShowPrintMarginsWarning = False
                .ShowPrintStatusDialog = False
                Dim printTool As New ReportPrintTool(report)
                Try
                    printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                    If Not Module_dadeha.chap_auto = True Then


                        printTool.ShowRibbonPreviewDialog()

                    Else
                        printTool.Print()
                    End If
                Finally
                    If printTool IsNot Nothing Then printTool.Dispose()
                End Try
            End With

            ' The second ticket needs both an active workshop printer and a buyer string longer
            ' than 4 characters.
            If Module_dadeha.printer_kargah_active = False Then Return


            If Len(adres_kharidar_nobat) > 4 Then

                Dim report_resid As New print_faktor_rol_resid_nan

                ' One summary row per invoice: date, total, invoice number, cashier name, the
                ' largest description and the buyer name. The loop below fills the ticket labels
                ' from these columns by position.
                Dim Allrowssk As List(Of DataRow) = takdata_execute_table.databasetable("SELECT top(1) tarikh_frosh AS tarikh, SUM(arzesh_kol) AS ril, frosh_shomareh_factor AS shomareh, dbo.ashkhas.name AS sandoghdar, MAX(sharh_kala_dar_in_kharid) AS name_pic, " & _
                                                                                    "  ashkhas_1.name AS kharidar FROM dbo.frosh LEFT OUTER JOIN " & _
                                                                                    " dbo.ashkhas AS ashkhas_1 ON kod_kharidar = ashkhas_1.id LEFT OUTER JOIN " & _
                                                                                    " dbo.ashkhas ON kod_sandoghdar = dbo.ashkhas.id  WHERE (noe_frosh = 3) AND (frosh_shomareh_factor = '" & factor_shomareh & "') " & _
                                                                                        " AND (tarikh_frosh = '" & faktor_tarikh & "') GROUP BY tarikh_frosh, frosh_shomareh_factor, dbo.ashkhas.name, ashkhas_1.name").Select().ToList()


                For Each row As DataRow In Allrowssk
                    With report_resid
                        .tarikh.Text = row.ItemArray.GetValue(0).ToString
                        .shomareh.Text = row.ItemArray.GetValue(2).ToString
                        .ril.Text = format_number_ril(row.ItemArray.GetValue(1).ToString)
                        .sandoghdar.Text = row.ItemArray.GetValue(3).ToString
                        .name_pik.Text = row.ItemArray.GetValue(4).ToString
                        .kharidar.Text = row.ItemArray.GetValue(5).ToString
                    End With
                Next

                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    ' ClassDate is still set here because it was created in the receipt block
                    ' above, which always runs before this point.
                    report_resid.saat.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try

                report_resid.PrinterName = Module_dadeha.name_printer_for_ashpaz
                report_resid.ShowPreviewMarginLines = False
                report_resid.ShowPrintMarginsWarning = False
                report_resid.ShowPrintStatusDialog = False
                Dim printTool As New ReportPrintTool(report_resid)
                Try
                    printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                    If Not Module_dadeha.chap_auto = True Then


                        printTool.ShowRibbonPreviewDialog()

                    Else
                        printTool.Print()
                    End If
                Finally
                    If printTool IsNot Nothing Then printTool.Dispose()
                End Try

            End If


        ElseIf Module_dadeha.user_noe_chap_frosh = 5 Then
            ' Layout 5 prints the order form with the generic line query. It has no logo or
            ' balance, only the header, the total in words and row numbers, and chap_reprt handles
            ' output and the SMS.
            Dim report As New print_faktor_sefareshi
            report.DataSource = takdata_execute_table.databasetable(sel)
            With report
                .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = takdata_execute_table.tak_Data("select top(1) adres  from options")

                .jam_horof.Text = "  " & Module_payamha.GetNumber(Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')   where   noe_frosh=3 ")).ToString) & "  "
                .row_text.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "View_frosh().row")})

                .PrinterName = Module_dadeha.name_printer_for_faktor
                chap_reprt(report)
            End With
        ElseIf Module_dadeha.user_noe_chap_frosh = 11 Then
            ' Layout 11 reads its lines from frosh_faktor_daraei, which takes the invoice number
            ' first, then the date and the fiscal year. This is the reverse of View_frosh's
            ' date-first order. Rows are numbered by id into radif, and row_text is bound to that
            ' column.
            Dim sel_ As String = "select ROW_NUMBER() OVER (ORDER BY id ) as radif,* from [dbo].[frosh_faktor_daraei] ('" & factor_shomareh & "','" & faktor_tarikh & "','" & sal_mali & "')"

            Dim report As New print_faktor_a3_ofoghi_daraei
            report.DataSource = takdata_execute_table.databasetable(sel_)

            With report
                .row_text.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "radif")})

                .froshandeh_ostan.Text = takdata_execute_table.tak_Data(" select top(1) isnull(Province .ProvinceName,'')    FROM options LEFT OUTER JOIN   dbo.City   ON options.kod_adres_shahr = city.CityID LEFT OUTER JOIN   dbo.Province    ON city.ProvinceID = Province.ProvinceID ")
                .froshandeh_shahr.Text = takdata_execute_table.tak_Data(" select top(1) isnull(city.City,'')   FROM options LEFT OUTER JOIN   dbo.City   ON options.kod_adres_shahr = city.CityID LEFT OUTER JOIN   dbo.Province    ON city.ProvinceID = Province.ProvinceID ")
                .nam_froshandeh.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .froshandeh_adres.Text = takdata_execute_table.tak_Data("select top(1) adres  from options")
                .froshandeh_eghtesadi.Text = takdata_execute_table.tak_Data("select top(1) kod_eghtesadi  from options")
                .froshandeh_meli.Text = takdata_execute_table.tak_Data("select top(1) kod_meli  from options")
                .froshandeh_kod_posti.Text = takdata_execute_table.tak_Data("select top(1) kod_posti  from options")
                .froshandeh_tel.Text = takdata_execute_table.tak_Data("select top(1) tel  from options")

                Dim ClassDate As New Class_date
                '----------saat
                Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                Try
                    .saat.Text = ClassDate.t_f_tarikh_time(tarikh)
                Catch ex As Exception

                End Try


                'daraei
                Dim d1 As String = cotrol_daraei(1, .froshandeh_meli.Text, .froshandeh_eghtesadi.Text)
                Dim d2 As String = cotrol_daraei(2, .froshandeh_meli.Text, .froshandeh_eghtesadi.Text)
                If Not d1 = "True" And Not d2 = "True" Then
                    .froshandeh_eghtesadi.Text = ""
                    .froshandeh_meli.Text = ""
                End If
                Dim kontrol_kod_daraei As Integer = 0
                Try
                    kontrol_kod_daraei = takdata_execute_table.tak_Data(" select top(1) isnull(kontrol_kod_daraei,0)  from ashkhas  where  id  ='" & factor_kod_kharidar & "'")
                Catch ex As Exception
                    kontrol_kod_daraei = 0
                End Try

                If Not kontrol_kod_daraei = 1 Then
                    .sh_eghtesadi.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "ttt")})
                    .sh_sabt_meli.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "ttt")})

                End If


                'logo
                Dim logo As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If File.Exists(logo) Then
                    .arm.Image = kopi_tasvir(logo)
                End If

                ' A failed total lookup counts as 0. That value then drives the amount in words
                ' and the font check.
                Dim arzesh_kol As Double
                Try
                    arzesh_kol = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')   where   noe_frosh=3 "))
                Catch ex As Exception
                    arzesh_kol = 0
                End Try
                Dim mande_hesab, daryaft_pardakht_emroz, bed_bes As Double
                daryaft_pardakht_emroz = 0
                ' Exactly one of the two payment labels, naghdi or naghdi_not, is blanked.
                ' Marker-named buyers always blank naghdi_not. Account buyers blank naghdi when
                ' their balance up to the invoice date is above 0, and naghdi_not otherwise.
                If InStr(factor_name_kharidar, "متفرقه") > 0 Or InStr(factor_name_kharidar, "اشخاص") > 0 Then
                    daryaft_pardakht_emroz = arzesh_kol
                    .naghdi_not.Text = ""
                Else
                    Try


                        daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ")  where tarikh<='" & faktor_tarikh & "'"))
                    Catch ex As Exception
                        daryaft_pardakht_emroz = 0
                    End Try

                    If daryaft_pardakht_emroz > 0 Then
                        .naghdi.Text = ""
                    Else
                        .naghdi_not.Text = ""
                    End If


                End If

                ' Unlike the other layouts, an empty or missing description prints as empty, with
                ' no default caption.
                Dim tozihat1 As String = ""
                Try


                    tozihat1 = takdata_execute_table.tak_Data("SELECT  MAX(sharh_kala_dar_in_kharid) AS Expr1, tarikh_frosh, frosh_shomareh_factor  FROM dbo.frosh  GROUP BY tarikh_frosh, frosh_shomareh_factor HAVING (tarikh_frosh = N'" & faktor_tarikh & "') AND (frosh_shomareh_factor = '" & factor_shomareh & "')")
                Catch ex As Exception
                    tozihat1 = ""
                End Try

                If System.DBNull.Value.Equals(tozihat1) = True Or tozihat1 = "" Then
                    tozihat1 = ""
                End If
                .tozihat.Text = tozihat1

                .jam_horof.Text = " " & Module_payamha.GetNumber(arzesh_kol.ToString) & " ریال"
                ' From 99,999,999 up, the three total labels switch to 10-point bold Arial with
                ' GDI charset 178 (Arabic).
                If arzesh_kol >= 99999999 Then
                    .jam.Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point, 178)
                    .jam_khales.Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point, 178)
                    .jam_kol.Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point, 178)

                End If

                ' Here only the design placeholder triggers the fall back to the seller's province
                ' and city. An empty province label keeps its binding.
                If .ostan.Text = "ostan_kharidar" Then

                    .ostan.DataBindings.Clear()
                    .shahr.DataBindings.Clear()
                    .ostan.Text = .froshandeh_ostan.Text
                    .shahr.Text = .froshandeh_shahr.Text
                End If

                .PrinterName = Module_dadeha.name_printer_for_faktor
                chap_reprt(report)
                If .arm.Image IsNot Nothing Then .arm.Image.Dispose()

            End With
        ElseIf Module_dadeha.user_noe_chap_frosh = 31 Then
            ' Layout 31 prints one ticket per distinct line description, with the scale word
            ' removed. For example, two lines with descriptions 1 and 2 give two tickets, each
            ' listing only its own lines.
            Dim st As List(Of DataRow) = takdata_execute_table.databasetable("SELECT  REPLACE(sharh_kala_dar_in_kharid, 'ترازو', '') AS trazo  FROM dbo.frosh WHERE (noe_frosh = 3) AND (tarikh_frosh = '" & faktor_tarikh & "') AND (frosh_shomareh_factor = '" & factor_shomareh & "') GROUP BY sharh_kala_dar_in_kharid").Select().ToList()
            For Each row_ As DataRow In st
                Dim sharh_kala_dar_in_kharid = row_.ItemArray.GetValue(0).ToString
                ' The description is put into the SQL literal with its single quotes doubled, so
                ' each group's filter matches its own lines.
                Dim sel_vahed As String = "SELECT    ROW_NUMBER() OVER (ORDER BY arzesh_kol desc) AS row,id, noe_frosh, tarikh_frosh, kod_kharidar, frosh_shomareh_factor, vaziat_tasvieh, shomareh_sanad, sabt_hesabdari, bayegani, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah,   kod_kala,  case when left(kod_kala,3)='999' then '' else  convert(char,vazn) end as vazn,dbo.format_number(case when left(kod_kala,3)='999' then 0 else  tedad end) as tedad, ayar_tala, standard_vazn, ojrat_ril, arzesh_roz_tala, arzesh_kol, javaher_ril, anbarer_name, vahed_name, hesaber_name,  full_kod, BarCode, dbo.right_text(kala_name) as kala_name,  sharh, vahed_meghdari,case when left(kod_kala,3)='999' then '' else  weight_name end as  weight_name, ril, darsad_sood, kala_active, maliat, groh_kala_name, dasteh_kala_name, anbar_name,  frosh_ba_tala, darsad_arzesh_amani, ojrat_darsad_tala, kharidar_name, image_kod, fi_frosh,darsad_takhfif as takhfif,raygan FROM   View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "')   where   noe_frosh=3  and  REPLACE(sharh_kala_dar_in_kharid, 'ترازو', '')='" & Replace(sharh_kala_dar_in_kharid, "'", "''") & "'"
                Dim report As New print_faktor_rol_resid_tahvil

                report.DataSource = takdata_execute_table.databasetable(sel_vahed)

                With report
                    ' Under the default binary string comparison, a title that sorts after "99",
                    ' or that equals the "unknown" text, is blanked. For example, "5" and "12" are
                    ' kept, while "995" and any title starting with a letter are cleared.
                    If sharh_kala_dar_in_kharid > "99" Or sharh_kala_dar_in_kharid = " نامشخص" Then
                        sharh_kala_dar_in_kharid = ""
                    End If
                    .name_sherkat.Text = sharh_kala_dar_in_kharid

                    .XrLabel12.Text = lab_shomareh_rozaneh
                    .jam_horof.Text = " جمع کل به حروف : " & Module_payamha.GetNumber(Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "') where noe_frosh=3 ")).ToString) & "  "
                    Dim ClassDate As New Class_date
                    '----------saat
                    Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
                    Try
                        .XrLabel1.Text = ClassDate.t_f_tarikh_time(tarikh)
                    Catch ex As Exception

                    End Try

                    ' The height is computed from all lines of the invoice, not only from this
                    ' group's lines, so every ticket gets the same height.
                    Dim tedad As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(1) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "') where noe_frosh=3 "))
                    If tedad > 0 Then .PageHeight = (tedad + 10) * 35
                    .ShowPreviewMarginLines = False
                    .ShowPrintMarginsWarning = False
                    .ShowPrintStatusDialog = False

                    .PrintingSystem.Document.AutoFitToPagesWidth = 1
                    Dim printTool As New ReportPrintTool(report)
                    Try
                        If Not Module_dadeha.chap_auto = True Then


                            printTool.ShowRibbonPreviewDialog()

                        Else
                            printTool.Print()
                        End If
                    Finally
                        If printTool IsNot Nothing Then printTool.Dispose()
                    End Try
                End With
            Next
        End If
    End Sub
    ''' <summary>
    ''' Prints a purchase invoice, or a return when noe is 1, from the grid's current row. Only the
    ''' invoice fields are set here, and output goes through chap_reprt_kharid, which sends no SMS
    ''' and exports no image.
    ''' </summary>
    Sub chapfaktorkharid(grid As GridControl, noe As Integer)
        ' With an empty grid there is no current row to read, so the method returns.
        If grid.VisibleRowCount = 0 Then Return
        faktor_tarikh = CType(grid.CurrentItem, Data.DataRowView)("tarikh").ToString
        factor_name_kharidar = CType(grid.CurrentItem, Data.DataRowView)("frosher_name").ToString
        factor_kod_kharidar = CType(grid.CurrentItem, Data.DataRowView)("kod_froshandeh").ToString
        factor_shomareh = CType(grid.CurrentItem, Data.DataRowView)("shomareh_factor").ToString


        ' The purchase lines come from kharid_faktor(number, date, '1'), filtered to
        ' kod_noe_kharid = 3. Columns are renamed to the sales names (tarikh_frosh,
        ' frosh_shomareh_factor, kharidar_name, fi_frosh) so the shared report layout can bind
        ' them. The unit split follows sales layout 16.
        Dim sel As String = "SELECT ROW_NUMBER() OVER (ORDER BY arzesh_kol desc) AS row,id, kod_noe_kharid, tarikh as tarikh_frosh, kod_froshandeh, shomareh_factor as frosh_shomareh_factor,  kod_anbardar, kod_sandoghdar, kod_hesabdar,   kod_kala,  " &
                 "case when left(kod_kala,3)='999' then '' else  convert(char,vazn) end  as vazn,  ayar_tala, standard_vazn, ojrat_ril,  " &
                 "arzesh_roz_tala,arzesh_kol as mandeh, (fi_kharid*tedad)-arzesh_kol as takhfif,fi_kharid*tedad as arzesh_kol,  anbarer_name, vahed_name,  BarCode,  dbo.right_text(name) as kala_name,  sharh, vahed_meghdari,  " &
                 "case when left(kod_kala,3)='999' then '' else  weight_name end as  weight_name, ril, darsad_sood,  maliat, groh_kala_name, dasteh_kala_name, anbar_name,   " &
                 "darsad_arzesh_amani, ojrat_darsad_tala, frosher_name as kharidar_name, image_kod, case when  isnull((select tedad from tabdili  where kod_tabdili =kharid_faktor.kod_kala),0)>0 then  fi_kharid /  isnull((select tedad from tabdili  where kod_tabdili =kharid_faktor.kod_kala),0)  else fi_kharid end as fi_frosh ,  darsad_takhfif as takhfif,raygan, " &
                 "case when isnull((select tedad from tabdili  where kod_tabdili =kharid_faktor.kod_kala),0)>0 then isnull((select tedad from tabdili  where kod_tabdili =kharid_faktor.kod_kala),0)*isnull(tedad,0) else tedad end as meghdar, " &
                 "case when (select isnull(tedad_kol,0) from vahed_meghdari   where id=vahed_meghdari)>0 then (select isnull(name_kol ,'') from vahed_meghdari where id=vahed_meghdari)   " &
                 "when  isnull((select tedad from tabdili   where kod_tabdili =kharid_faktor.kod_kala),0)>0 then (select isnull(name,'') from vahed_meghdari where id=(select vahed_meghdari  from kala   where full_kod =(select kod_tabdili from tabdili  where kod_tabdili =kharid_faktor.kod_kala)))   " &
                 "when left(kod_kala,3)='999' then '' else  weight_name end vahed_kol,  " &
                 "case when ojrat_ril>0 then  dbo.tedad_kala_kol(ojrat_ril ,kod_kala ) else  case when (select isnull(tedad_kol,0) from vahed_meghdari   where id=vahed_meghdari)>0 then convert(int,tedad/(select isnull(tedad_kol,0)	from vahed_meghdari where id=vahed_meghdari))   when  isnull((select tedad from tabdili  where kod_tabdili =kharid_faktor.kod_kala),0)>0 then tedad else 0 end end as m2_kol,  " &
                 "case when ojrat_ril>0 then 	   dbo.tedad_kala_joz(ojrat_ril ,kod_kala )  else case when (select isnull(tedad_kol,0) from vahed_meghdari where id=vahed_meghdari)>0 then  tedad%(select isnull(tedad_kol,0)   from vahed_meghdari where id=vahed_meghdari) 	when  isnull((select tedad from tabdili  where kod_tabdili =kharid_faktor.kod_kala),0)>0 then 0   else tedad end end	as m2_joz    " &
                 "FROM    dbo.kharid_faktor('" & factor_shomareh & "','" & faktor_tarikh & "','1')   where kod_noe_kharid=3"

        Dim report As New print_faktor_kharid_marjoei_as_frosh
        report.DataSource = takdata_execute_table.databasetable(sel)
        With report
            .name_sherkat.Text = "صورت حساب خرید"
            ' For returns, the title and the two party captions change. All figures are computed
            ' the same way.
            If noe = 1 Then
                .name_sherkat.Text = "صورت حساب مرجوعی"
                .XrLabel9.Text = "مشخصات تحویل دهنده"
                .XrLabel1.Text = "مشخصات تحویل گیرنده"
            End If


            .froshandeh_ostan.Text = takdata_execute_table.tak_Data(" select top(1) isnull(Province .ProvinceName,'')    FROM options LEFT OUTER JOIN   dbo.City   ON options.kod_adres_shahr = city.CityID LEFT OUTER JOIN   dbo.Province    ON city.ProvinceID = Province.ProvinceID ")
            .froshandeh_shahr.Text = takdata_execute_table.tak_Data(" select top(1) isnull(city.City,'')   FROM options LEFT OUTER JOIN   dbo.City   ON options.kod_adres_shahr = city.CityID LEFT OUTER JOIN   dbo.Province    ON city.ProvinceID = Province.ProvinceID ")
            .nam_froshandeh.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
            .froshandeh_adres.Text = takdata_execute_table.tak_Data("select top(1) adres+' ( '+hamrah+' )0'  from options")
            .froshandeh_eghtesadi.Text = takdata_execute_table.tak_Data("select top(1) kod_eghtesadi  from options")
            .froshandeh_meli.Text = takdata_execute_table.tak_Data("select top(1) kod_meli  from options")
            .froshandeh_kod_posti.Text = takdata_execute_table.tak_Data("select top(1) kod_posti  from options")
            .froshandeh_tel.Text = takdata_execute_table.tak_Data("select top(1) tel  from options")

            .matn.Text = read_Write_IniFile("main", "matnprint", "این فاکتور پس از امضاء اینجانب یا نماینده ام (خریدار) سند معتبر تجاری تلقی می شود و اجناس این فاکتور صحیح و سالم تحویل گرفته و متعهد به پرداخت کل مانده حساب می باشم (عندالمطالبه)0", False)


            Dim ClassDate As New Class_date
            '----------saat
            Dim tarikh As String = takdata_execute_table.tak_Data(" select  frosh_time from frosh  where  tarikh_frosh  ='" & faktor_tarikh & "'  and frosh_shomareh_factor='" & factor_shomareh & "'")
            Try
            Catch ex As Exception

            End Try

            ' Purchase lines have no gross price, so gross and discount are rebuilt from the net
            ' value and the discount percentage. Gross = net / (100 − d) × 100 and discount = net
            ' / (100 − d) × d. For example, a net of 900,000 at 10% gives 1,000,000 and 100,000.
            Dim Allrows_mande_takhfif As List(Of DataRow) = takdata_execute_table.databasetable("SELECT  SUM(arzesh_kol) AS arzesh_kol, SUM(takhfif) AS takhfif, SUM(mandeh) AS mandeh " & _
              "FROM  (SELECT 1 AS noe, CASE WHEN darsad_takhfif > 0 THEN arzesh_kol / (100 - darsad_takhfif) * 100 ELSE arzesh_kol END AS arzesh_kol, " & _
              " CASE WHEN darsad_takhfif > 0 THEN (arzesh_kol / (100 - darsad_takhfif)) * darsad_takhfif ELSE 0 END AS takhfif, arzesh_kol AS mandeh FROM dbo.kharid_faktor(@shomareh, @tarikh, '1') " & _
              " WHERE kod_noe_kharid=3) AS a GROUP BY noe", New SqlClient.SqlParameter("@tarikh", faktor_tarikh), New SqlClient.SqlParameter("@shomareh", factor_shomareh)).Select().ToList()
            For Each row As DataRow In Allrows_mande_takhfif
                .takhfif.Text = format_ril(row.ItemArray.GetValue(1))
                .mandeh.Text = format_ril(row.ItemArray.GetValue(2))
            Next
            '-------------------kharidar
            Dim Allrows_kharidar As List(Of DataRow) = takdata_execute_table.databasetable("SELECT    top(1)    name, isnull(address,''), isnull(mobile_1,''), isnull(tel,''),isnull(sh_eghtesadi,''),isnull(sh_sabt_meli,''), isnull(kod_posti,'') FROM dbo.ashkhas WHERE (id = N'" & factor_kod_kharidar & "')").Select().ToList()
            For Each row_kharidar As DataRow In Allrows_kharidar
                .kharidar.Text = name_jadid_kharidar(row_kharidar.ItemArray.GetValue(0))
                If RTrim(LTrim(row_kharidar.ItemArray.GetValue(1))) > "" Or row_kharidar.ItemArray.GetValue(2) > "0" Then .address.Text = RTrim(LTrim(row_kharidar.ItemArray.GetValue(1))) & " ( " & RTrim(LTrim(row_kharidar.ItemArray.GetValue(2))) & " )0" Else .address.Text = ""
                .tel.Text = row_kharidar.ItemArray.GetValue(3)
                .sh_eghtesadi.Text = row_kharidar.ItemArray.GetValue(4)
                .sh_sabt_meli.Text = row_kharidar.ItemArray.GetValue(5)
                .kod_posti.Text = row_kharidar.ItemArray.GetValue(6)

            Next
            'logo
            Dim logo As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
            If File.Exists(logo) Then
                .arm.Image = kopi_tasvir(logo)
            End If

            Dim arzesh_kol1 As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from dbo.kharid_faktor('" & factor_shomareh & "','" & faktor_tarikh & "','1')   where kod_noe_kharid=3 "))
            Dim mande_hesab, daryaft_pardakht_emroz, bed_bes As Double
            daryaft_pardakht_emroz = 0
            ' For marker-named suppliers, the paid amount is the sum of payments to this party on
            ' the invoice date in the fiscal year, with no invoice-number filter. The receipt
            ' summary below still filters daryaft by this purchase invoice number.
            If InStr(factor_name_kharidar, "متفرقه") > 0 Or InStr(factor_name_kharidar, "اشخاص") > 0 Then
                daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("SELECT sum(mablagh) FROM pardakht where  bayegani='" & sal_mali & "' and  kod_daryaf_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "' "))

                mande_hesab = arzesh_kol1 - daryaft_pardakht_emroz
                .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", daryaft_pardakht_emroz) & " )"
                .bed_bes_ghabl.Text = ""

                'add daryaft

                Try
                    Dim daryaft As String = "دریافتها: "
                    Dim Allrowsdaryaft As List(Of DataRow) = takdata_execute_table.databasetable("SELECT case when noe_daryaft in (1,4) then ' نقدی '+' '+dbo.format_number(ril)  when noe_daryaft in (2,5) then ' کارتخوان '+dbo.format_number(ril)    when noe_daryaft in (3,6) then ' چک '+shomareh_chek+' تاریخ ' +tarikh_chek+' '+bank_name+' '+dbo.format_number(ril)  when noe_daryaft>6 then ' ارز '+ bank_name+' '+ dbo.format_number(ril)   Else '' end as sharh" &
                                                                                           "  FROM daryaft  where  bayegani='" & sal_mali & "' and  kod_pardakht_konandeh ='" & factor_kod_kharidar & "' and tarikh='" & faktor_tarikh & "'  and shomareh_frosh ='" & factor_shomareh & "'").Select().ToList()
                    If Allrowsdaryaft.Count = 0 Then daryaft = ""
                    For Each row_ As DataRow In Allrowsdaryaft
                        daryaft = daryaft & "(" & row_.ItemArray.GetValue(0).ToString & ")"
                    Next
                    .daryaft.Text = daryaft
                Catch ex As Exception
                End Try
                'end daryaft
            Else
                If .ostan.Text = "ostan_kharidar" Or .ostan.Text = "" Then

                    .ostan.DataBindings.Clear()
                    .shahr.DataBindings.Clear()
                    .ostan.Text = .froshandeh_ostan.Text
                    .shahr.Text = .froshandeh_shahr.Text
                End If
                mande_hesab = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ")  where tarikh<='" & faktor_tarikh & "'"))
                If mande_hesab < 0 Then
                    .mandeh.Text = "( " & String.Format("{0:N0}", -mande_hesab) & " )"
                Else
                    .mandeh.Text = String.Format("{0:N0}", mande_hesab)
                End If
                'add12
                Try
                    Dim daryaft As String = "دریافتها: "
                    Dim Allrowsdaryaft As List(Of DataRow) = takdata_execute_table.databasetable("SELECT case when noe_daryaft in (1,4) then ' نقدی '+' '+dbo.format_number(ril)  when noe_daryaft in (2,5) then ' کارتخوان '+dbo.format_number(ril)    when noe_daryaft in (3,6) then ' چک '+shomareh_chek+' تاریخ ' +tarikh_chek+' '+bank_name+' '+dbo.format_number(ril)  when noe_daryaft>6 then ' ارز '+ bank_name+' '+ dbo.format_number(ril)   Else '' end as sharh" &
                                                                                           "  FROM daryaft  where tarikh_ghabz_daryaft='" & faktor_tarikh & "' and  kod_pardakht_konandeh='" & factor_kod_kharidar & "'").Select().ToList()
                    If Allrowsdaryaft.Count = 0 Then daryaft = ""
                    For Each row_ As DataRow In Allrowsdaryaft
                        daryaft = daryaft & "(" & row_.ItemArray.GetValue(0).ToString & ")"
                    Next
                    .daryaft.Text = daryaft
                Catch ex As Exception

                End Try
                'end12
                daryaft_pardakht_emroz = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & factor_kod_kharidar & "', " & noe_hesabdari & ") where noe<>6  and  tarikh='" & faktor_tarikh & "'"))
                If daryaft_pardakht_emroz < 0 Then
                    .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", -daryaft_pardakht_emroz) & " )"
                Else
                    .daryaft_pardakht_emroz.Text = String.Format("{0:N0}", daryaft_pardakht_emroz)
                End If
                bed_bes = mande_hesab - (daryaft_pardakht_emroz - arzesh_kol1)
                If bed_bes < 0 Then
                    .bed_bes_ghabl.Text = "( " & String.Format("{0:N0}", -bed_bes) & " )"
                Else
                    .bed_bes_ghabl.Text = String.Format("{0:N0}", bed_bes)
                End If

            End If


            If mande_hesab < 0 Then
                mande_hesab = mande_hesab * -1
                .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " -  بستانکار"
            Else
                .jam_horof.Text = " مانده حساب به حروف : " & Module_payamha.GetNumber(mande_hesab.ToString) & " ریال "
            End If
            .row_text.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, "View_frosh().row")})
            .PrinterName = Module_dadeha.name_printer_for_faktor
            chap_reprt_kharid(report)
            If .arm.Image IsNot Nothing Then .arm.Image.Dispose()
        End With
    End Sub
    ''' <summary>
    ''' Sends the post-sale SMS. It is skipped when the name exactly equals the marker word, or when
    ''' the buyer has no stored mobile. A name that only contains the marker still gets a message.
    ''' </summary>
    Private Sub payam_ersal(faktor_tarikh As String, factor_shomareh As String, factor_name_kharidar As String, factor_kod_kharidar As String)

        If factor_name_kharidar = "متفرقه" Then Return
        Dim mobile As String = takdata_execute_table.tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & factor_kod_kharidar & "' and  (isnull(mobile_1 ,'')>'' )")
        If mobile = "" Then Return
        ' The template comes from the INI key titl in section sms. It has tokens for name, date,
        ' balance (***), total and line breaks (<<< and >>>), and each is replaced below.
        Dim payam As String = read_Write_IniFile("sms", "titl", "سلام فامیل محترم جمع خرید امروز (تاریخ) مبلغ توتال ریال است . از اینکه از ما خرید کرده اید .سپاسگذارم ", False)
        payam = Replace(payam, "فامیل", factor_name_kharidar)
        payam = Replace(payam, "تاریخ", faktor_tarikh)
        ' The name and date tokens are each replaced in two spellings that differ only in the yeh
        ' letter, so templates typed with either keyboard layout are filled.
        payam = Replace(payam, "فاميل", factor_name_kharidar)
        payam = Replace(payam, "تاريخ", faktor_tarikh)
        ' The balance sentence is looked up only when the template contains ***. A balance above 0
        ' gives the debt wording, and zero or below gives the credit wording.
        If InStr(payam, "***") > 0 Then
            Dim mande_hesab1 As Double = num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab_kol('" & factor_kod_kharidar & "'," & noe_hesabdari & ")"))
            Dim matn As String
            If mande_hesab1 > 0 Then
                matn = " مانده کل بدهی شما در این تاریخ " & format_number_ril_fix(mande_hesab1) & " ریال است "
            Else
                matn = " مانده کل طلب شما در این تاریخ " & format_number_ril_fix(mande_hesab1) & " ریال است "
            End If
            payam = Replace(payam, "***", matn)
        End If

        ' The total token is replaced by the invoice total spelled out in words.
        payam = Replace(payam, "توتال", Module_payamha.GetNumber(Convert.ToDouble(takdata_execute_table.tak_Data(" select sum(arzesh_kol) from  View_frosh('" & faktor_tarikh & "','" & factor_shomareh & "') where noe_frosh=3 ")).ToString))
        ' Both <<< and >>> become carriage returns, so a template can mark line breaks either way.
        payam = Replace(payam, "<<<", vbCr)
        payam = Replace(payam, ">>>", vbCr)

        send_payamak.payamak_frosh(mobile, payam)
    End Sub

    ''' <summary>
    ''' Stores the paper choice made in the preview as options.noe_print. A4 landscape is 1, A4
    ''' portrait 2, any other paper landscape 3 and any other paper portrait 4. chap_reprt reads the
    ''' value back, so any non-A4 paper returns as A5 on the next print. Errors while saving are
    ''' ignored.
    ''' </summary>
    Private Sub printTool_PrintingSystem_PageSettingsChanged(sender As Object, e As EventArgs)

        Dim payam_ As Integer = 1
        Try
            If DirectCast(sender, PrintingSystemBase).PageSettings.PaperKind = PaperKind.A4 Then

                If (DirectCast(sender, PrintingSystemBase).PageSettings.Landscape = True) Then payam_ = 1
                If (DirectCast(sender, PrintingSystemBase).PageSettings.Landscape = False) Then payam_ = 2
            Else
                If (DirectCast(sender, PrintingSystemBase).PageSettings.Landscape = True) Then payam_ = 3
                If (DirectCast(sender, PrintingSystemBase).PageSettings.Landscape = False) Then payam_ = 4
            End If
            takdata_execute_table.sqlExecute("update options set noe_print='" & payam_ & "'")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shared output step for sales layouts 2, 5 and 11 to 17. It applies the saved paper choice,
    ''' sends the SMS, then exports an image or prints or previews according to ersal_imail and
    ''' chap_auto.
    ''' </summary>
    Private Sub chap_reprt(report As XtraReport)
        report.ShowPreviewMarginLines = False
        report.ShowPrintMarginsWarning = False
        report.ShowPrintStatusDialog = False
        ' The handler is attached to this report's printing system, so a paper change made in this
        ' preview is saved for the next invoice.
        AddHandler report.PrintingSystem.PageSettingsChanged, AddressOf printTool_PrintingSystem_PageSettingsChanged
        ' A null noe_print reads as 3 (A5 landscape). Values other than 1 to 4 leave the paper and
        ' orientation from the report design.
        Dim payam_ As Integer = takdata_execute_table.tak_Data("select top(1) isnull(noe_print,3) from options")
        If payam_ = 1 Then
            report.PaperKind = PaperKind.A4
            report.Landscape = True
        End If
        If payam_ = 2 Then
            report.PaperKind = PaperKind.A4
            report.Landscape = False
        End If
        If payam_ = 3 Then
            report.PaperKind = PaperKind.A5
            report.Landscape = True
        End If
        If payam_ = 4 Then
            report.PaperKind = PaperKind.A5
            report.Landscape = False
        End If
        ' Fits the content to one page width, whatever paper was chosen.
        report.PrintingSystem.Document.AutoFitToPagesWidth = 1
        ' The SMS is sent before printing or preview, so it goes out even when the user closes the
        ' preview without printing. In image mode no SMS is sent.
        If Not ersal_imail Then payam_ersal(faktor_tarikh, factor_shomareh, factor_name_kharidar, factor_kod_kharidar)
        If ersal_imail Then
            ' In image mode the document is built without progress UI and written to strJPGFile.
            ' Export failures are swallowed, so the caller gets no signal that the file was not
            ' written.
            report.CreateDocument(False)
            Try
                report.PrintingSystem.ExportToImage(strJPGFile)
            Catch ex As Exception

            End Try

        Else

            ' When chap_auto is on, the report prints directly to the PrinterName the caller set.
            ' Otherwise it opens a modal ribbon preview, and the tool is disposed after the
            ' preview closes.
            If Module_dadeha.chap_auto = True Then
                report.Print()
            Else
                Dim printTool As New ReportPrintTool(report)
                Try
                    printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                    printTool.ShowRibbonPreviewDialog()
                Finally
                    If printTool IsNot Nothing Then printTool.Dispose()
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same paper and output handling as chap_reprt for purchase invoices, without the SMS and the
    ''' image export.
    ''' </summary>
    Private Sub chap_reprt_kharid(report As XtraReport)
        report.ShowPreviewMarginLines = False
        report.ShowPrintMarginsWarning = False
        report.ShowPrintStatusDialog = False
        AddHandler report.PrintingSystem.PageSettingsChanged, AddressOf printTool_PrintingSystem_PageSettingsChanged
        Dim payam_ As Integer = takdata_execute_table.tak_Data("select top(1) isnull(noe_print,3) from options")
        If payam_ = 1 Then
            report.PaperKind = PaperKind.A4
            report.Landscape = True
        End If
        If payam_ = 2 Then
            report.PaperKind = PaperKind.A4
            report.Landscape = False
        End If
        If payam_ = 3 Then
            report.PaperKind = PaperKind.A5
            report.Landscape = True
        End If
        If payam_ = 4 Then
            report.PaperKind = PaperKind.A5
            report.Landscape = False
        End If
        report.PrintingSystem.Document.AutoFitToPagesWidth = 1
        If Module_dadeha.chap_auto = True Then
            report.Print()
        Else
            Dim printTool As New ReportPrintTool(report)
            Try
                printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                printTool.ShowRibbonPreviewDialog()
            Finally
                If printTool IsNot Nothing Then printTool.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Lets the user replace a buyer name containing either marker word before it is printed. The
    ''' input box starts with the current name, and its result is returned unchanged. Any other name
    ''' is returned as it is.
    ''' </summary>
    Public Function name_jadid_kharidar(name As String) As String
        If InStr(name, "متفرقه") > 0 Or InStr(name, "اشخاص") > 0 Then


            Dim name_jadid As Object
            name_jadid = module_payamha.inputbox_payam("نام خریدار را وارد کنید", "تغییر نام خریدار", name)


            Return name_jadid

        Else
            Return name
        End If
    End Function
End Class
