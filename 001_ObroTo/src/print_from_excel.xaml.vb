' Fills an Excel invoice template with one sale's data, exports it as an XPS file and shows that
' file in DocumentViewer1, printing it straight away when module_dadeha.chap_auto is True. The
' noe_print property picks which of three template sheets is filled, so it must be set before the
' Loaded event, which runs data_excel. data_excel opens the workbook, reads the layout settings
' stored in the sheet, copies the page block once per page, writes the header and item cells, and
' then exports. The workbook is always closed without saving and Excel is quit, so the template
' file on disk never changes. The XPS document stays open for the viewer until Unloaded closes it,
' unless it was printed and closed at once.
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Imports System.Windows.Xps.Packaging
Imports System.IO
Imports System.Windows.Xps
Imports System.Printing
Imports System.Data.SqlClient
Public Class print_from_excel

    ''' <summary>
    ''' Opened by data_excel and read by the viewer; closed either right after an automatic print or
    ''' in me_Unloaded.
    ''' </summary>
    Dim xpsDoc As XpsDocument
    Public officeFileOpen_Status As Boolean = False
    ''' <summary>
    ''' These defaults match noe_print = 1. name_sheet is the sheet that gets filled and exported,
    ''' and the other two are hidden before export.
    ''' </summary>
    Private name_sheet As String = "model1"
    Private name_sheet1 As String = "model2"
    Private name_sheet2 As String = "model3"
    ''' <summary>
    ''' One Excel instance is created with the form and quit in data_excel's Finally block.
    ''' </summary>
    Public excelApplication As New Microsoft.Office.Interop.Excel.Application
 Public Property noe_print As Integer
        Get
            Return _noe_print
        End Get
        Set(ByVal value As Integer)
            ' Only the values 1, 2 and 3 change the sheet names. Any other value leaves the last
            ' choice in place.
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
    Private _noe_print As Integer

    ''' <summary>
    ''' Runs the whole fill, export and show sequence once per load, using whatever noe_print held
    ''' at that moment.
    ''' </summary>
    Private Sub me_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        data_excel()

    End Sub
    Private Sub me_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        ' Releases the XPS file that the viewer was showing. The file is left open after
        ' data_excel when no automatic print happened.
        If Not xpsDoc Is Nothing Then
            xpsDoc.Close()
            xpsDoc = Nothing
        End If
    End Sub
    Private Sub data_excel()

        Dim m_WorkBook As Workbook = Nothing
        ' The .xlsx template is preferred, and the .xls path is used only when the .xlsx file does
        ' not exist.
        Dim file_excel As String = server_dir() & "\DataModel\Print_Factor_Excel.xlsx"
        If Not File.Exists(file_excel) Then
            file_excel = server_dir() & "\DataModel\Print_Factor_Excel.xls"
        End If
        Dim preview As Integer = 1
        Dim color_radif_start As Integer = 0
        Dim no_first_radif As Integer = 0
        Try

            m_WorkBook = excelApplication.Workbooks.Open(file_excel)
            ' All three sheets are made visible first, so that Select and the later hiding work
            ' whichever sheet was hidden in the saved template.
            m_WorkBook.Sheets(name_sheet).Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible
            m_WorkBook.Sheets(name_sheet1).Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible
            m_WorkBook.Sheets(name_sheet2).Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible

            Dim worksheet_a5 As Microsoft.Office.Interop.Excel.Worksheet
            worksheet_a5 = CType(m_WorkBook.Worksheets(name_sheet), Microsoft.Office.Interop.Excel.Worksheet)
            Dim no_rendif_faktor_anbar As Integer = 0

            ' An early Exit Sub here or below still runs the Finally block, so the workbook is
            ' closed and Excel is quit without any export.
            If StoredProcedures.num(module_dadeha.shomareh_factor_frosh) = 0 Then

                Exit Sub
            End If

            Dim query As String = "SELECT  * from  frosh_faktor('" & Convert.ToInt32(module_dadeha.shomareh_factor_frosh) & "','" & Replace(module_dadeha.tarikh_factor_frosh, "'", "''") & "')  "
            Dim data_table As System.Data.DataTable = takdata_execute_table.databasetable(query)
            If data_table Is Nothing OrElse data_table.Rows.Count = 0 Then
                Exit Sub
            End If

            ' Every customer lookup uses kod_kharidar and tarikh_frosh from the first row only, so
            ' these values are the same on every page.
            Dim query1 As String = " select dbo.motalebat_ril_ashkhas('" & Convert.ToInt32(data_table.Rows(0).Item("kod_kharidar").ToString) & "','" & Replace(data_table.Rows(0).Item("tarikh_frosh").ToString, "'", "''") & "')"
            Dim motalebat As String = takdata_execute_table.tak_Data(query1)
            Dim query_moshtari_mobile As String = "select mobile_1 from ashkhas where id='" & data_table.Rows(0).Item("kod_kharidar").ToString & "'"
            Dim mobile_1 As String = takdata_execute_table.tak_Data(query_moshtari_mobile)
            Dim query_modhtari_address As String = "select address from ashkhas where id='" & data_table.Rows(0).Item("kod_kharidar").ToString & "'"
            Dim address As String = takdata_execute_table.tak_Data(query_modhtari_address)
            Dim query_ostan As String = "SELECT  dbo.Province.ProvinceName AS ostan FROM  dbo.Province RIGHT OUTER JOIN  dbo.City ON dbo.Province.ProvinceID = dbo.City.ProvinceID RIGHT OUTER JOIN  dbo.ashkhas ON dbo.City.CityID = dbo.ashkhas.adress_shahr WHERE  dbo.ashkhas.id ='" & data_table.Rows(0).Item("kod_kharidar").ToString & "'"
            Dim ostan As String = takdata_execute_table.tak_Data(query_ostan)
            Dim query_shahr As String = "SELECT dbo.City.City AS shahr FROM  dbo.Province RIGHT OUTER JOIN  dbo.City ON dbo.Province.ProvinceID = dbo.City.ProvinceID RIGHT OUTER JOIN  dbo.ashkhas ON dbo.City.CityID = dbo.ashkhas.adress_shahr WHERE  dbo.ashkhas.id ='" & data_table.Rows(0).Item("kod_kharidar").ToString & "'"
            Dim shahr As String = takdata_execute_table.tak_Data(query_shahr)

            Dim query_shenaseh_eghtesadi As String = "select sh_eghtesadi from ashkhas where id='" & data_table.Rows(0).Item("kod_kharidar").ToString & "'"
            Dim shenaseh_eghtesadi As String = takdata_execute_table.tak_Data(query_shenaseh_eghtesadi)
            Dim query_shenaseh_meli As String = "select sh_sabt_meli from ashkhas where id='" & data_table.Rows(0).Item("kod_kharidar").ToString & "'"
            Dim shenaseh_meli As String = takdata_execute_table.tak_Data(query_shenaseh_meli)
            Dim query_kod_posti As String = "select kod_posti from ashkhas where id='" & data_table.Rows(0).Item("kod_kharidar").ToString & "'"
            Dim kod_posti As String = takdata_execute_table.tak_Data(query_kod_posti)
            Dim jam_radif_data_table As Integer = data_table.Rows.Count
            If jam_radif_data_table = Nothing Then

                Exit Sub

            End If

            m_WorkBook.Sheets(name_sheet).Select()

            ' Searches row 1, from column 5 up to column 1000, for the fixed header text. The
            ' column just to its right holds the layout numbers that are read below.
            For j As Integer = 5 To 1000   'colum excel
                If Convert.ToString(worksheet_a5.Cells(1, j).value) = "شماره اولین ردیف" Then
                    color_radif_start = j + 1
                    Exit For
                End If
            Next


            ' Nothing compared with an Integer is 0, meaning the header was not found, so column
            ' 20 (T) is used as the settings column.
            If color_radif_start = Nothing Then
                color_radif_start = 20
            End If


            ' Layout settings from the settings column: row 3 is the height of one page in rows,
            ' row 2 is the number of item lines per page, and row 1 is the first item row inside a
            ' page. The row-2 value must be positive for the Step loops to advance.
            no_first_radif = CInt(worksheet_a5.Cells(3, color_radif_start).value)
            Dim column_n As Integer = CInt(worksheet_a5.Cells(2, color_radif_start).value)   'jam sotoon
            Dim radif_start_data As Integer = CInt(worksheet_a5.Cells(1, color_radif_start).value) ' no aval radif data
            Dim ii As Integer = 0
            Dim no_radif_paper As Integer = 0
            ' Counts pages as the ceiling of rows divided by items per page. For example, 25 rows
            ' with 10 per page gives i1 = 1, 11, 21, so 3 pages. Each page after the first gets a
            ' copy of rows 1 to the page height. With a height of 40, the copies start at rows 41
            ' and 81.
            For i1 As Integer = 1 To jam_radif_data_table Step column_n
                ii += 1
                If ii > 1 Then
                    worksheet_a5.Rows("1:" & no_first_radif).Copy(worksheet_a5.Range("A" & no_first_radif * (ii - 1) + 1))
                End If

            Next

            preview = ii
            ' The string covers only letters 1 to 26, so the settings column must be from 3 to 28.
            ' The last printed column is two left of the settings column. With column 20 (T),
            ' position 18 gives "r", and the print area for 3 pages of 40 rows is $A$1:$r$120.
            Dim final_column As String = Mid("ABCDEFGHIJKLMNOPqrstuvwxyz", color_radif_start - 2, 1)

            worksheet_a5.PageSetup.PrintArea = "$A$1:" & "$" & final_column & "$" & ii * no_first_radif
            Dim radif_moteghayer As Integer = radif_start_data

            ii = 0
            Dim no_radif_data_table As Integer = 0
            ' Walks the same pages as the first loop. no_radif_data_table is the count of items
            ' already written, so on each page it indexes the first row of that page.
            For row As Integer = 0 To jam_radif_data_table - 1 Step column_n

                ' The header values go into one row per page, in columns 8 to 21 to the right of
                ' the settings column, starting at the first item row and moving down one page
                ' height each time.
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 8).value = data_table.Rows(no_radif_data_table).Item("tarikh_frosh").ToString
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 9).value = data_table.Rows(no_radif_data_table).Item("frosh_shomareh_factor").ToString
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 10).value = data_table.Rows(no_radif_data_table).Item("kharidar_name").ToString
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 11).value = data_table.Rows(no_radif_data_table).Item("kod_kharidar").ToString
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 12).value = address
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 13).value = mobile_1
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 14).value = data_table.Rows(no_radif_data_table).Item("anbar_name").ToString
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 15).value = data_table.Rows(no_radif_data_table).Item("kod_anbardar").ToString
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 16).value = motalebat
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 17).value = ostan
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 18).value = shahr
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 19).value = shenaseh_eghtesadi
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 20).value = shenaseh_meli
                worksheet_a5.Cells(radif_moteghayer, color_radif_start + 21).value = kod_posti

                For col As Integer = 1 To column_n
                    no_radif_data_table += 1
                    ' Item row = first item row + line offset + page offset. For example, with
                    ' first row 8, height 40, page index 1 and col 1, the item goes to row 48.
                    no_rendif_faktor_anbar = radif_start_data + (col - 1) + (ii * no_first_radif)
                    If no_radif_data_table > jam_radif_data_table Then
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 1).value = no_radif_data_table
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 2).value = ""
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 3).value = ""
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 4).value = ""
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 5).value = ""
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 6).value = ""
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 7).value = ""
                    Else
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 1).value = no_radif_data_table
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 2).value = data_table.Rows(no_radif_data_table - 1).Item("full_kod").ToString
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 3).value = data_table.Rows(no_radif_data_table - 1).Item("kala_name").ToString
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 4).value = data_table.Rows(no_radif_data_table - 1).Item("tedad").ToString
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 5).value = data_table.Rows(no_radif_data_table - 1).Item("weight_name").ToString
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 6).value = data_table.Rows(no_radif_data_table - 1).Item("fi_frosh").ToString
                        worksheet_a5.Cells(no_rendif_faktor_anbar, color_radif_start + 7).value = data_table.Rows(no_radif_data_table - 1).Item("arzesh_kol").ToString
                    End If
                Next


                ii = ii + 1
                radif_moteghayer = radif_moteghayer + no_first_radif
            Next

            ' The other two sheets are hidden so that the workbook export contains only the filled
            ' sheet.
            m_WorkBook.Sheets(name_sheet1).Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetHidden
            m_WorkBook.Sheets(name_sheet2).Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetHidden
            ' The same fixed path is written on every run, so each export replaces the previous
            ' print.xps.
            Dim XpsFile As String = server_dir() & "\DataModel\print.xps"
            Dim xpsFileName As String = XpsFile
            Dim format As XlFixedFormatType = Excel.XlFixedFormatType.xlTypeXPS
            Dim qualitity As Excel.XlFixedFormatQuality = XlFixedFormatQuality.xlQualityStandard
            Dim untrackbol As Boolean = False
            Dim openafterpubl As Boolean = True
            Dim includedoc_pro As Boolean = False
            Dim start_p As Object = System.Type.Missing
            Dim end_p As Object = System.Type.Missing
            start_p = 1
            ' The export is limited to pages 1 to the page count found above.
            end_p = preview
            If Not m_WorkBook Is Nothing Then
                ' The arguments are positional in ExportAsFixedFormat's order (Type, Filename,
                ' Quality, IncludeDocProperties, IgnorePrintAreas, From, To, OpenAfterPublish).
                ' Because of that, openafterpubl fills IncludeDocProperties, includedoc_pro
                ' (False) means the print area set above is honoured, and untrackbol fills
                ' OpenAfterPublish.
                m_WorkBook.ExportAsFixedFormat(format, xpsFileName, qualitity, openafterpubl, includedoc_pro, start_p, end_p, untrackbol)
            End If
            ' The file is opened read-only, and it stays open while the viewer shows it.
            xpsDoc = New XpsDocument(XpsFile, FileAccess.Read)

            DocumentViewer1.Document = xpsDoc.GetFixedDocumentSequence()
            If module_dadeha.chap_auto = True Then
                ' With chap_auto set, the document is printed through the viewer's print path and
                ' then closed at once.
                DocumentViewer1.Print()
                xpsDoc.Close()
            End If

            ' Clears the copied pages in the open workbook. The workbook is closed without saving
            ' just after, so this only affects the in-memory copy.
            worksheet_a5.Rows((no_first_radif + 1).ToString & ":" & "1000").clear()
        Catch ex As Exception
            ' Any COM, SQL or file failure is reported with the template path, and Finally still
            ' closes everything.
            payam_msgbox(" مشکل در فایل" & file_excel & ex.Message)
        Finally
            If Not (m_WorkBook Is Nothing) Then
                m_WorkBook.Close(SaveChanges:=False)
                m_WorkBook = Nothing
            End If
            ' Quit runs on every path, including the early exits, so no hidden Excel instance is
            ' left open by this method.
            excelApplication.Quit()
            If Not xpsDoc Is Nothing AndAlso module_dadeha.chap_auto = True Then
                xpsDoc.Close()
            End If

            ' Two collect-and-finalize rounds release the runtime's COM wrappers for the workbook
            ' and sheets, so that the quit Excel process can end.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub
End Class
