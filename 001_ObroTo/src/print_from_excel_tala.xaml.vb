' Fills one of three template sheets in an Excel workbook, through Office interop, with the rows
' frosh_faktor returns for shomareh_factor_frosh and tarikh_factor_frosh. It then exports the used
' pages as XPS, shows them in DocumentViewer1, and prints them at once when chap_auto is True.
' Loading the window runs data_excel, which opens the template, lets noe_print pick the primary
' sheet, queries the rows and buyer details, copies the page block once per page and fills it. The
' three sheet-name fields are the state shared by noe_print and data_excel. xpsDoc stays open
' while the viewer shows it and is closed on Unloaded.
Imports System.IO
Imports System.Windows.Xps.Packaging
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic
Imports System

Public Class print_from_excel_tala

    ''' <summary>
    ''' Holds the exported XPS file open while DocumentViewer1 displays its fixed document sequence;
    ''' it is closed on Unloaded or right after an automatic print.
    ''' </summary>
    Private xpsDoc As XpsDocument

    Public officeFileOpen_Status = False
    Dim name_sheet As String = "model1"
    Dim name_sheet1 As String = "model2"
    Dim name_sheet2 As String = "model3"
    ''' <summary>
    ''' Created once per window when the field is initialised; data_excel quits it in its Finally
    ''' block after every run.
    ''' </summary>
    Public excelApplication = New Microsoft.Office.Interop.Excel.Application
    Private _noe_print As Integer
    ''' <summary>
    ''' Setting 1, 2 or 3 makes model1, model2 or model3 the sheet that data_excel fills and
    ''' exports, and sets the other two names, which get hidden before export. Any other value
    ''' leaves all three names unchanged.
    ''' </summary>
    Public Property noe_print() As Integer
        Get
            Return _noe_print
        End Get
        Set(ByVal value As Integer)
            _noe_print = value
            If _noe_print = 1 Then
                name_sheet = "model1"
                name_sheet1 = "model2"
                name_sheet2 = "model3"
            End If
            If _noe_print = 2 Then
                name_sheet = "model2"
                name_sheet1 = "model3"
                name_sheet2 = "model1"
            End If
            If _noe_print = 3 Then
                name_sheet = "model3"
                name_sheet1 = "model2"
                name_sheet2 = "model1"
            End If
        End Set
    End Property
    ''' <summary>
    ''' The whole build-and-export runs once, when the window finishes loading.
    ''' </summary>
    Private Sub me_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        data_excel()

    End Sub
    Private Sub me_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        If Not xpsDoc Is Nothing Then
            xpsDoc.Close()
        End If
    End Sub
    ''' <summary>
    ''' Nearly every failure ends in the outer Catch, which shows a message. Each exit, early or
    ''' not, still runs Finally, which closes the workbook and quits Excel.
    ''' </summary>
    Private Sub data_excel()
        Dim xlBook As Excel.Workbook = Nothing
        ' The .xlsx template is preferred; the .xls name is used only when no .xlsx file exists.
        Dim path_excel = serverdir.server_dir & "\DataModel\Print_Factor_Excel_tala.xlsx"
        If File.Exists(path_excel) = False Then
            path_excel = serverdir.server_dir & "\DataModel\Print_Factor_Excel_tala.xls"
        End If

        Dim first_print = 1
        Dim noe_factor_frosh As String
        Dim noe_kol_faktor_frosh As String
        Dim dt As System.Data.DataTable
        Dim xrow As Integer = 0
        Dim xrow_print As Integer = 0
        Try
            xlBook = excelApplication.Workbooks.Open(path_excel)
            ' All three sheets are made visible first because noe_print may change name_sheet
            ' below, and the sheet chosen then must be visible for Select and for export.
            xlBook.Sheets(name_sheet).Visible = Excel.XlSheetVisibility.xlSheetVisible
            xlBook.Sheets(name_sheet1).Visible = Excel.XlSheetVisibility.xlSheetVisible
            xlBook.Sheets(name_sheet2).Visible = Excel.XlSheetVisibility.xlSheetVisible
            ' A number that StoredProcedures.num reads as 0 means there is nothing to print; the
            ' exit still goes through Finally.
            If StoredProcedures.num(shomareh_factor_frosh) = 0 Then
                Exit Sub
            End If
            Try
                ' For model1 or model2, the first row's noe_frosh is compared as text: values such
                ' as "2" or "10" choose model1, and "1" or an empty value chooses model2. A
                ' failing query is ignored and the current sheet is kept.
                If name_sheet = "model1" Or name_sheet = "model2" Then
                    noe_kol_faktor_frosh = takdata_execute_table.tak_Data("SELECT top(1) noe_frosh from  frosh_faktor('" & Convert.ToInt32(shomareh_factor_frosh) & "','" & Replace(tarikh_factor_frosh, "'", "''") & "')  ")
                    If noe_kol_faktor_frosh > "1" Then
                        noe_print = 1
                    Else
                        noe_print = 2
                    End If

                End If
            Catch ex As Exception

            End Try

            ' The worksheet is taken only after noe_print has settled, so it always matches the
            ' final name_sheet.
            Dim Worksheet1 As Excel.Worksheet = xlBook.Worksheets(name_sheet)
            Dim rows_pages As Integer = 0
            noe_factor_frosh = "SELECT  * from  frosh_faktor('" & Convert.ToInt32(shomareh_factor_frosh) & "','" & Replace(tarikh_factor_frosh, "'", "''") & "')  "
            dt = takdata_execute_table.databasetable(noe_factor_frosh)


            ' model1 queries again without the rows whose kala_name contains the given text.
            If name_sheet = "model1" Then
                noe_factor_frosh = "SELECT  * from  frosh_faktor('" & Convert.ToInt32(shomareh_factor_frosh) & "','" & Replace(tarikh_factor_frosh, "'", "''") & "')  where not kala_name like N'%مالیات%'  "
                dt = takdata_execute_table.databasetable(noe_factor_frosh)
            End If
            ' model3 reads full_kod from the first row of the query above, so it needs at least
            ' one row. The second SELECT pads with literals to match the twenty columns of the
            ' first, and the UNION ALL appends the stone rows after the non-9 rows.
            If name_sheet = "model3" AndAlso dt.Rows.Count > 0 Then

                noe_factor_frosh = "select tarikh_frosh,frosh_shomareh_factor,kharidar_name,kod_kharidar,anbar_name,kod_anbardar,full_kod,kala_name,tedad,ayar_tala,vazn,standard_vazn,weight_name,ojrat_ril,ojrat_darsad_tala,ril,darsad_sood,arzesh_roz_tala,arzesh_kol,image_kod " & _
                    "FROM   dbo.frosh_faktor('" & Convert.ToInt32(shomareh_factor_frosh) & "','" & Replace(tarikh_factor_frosh, "'", "''") & "') AS frosh_faktor_1  " & _
                     "WHERE(noe_frosh <> 9)   union all " & _
                   "select '',0,'',0,'',0,'',name_sang,tedad,0,vazn,0,'',0,0,0,0,0,0,'' from javaher_sang where id_javaher in (select id from javaher where kod_javaher ='" & Replace(dt.Rows(0)("full_kod").ToString, "'", "''") & "')"
                dt = takdata_execute_table.databasetable(noe_factor_frosh)
            End If



            ' Every read of dt.Rows(0) below depends on this check.
            If dt.Rows.Count = 0 Then
                Exit Sub
            End If
            ' Convert.ToInt32 on kod_kharidar makes the buyer id numeric before it is put in the
            ' SQL. A non-numeric value throws into the outer Catch.
            Dim motalebat_ril_ashkhas As Double = Convert.ToDouble(takdata_execute_table.tak_Data(" select dbo.motalebat_ril_ashkhas('" & Convert.ToInt32(dt.Rows(0)("kod_kharidar").ToString) & "','" & Replace(dt.Rows(0)("tarikh_frosh").ToString, "'", "''") & "')"))
            Dim ashkhas_motalebat As Double = StoredProcedures.num(takdata_execute_table.tak_Data("select isnull((debit-credit),0) from motalebat_tala(" & Convert.ToInt32(dt.Rows(0)("kod_kharidar").ToString) & ")"))
            ' The balance is shown in thousands, for example 2500 becomes 2.5.
            If ashkhas_motalebat <> 0 Then
                ashkhas_motalebat = ashkhas_motalebat / 1000
            End If
            Dim ashkhas_mob_1 As String = takdata_execute_table.tak_Data("select mobile_1 from ashkhas where id='" & Convert.ToInt32(dt.Rows(0)("kod_kharidar").ToString) & "'")

            Dim ashkhas_adress As String = takdata_execute_table.tak_Data("select address from ashkhas where id='" & Convert.ToInt32(dt.Rows(0)("kod_kharidar").ToString) & "'")
            Dim ashkhas_ostan As String = takdata_execute_table.tak_Data("SELECT  dbo.Province.ProvinceName AS ostan FROM  dbo.Province RIGHT OUTER JOIN  dbo.City ON dbo.Province.ProvinceID = dbo.City.ProvinceID RIGHT OUTER JOIN  dbo.ashkhas ON dbo.City.CityID = dbo.ashkhas.adress_shahr WHERE  dbo.ashkhas.id ='" & Convert.ToInt32(dt.Rows(0)("kod_kharidar").ToString) & "'")
            Dim ashkhas_shahr As String = takdata_execute_table.tak_Data("SELECT dbo.City.City AS shahr FROM  dbo.Province RIGHT OUTER JOIN  dbo.City ON dbo.Province.ProvinceID = dbo.City.ProvinceID RIGHT OUTER JOIN  dbo.ashkhas ON dbo.City.CityID = dbo.ashkhas.adress_shahr WHERE  dbo.ashkhas.id ='" & Convert.ToInt32(dt.Rows(0)("kod_kharidar").ToString) & "'")
            Dim ashkhas_sh_eghtesadi As String = takdata_execute_table.tak_Data("select sh_eghtesadi from ashkhas where id='" & Convert.ToInt32(dt.Rows(0)("kod_kharidar").ToString) & "'")
            Dim ashkhas_sh_sabt_meli As String = takdata_execute_table.tak_Data("select sh_sabt_meli from ashkhas where id='" & Convert.ToInt32(dt.Rows(0)("kod_kharidar").ToString) & "'")
            Dim ashkhas_kod_posti As String = takdata_execute_table.tak_Data("select kod_posti from ashkhas where id='" & Convert.ToInt32(dt.Rows(0)("kod_kharidar").ToString) & "'")

            ' Both totals sum arzesh_kol only over noe_frosh = 9 rows whose description contains
            ' the given text; isnull makes the total 0 when no row matches.
            Dim sood_dar_in_kharid As Double = Convert.ToDouble(takdata_execute_table.tak_Data("select isnull(sum(arzesh_kol),0)  from frosh where tarikh_frosh ='" & Replace(tarikh_factor_frosh, "'", "''") & "' and frosh_shomareh_factor ='" & Convert.ToInt32(shomareh_factor_frosh) & "' and  noe_frosh =9 " & _
                          " and   sharh_kala_dar_in_kharid like  N'%سود%'"))
            Dim maliat_dar_in_kharid As Double = Convert.ToDouble(takdata_execute_table.tak_Data("select isnull(sum(arzesh_kol),0)  from frosh where tarikh_frosh ='" & Replace(tarikh_factor_frosh, "'", "''") & "' and frosh_shomareh_factor ='" & Convert.ToInt32(shomareh_factor_frosh) & "' and  noe_frosh =9 " & _
                                                   " and   sharh_kala_dar_in_kharid like  N'%مالیات%'"))
            Dim Total_Rows As Integer = dt.Rows.Count
            If Total_Rows = 0 Then
                Exit Sub

            End If
            xlBook.Sheets(name_sheet).Select()
            ' Row 1 is searched from column 5 to 1000 for the marker text. xrow_print becomes the
            ' column just right of the marker, and the three cells below drive the layout.
            For i = 5 To 1000
                If Convert.ToString(Worksheet1.Cells(1, i).value) = "شماره اولین ردیف" Then
                    xrow_print = i + 1
                    Exit For
                End If
            Next
            ' With no marker, column 20 is assumed.
            If xrow_print = 0 Then
                xrow_print = 20
            End If
            ' Row 3 holds the height of one page block in rows, row 2 the number of items per
            ' page, and row 1 the row of the first item. The items-per-page value must be positive
            ' for the Step loops below.
            xrow = Worksheet1.Cells(3, xrow_print).value
            Dim col_print_a As Integer = Worksheet1.Cells(2, xrow_print).value
            Dim col_perint_b As Integer = Worksheet1.Cells(1, xrow_print).value
            Dim count_page = 0
            Dim end_row_print As Integer = 0
            ' This gives one page per started group of col_print_a rows. With 25 rows, 10 per page
            ' and a 40-row block, j takes 1, 11 and 21, so there are 3 pages, and rows 1:40 are
            ' copied to A41 and A81.
            For j = 1 To Total_Rows Step col_print_a
                count_page += 1
                If count_page > 1 Then
                    Worksheet1.Rows("1:" & xrow).Copy(Worksheet1.Range("A" & (xrow * (count_page - 1) + 1)))
                End If

            Next
            ' first_print becomes the last page passed to the export, which assumes each block
            ' prints as one page.
            first_print = count_page
            Dim last_col As String
            ' The print area ends at column xrow_print - 2, just left of the marker. For example,
            ' 20 gives Mid position 18, "r", and 30 gives "A" plus position 2, "AB", which is
            ' column 28. Lowercase letters are accepted in Excel ranges.
            If xrow_print > 28 Then
                last_col = "A" & Mid("ABCDEFGHIJKLMNOPqrstuvwxyz", xrow_print - 2 - 26, 1)
            Else
                last_col = Mid("ABCDEFGHIJKLMNOPqrstuvwxyz", xrow_print - 2, 1)
            End If


            ' For 3 pages of 40 rows with xrow_print 20 this yields $A$1:$r$120.
            Worksheet1.PageSetup.PrintArea = "$A$1:$" & last_col & "$" & count_page * xrow


            count_page = 0
            Dim cells_index As Integer = 0
            Dim counter_excel As Integer
            ' next_page is the first item row of the current block and moves down by xrow per
            ' page; buyer and total values go into that row from column xrow_print + 15 on.
            Dim next_page As Integer = col_perint_b
            If name_sheet = "model3" Then
                Dim image_javaher As String = serverdir.server_dir() & dt.Rows(0)("image_kod").ToString
            End If
            ' At the top of each page cells_index equals i, so dt.Rows(cells_index) is the first
            ' row of that page and always exists.
            For i As Integer = 0 To Total_Rows - 1 Step col_print_a

                Worksheet1.Cells(next_page, xrow_print + 15).value = sood_dar_in_kharid
                Worksheet1.Cells(next_page, xrow_print + 16).value = maliat_dar_in_kharid
                Worksheet1.Cells(next_page, xrow_print + 17).value = dt.Rows(cells_index)("tarikh_frosh").ToString
                Worksheet1.Cells(next_page, xrow_print + 18).value = dt.Rows(cells_index)("frosh_shomareh_factor").ToString
                Worksheet1.Cells(next_page, xrow_print + 19).value = dt.Rows(cells_index)("kharidar_name").ToString
                Worksheet1.Cells(next_page, xrow_print + 20).value = dt.Rows(cells_index)("kod_kharidar").ToString
                Worksheet1.Cells(next_page, xrow_print + 21).value = ashkhas_adress
                Worksheet1.Cells(next_page, xrow_print + 22).value = ashkhas_mob_1
                Worksheet1.Cells(next_page, xrow_print + 23).value = dt.Rows(cells_index)("anbar_name").ToString
                Worksheet1.Cells(next_page, xrow_print + 24).value = dt.Rows(cells_index)("kod_anbardar").ToString

                Worksheet1.Cells(next_page, xrow_print + 25).value = motalebat_ril_ashkhas
                Worksheet1.Cells(next_page, xrow_print + 26).value = ashkhas_motalebat
                Worksheet1.Cells(next_page, xrow_print + 32).value = ashkhas_ostan
                Worksheet1.Cells(next_page, xrow_print + 33).value = ashkhas_shahr
                Worksheet1.Cells(next_page, xrow_print + 34).value = ashkhas_sh_eghtesadi
                Worksheet1.Cells(next_page, xrow_print + 35).value = ashkhas_sh_sabt_meli
                Worksheet1.Cells(next_page, xrow_print + 36).value = ashkhas_kod_posti

                For x = 1 To col_print_a
                    cells_index += 1
                    ' The item row is the block's first item row plus x - 1, shifted by whole
                    ' blocks. With col_perint_b 12, xrow 40, second page, x 3: 12 + 2 + 40 = 54.
                    counter_excel = col_perint_b + (x - 1) + (count_page * xrow)
                    ' Past the last data row the slot keeps its running number but its other cells
                    ' are blanked. With 25 rows and 10 per page, slots 26 to 30 on page 3 are
                    ' blank.
                    If cells_index > Total_Rows Then
                        Worksheet1.Cells(counter_excel, xrow_print + 1).value = cells_index
                        Worksheet1.Cells(counter_excel, xrow_print + 2).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 3).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 4).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 5).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 6).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 7).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 8).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 9).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 10).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 11).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 12).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 13).value = ""
                        Worksheet1.Cells(counter_excel, xrow_print + 14).value = ""
                    Else
                        Worksheet1.Cells(counter_excel, xrow_print + 1).value = cells_index
                        Worksheet1.Cells(counter_excel, xrow_print + 2).value = dt.Rows(cells_index - 1)("full_kod").ToString
                        Worksheet1.Cells(counter_excel, xrow_print + 3).value = dt.Rows(cells_index - 1)("kala_name").ToString
                        Worksheet1.Cells(counter_excel, xrow_print + 4).value = dt.Rows(cells_index - 1)("tedad").ToString
                        Worksheet1.Cells(counter_excel, xrow_print + 5).value = dt.Rows(cells_index - 1)("ayar_tala").ToString
                        Worksheet1.Cells(counter_excel, xrow_print + 6).value = dt.Rows(cells_index - 1)("vazn").ToString
                        Worksheet1.Cells(counter_excel, xrow_print + 7).value = dt.Rows(cells_index - 1)("standard_vazn").ToString
                        Worksheet1.Cells(counter_excel, xrow_print + 8).value = dt.Rows(cells_index - 1)("weight_name").ToString
                        Worksheet1.Cells(counter_excel, xrow_print + 9).value = dt.Rows(cells_index - 1)("ojrat_ril").ToString

                        ' The fraction is shown as a percentage, so 0.07 becomes 7. A value that
                        ' does not convert leaves the cell as it was.
                        Try
                            Worksheet1.Cells(counter_excel, xrow_print + 10).value = Convert.ToDouble(dt.Rows(cells_index - 1)("ojrat_darsad_tala").ToString) * 100
                        Catch ex As Exception
                        End Try
                        Worksheet1.Cells(counter_excel, xrow_print + 11).value = dt.Rows(cells_index - 1)("ril").ToString
                        Worksheet1.Cells(counter_excel, xrow_print + 12).value = dt.Rows(cells_index - 1)("darsad_sood").ToString
                        Worksheet1.Cells(counter_excel, xrow_print + 13).value = dt.Rows(cells_index - 1)("arzesh_roz_tala").ToString
                        Worksheet1.Cells(counter_excel, xrow_print + 14).value = dt.Rows(cells_index - 1)("arzesh_kol").ToString

                        ' On model2, a line with a nonzero arzesh_kol and an ojrat_ril that reads
                        ' as zero shows arzesh_kol in the ojrat_ril column, and its quantity and
                        ' code cells are cleared.
                        If (name_sheet = "model2") And dt.Rows(cells_index - 1)("arzesh_kol") <> 0 And StoredProcedures.num(dt.Rows(cells_index - 1)("ojrat_ril").ToString) = 0 Then
                            Worksheet1.Cells(counter_excel, xrow_print + 9).value = dt.Rows(cells_index - 1)("arzesh_kol").ToString
                            Worksheet1.Cells(counter_excel, xrow_print + 4).value = ""
                            Worksheet1.Cells(counter_excel, xrow_print + 2).value = ""
                        End If

                    End If

                Next

                count_page += 1
                next_page += xrow
            Next

            ' Hiding the two other sheets leaves only name_sheet for the workbook export.
            xlBook.Sheets(name_sheet1).Visible = Excel.XlSheetVisibility.xlSheetHidden
            xlBook.Sheets(name_sheet2).Visible = Excel.XlSheetVisibility.xlSheetHidden


            Dim namefile_out As String = serverdir.server_dir & "\DataModel\print.xps"
            Dim FileName As String = namefile_out
            Dim xlType As Excel.XlFixedFormatType = Excel.XlFixedFormatType.xlTypeXPS
            Dim xlQuality As Excel.XlFixedFormatQuality = Excel.XlFixedFormatQuality.xlQualityStandard
            Dim i_optimizeRead As Boolean = False
            Dim i_as As Boolean = True
            Dim i_op As Boolean = False
            ' ExportAsFixedFormat takes From and To page numbers here, so the export covers pages
            ' 1 to first_print.
            Dim oMissing = System.Type.Missing
            Dim oMissing1 = System.Type.Missing
            oMissing = 1
            oMissing1 = first_print

            If Not xlBook Is Nothing Then
                ' The print area is honoured because the IgnorePrintAreas argument is False. The
                ' last argument, OpenAfterPublish, is False, so Excel does not open the file
                ' itself.
                xlBook.ExportAsFixedFormat(xlType, _
                                            FileName, xlQuality, i_as, _
                                             i_op, oMissing, oMissing1, i_optimizeRead)


            End If

            ' The XPS file opens read-only and stays open because the viewer reads from it.
            xpsDoc = New XpsDocument(namefile_out, FileAccess.Read)
            DocumentViewer1.Document = xpsDoc.GetFixedDocumentSequence
            ' In automatic mode the document is printed and its file closed right away, without
            ' waiting for Unloaded.
            If chap_auto = True Then

                DocumentViewer1.Print()
                xpsDoc.Close()
            End If


            ' Clears everything below the first page block, where the extra page copies were
            ' pasted.
            Worksheet1.Rows((xrow + 1).ToString & ":1000").clear
        Catch ex As Exception
            ' The message shows the template path with the exception text.
            payam_msgbox(" مشکل در فایل" & path_excel & ex.Message)
            Exit Sub
        Finally
            ' Close(False) discards every change made to the workbook, so the template on disk is
            ' left as it was.
            If Not xlBook Is Nothing Then
                xlBook.Close(False) ' close doc
                xlBook = Nothing
            End If
            excelApplication.Quit()
            If Not xpsDoc Is Nothing AndAlso chap_auto = True Then
                xpsDoc.Close()
            End If
            ' Collecting and waiting for finalizers twice lets the interop wrappers for the
            ' workbook and sheets be released after Quit.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub
End Class
