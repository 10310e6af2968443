Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.Data.Filtering
Imports System.Windows.Forms.DataFormats
Imports System.Data
Imports System.Math
Imports System.Threading.Thread
Imports System.Windows.Controls.AccessText
Imports System.Windows.Xps
Imports System.Windows.Xps.Packaging

Public Class print_from_daraei_gozaresh_frosh


    Private xpsDoc As XpsDocument
    Public officeFileOpen_Status = False
    Dim fasl As Integer = 1
    Dim ReadOnly name_sheet As String = "gozaresh_frosh"
    Public excelApplication = New Microsoft.Office.Interop.Excel.Application


    ''' <summary>
    ''' Runs once when the window loads. It asks for fasl through inputbox_payam, with 1 as the
    ''' default, and then builds and shows the whole report in one synchronous call to data_excel.
    ''' </summary>
    Private Sub me_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        fasl = inputbox_payam("گزارش فروش برای کدام فصل سال", "فصل سال را با عدد مشخص کنید", 1)
        Dim wait_load As New WaitWind
        data_excel()

    End Sub

    ''' <summary>
    ''' Closes the XPS package that was kept open for the viewer. It is skipped when the Finally
    ''' block in data_excel already closed it or when none was created.
    ''' </summary>
    Private Sub me_Unloaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        If Not Me.xpsDoc Is Nothing Then
            Me.xpsDoc.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the Excel template, queries the rows for the chosen fasl and fills the template's
    ''' repeated page blocks. It then exports the print area to XPS, shows that in DocumentViewer1,
    ''' saves a copy of the workbook and always shuts Excel down in Finally.
    ''' </summary>
    Private Sub data_excel()
        Dim exwb As Microsoft.Office.Interop.Excel.Workbook = Nothing
        ' Looks for the .xlsx template first and falls back to the .xls name if that file does not
        ' exist.
        Dim address As String = Server_dir() & "\DataModel\gozareshat.xlsx"   ' آدرس دفتر کار در Excel  
        If Not File.Exists(address) Then
            address = Server_dir() & "\DataModel\gozareshat.xls"   ' آدرس دفتر کار در Excel  
        End If
        Dim tedad_listha_kol As Integer = 1
        Dim shomare_radif_einfo As Integer = 0
        Dim tedadstoon_data As Integer = 0
        Try

            exwb = excelApplication.Workbooks.Open(address)
            ' Makes the report sheet visible before it is filled and exported.
            exwb.Sheets(name_sheet).Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible
            Dim shart_where As Integer = 0

            Dim oSheet = DirectCast(exwb.Worksheets(name_sheet), Microsoft.Office.Interop.Excel.Worksheet)
            Try
                ' Any fasl outside 1 to 4 stops here, before the query. The Finally block still
                ' closes the workbook and quits Excel.
                If fasl < 1 Or fasl > 4 Then
                    Exit Sub
                End If

            Catch ex As Exception
                Exit Sub

            End Try
            Dim from_date_str = ""
            Dim to_date_str = ""
            ' Maps fasl to a three-month date range that is later prefixed with sal_mali. For
            ' example, fasl 3 gives sal_mali/07/01 to sal_mali/09/30.
            If fasl = 1 Then
                from_date_str = "01/01"
                to_date_str = "03/31"
            End If
            If fasl = 2 Then
                from_date_str = "04/01"
                to_date_str = "06/31"
            End If
            If fasl = 3 Then : from_date_str = "07/01" : to_date_str = "09/30" : End If
            If fasl = 4 Then : from_date_str = "10/01" : to_date_str = "12/30" : End If
            from_date_str = sal_mali & "/" & from_date_str : to_date_str = sal_mali & "/" & to_date_str

            ' Each value is inserted as a quoted literal with its single quotes doubled. Only rows
            ' with frosh_khales greater than zero are returned.
            Dim sql_data As String = " select * from dbo.gozaresh_daraei('" & Replace(CStr(sal_mali), "'", "''") & "','" & Replace(from_date_str, "'", "''") & "','" & Replace(to_date_str, "'", "''") & "')  where frosh_khales>0 "

            Dim data_khan_table_excel As DataTable = databasetable(sql_data)
            Dim tedadradif As Integer = data_khan_table_excel.Rows.Count
            ' With no rows, nothing is exported or shown, but the cleanup in Finally still runs.
            If tedadradif = 0 Then Exit Sub
            With exwb
                .Sheets(name_sheet).Select()
                ' Searches row 1 from column 80 to column 1000 for the marker text. The layout
                ' settings sit in the column just after the marker, and column 101 is used when
                ' the marker is not found.
                For tedadstoon As Integer = 80 To 1000
                    If Convert.ToString(oSheet.Cells(1, tedadstoon).value) = "شماره اولین ردیف" Then
                        tedadstoon_data = tedadstoon + 1
                        Exit For
                    End If
                Next
                If tedadstoon_data = 0 Then
                    tedadstoon_data = 101
                End If
                ' Reads three layout cells from the settings column. Row 3 is the height of one
                ' page block in sheet rows, row 2 is how many records fit in a block, and row 1 is
                ' the first sheet row used for records.
                shomare_radif_einfo = oSheet.Cells(3, tedadstoon_data).value
                Dim shomare_radif_adad As Integer = oSheet.Cells(2, tedadstoon_data).value
                Dim shomare_radif_shoro_adad As Integer = oSheet.Cells(1, tedadstoon_data).value
                Dim shomare_list_jari = 0
                Dim shomare_radif_jari = 0
                ' One iteration runs per block, so the block count is the record count divided by
                ' records per block, rounded up. For example, 45 records at 20 per block gives
                ' jari values 1, 21 and 41, which makes 3 blocks. Each block after the first
                ' copies rows 1 through shomare_radif_einfo to start at row shomare_radif_einfo ×
                ' (block − 1) + 1.
                For jari As Integer = 1 To tedadradif Step shomare_radif_adad
                    shomare_list_jari = shomare_list_jari + 1
                    If shomare_list_jari > 1 Then
                        oSheet.Rows("1:" & shomare_radif_einfo).Copy(oSheet.Range("A" & shomare_radif_einfo * (shomare_list_jari - 1) + 1))
                    End If
                Next
                tedad_listha_kol = shomare_list_jari
                Dim sotoon_akhar As String = "CM"
                ' The print area spans every block. For example, 3 blocks of 50 rows gives
                ' $A$1:$CM$150.
                oSheet.PageSetup.PrintArea = "$A$1:$" & sotoon_akhar & "$" & shomare_list_jari * shomare_radif_einfo
                shomare_list_jari = 0
                Dim jam_frosh_khales As Decimal = 0
                Dim jam_afzodeh As Decimal = 0
                Dim shomare_radif_shoro As Integer = 0
                Dim shomare_radif_list As Integer = shomare_radif_shoro_adad
                ' The second pass fills the blocks. shomare_radif_shoro is the 1-based record
                ' number running across all blocks. Each record goes to the sheet row first data
                ' row + position in block + block index × block height.
                For jari_list As Integer = 0 To tedadradif - 1 Step shomare_radif_adad
                    ' Writes sal_mali and fasl once per block. shomare_radif_list moves down by
                    ' one block height each pass.
                    oSheet.Cells(shomare_radif_list, tedadstoon_data + 17).value = sal_mali.ToString()
                    oSheet.Cells(shomare_radif_list, tedadstoon_data + 18).value = fasl.ToString()
                    For jari_adad = 1 To shomare_radif_adad
                        shomare_radif_shoro = shomare_radif_shoro + 1
                        shomare_radif_jari = shomare_radif_shoro_adad + (jari_adad - 1) + shomare_list_jari * shomare_radif_einfo
                        ' Slots past the last record in the final block still get their number,
                        ' but their data cells are blanked. This clears any values left in the
                        ' copied template rows.
                        If shomare_radif_shoro > tedadradif Then
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 1).value = shomare_radif_shoro
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 2).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 3).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 4).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 5).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 6).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 7).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 8).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 9).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 10).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 11).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 12).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 13).value = ""
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 14).value = ""
                        Else
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 1).value = shomare_radif_shoro
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 2).value = data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("kharidar").ToString
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 3).value = data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("sh_sabt_meli").ToString
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 4).value = data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("adress_shahr").ToString
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 5).value = data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("address").ToString
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 6).value = data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("tel").ToString
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 7).value = data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("kod_posti").ToString
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 8).value = data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("Name").ToString
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 9).value = data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("full_kod").ToString

                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 10).value = data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("frosh_khales").ToString
                            oSheet.Cells(shomare_radif_jari, tedadstoon_data + 11).value = data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("afzodeh").ToString

                            ' The totals are never reset between blocks, so each block's footer
                            ' shows the running sum up to and including that block.
                            jam_frosh_khales = jam_frosh_khales + data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("frosh_khales")
                            jam_afzodeh = jam_afzodeh + data_khan_table_excel.Rows(shomare_radif_shoro - 1).Item("afzodeh")

                        End If
                    Next
                    shomare_list_jari = shomare_list_jari + 1
                    ' The footer goes in the row just below the block's last slot. It holds the
                    ' total block count (3 in the 45-record example), this block's 1-based number
                    ' and the two running sums.
                    oSheet.Cells(shomare_radif_jari + 1, tedadstoon_data + 8).value = Math.Ceiling(tedadradif / shomare_radif_adad)
                    oSheet.Cells(shomare_radif_jari + 1, tedadstoon_data + 9).value = shomare_list_jari
                    oSheet.Cells(shomare_radif_jari + 1, tedadstoon_data + 10).value = jam_frosh_khales
                    oSheet.Cells(shomare_radif_jari + 1, tedadstoon_data + 11).value = jam_afzodeh


                    shomare_radif_list = shomare_radif_list + shomare_radif_einfo



                Next
            End With

            ' code print

            Dim xpsFile = Server_dir() & "\DataModel\print.xps"
            Dim FileName As String = xpsFile
            Dim FileFormat = Microsoft.Office.Interop.Excel.XlFixedFormatType.xlTypeXPS
            Dim Quality = Microsoft.Office.Interop.Excel.XlFixedFormatQuality.xlQualityStandard
            Dim IncludeDocProp As Boolean = False
            Dim OpenAfterPublish = True
            Dim IgnorePrintAreas As Boolean = False

            ' Pages 1 through the block count are exported, which assumes each block fills exactly
            ' one page.
            Dim FromPage As Object = Type.Missing
            Dim ToPage As Object = Type.Missing
            FromPage = 1
            ToPage = tedad_listha_kol
            If Not exwb Is Nothing Then
                ' With IgnorePrintAreas False, only the print area set above is published.
                exwb.ExportAsFixedFormat(FileFormat, FileName, Quality, OpenAfterPublish, IgnorePrintAreas, FromPage, ToPage, IncludeDocProp)
            End If

            ' The package is opened read-only and kept in the field so that the Unloaded handler
            ' or Finally can close it later.
            Me.xpsDoc = New XpsDocument(xpsFile, IO.FileAccess.Read)
            Me.DocumentViewer1.Document = Me.xpsDoc.GetFixedDocumentSequence
            ' When chap_auto is True, the document is sent straight to the printer and the package
            ' is closed right after.
            If chap_auto = True Then
                Me.DocumentViewer1.Print()
                Me.xpsDoc.Close()

            End If
            ' Removes an earlier copy so the SaveAs below does not meet an existing file. Any
            ' failure, such as the file being absent, is ignored.
            Try
                My.Computer.FileSystem.DeleteFile(Server_dir() & "\DataModel\daraei.xlsx")
            Catch ex As Exception
            End Try
            exwb.SaveAs(Server_dir() & "\DataModel\daraei")
            ' Clears every copied block below the first one, up to row 1000, after the filled copy
            ' has been saved.
            oSheet.Rows(shomare_radif_einfo + 1 & ":1000").clear()
            lab_payam.Content = ""

        Catch ex As Exception
            ' Any failure in the steps above is reported with the template path and the exception
            ' message.
            payam_msgbox(" مشکل در فایل" & address & ex.Message)

        Finally
            ' Closes without saving, so the template on disk is never changed by this run.
            If Not exwb Is Nothing Then
                exwb.Close(False)
                exwb = Nothing
            End If
            ' excelApplication is created with the window and quit here, so each instance can
            ' build the report only once.
            If Not excelApplication Is Nothing Then
                excelApplication.Quit()
            End If
            ' Closes the package only if it never reached the viewer. Otherwise the Unloaded
            ' handler closes it.
            If Not Me.xpsDoc Is Nothing AndAlso Me.DocumentViewer1.Document Is Nothing Then
                Me.xpsDoc.Close()
            End If
            ' Two collect-and-finalize passes let the COM wrappers for the workbook, sheet and
            ' cells be released, so the Excel process can exit after Quit.
            GC.Collect() ' force final cleanup!
            GC.WaitForPendingFinalizers()
            GC.Collect() ' force final cleanup!
            GC.WaitForPendingFinalizers()
        End Try


    End Sub


End Class
