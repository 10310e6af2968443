' When the window loads, it asks for a number from 1 to 4, turns it into a date range within
' sal_mali, and reads rows from dbo.gozaresh_daraei_kharid. It then fills an Excel template sheet
' with those rows in fixed-size blocks. Control cells on the sheet give the first data row, the
' data rows per block and the block height. The first block is copied down once per extra block
' before rows, block counters and running totals are written. The workbook is exported to XPS,
' shown in DocumentViewer1, printed when chap_auto is set, saved as daraei, and then Excel is shut
' down.
Imports System.Windows.Xps.Packaging
Imports System.IO
Imports System.Windows.Xps
Imports System.Printing
Imports System.Drawing.Printing
Public Class print_from_daraei_gozaresh_kharid
    ''' <summary>
    ''' Stays open while DocumentViewer1 shows its pages, because the viewer reads from it;
    ''' me_Unloaded closes it.
    ''' </summary>
    Dim xpsDoc As XpsDocument
    Public officeFileOpen_Status = False
    Dim fasl As Integer = 1
    Private ReadOnly name_sheet As String = "gozaresh_kharid"
    ''' <summary>
    ''' Created with the window and quit in the Finally block of data_excel, so each window instance
    ''' produces one export.
    ''' </summary>
    Public excelApplication As Object = New Microsoft.Office.Interop.Excel.Application
    Private Sub me_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' A value outside 1 to 4 makes data_excel return before any query, leaving the viewer
        ' empty.
        fasl = inputbox_payam("گزارش خرید برای کدام فصل سال", "فصل سال را با عدد مشخص کنید", 1)
        Dim w As New WaitWind
        data_excel()
    End Sub
    Private Sub me_Unloaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Unloaded
        ' Closes the XPS file only now, since the viewer kept reading it after data_excel
        ' finished.
        If xpsDoc IsNot Nothing Then xpsDoc.Close()
    End Sub
    Private Sub data_excel()
        Dim excelBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        ' Prefers the .xlsx template and falls back to .xls; if neither exists, Open throws and
        ' the Catch reports the path.
        Dim excelFilePath = server_dir() & "\DataModel\gozareshat.xlsx"
        If Not IO.File.Exists(excelFilePath) Then
            excelFilePath = server_dir() & "\DataModel\gozareshat.xls"
        End If
        ' Ends up holding the block count, which becomes the last page exported, assuming one page
        ' per block.
        Dim p As Integer = 1
        Dim tedad_radif As Integer = 0
        Dim shr_start_col As Integer = 0
        Try
            excelBook = excelApplication.Workbooks.Open(excelFilePath)

            ' Made visible so the Select call further down can act on it.
            excelBook.Sheets(name_sheet).Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible
            Dim sheet_num As Integer = 0

            Dim excelSheet As Microsoft.Office.Interop.Excel.Worksheet = excelBook.Worksheets(name_sheet)
            Try
                ' Returning here still runs Finally, so the workbook closes and Excel quits.
                If fasl < 1 Or fasl > 4 Then Return
            Catch ex As Exception
                Return
            End Try


            Dim taghvim_avalie = ""
            Dim taghvim_akhari = ""
            ' Each value picks a month/day range, prefixed below with sal_mali; for example, 2
            ' gives sal_mali/04/01 to sal_mali/06/31.
            If fasl = 1 Then taghvim_avalie = "01/01" : taghvim_akhari = "03/31"
            If fasl = 2 Then taghvim_avalie = "04/01" : taghvim_akhari = "06/31"
            If fasl = 3 Then taghvim_avalie = "07/01" : taghvim_akhari = "09/30"
            If fasl = 4 Then taghvim_avalie = "10/01" : taghvim_akhari = "12/30"
            taghvim_avalie = sal_mali & "/" & taghvim_avalie
            taghvim_akhari = sal_mali & "/" & taghvim_akhari
            Dim sql = " select * from dbo.gozaresh_daraei_kharid('" & sal_mali & "','" & taghvim_avalie & "','" & taghvim_akhari & "')  where kharid_khales>0 "


            Dim data As DataTable = databasetable(sql)
            Dim numrows As Integer = data.Rows.Count
            ' With no rows, nothing is written or exported, and Finally cleans up.
            If numrows = 0 Then Return

            excelBook.Sheets(name_sheet).Select()
            ' Scans row 1 from column 80 to 1000 for the marker text; the template's control
            ' values sit in the column to its right, and column 101 is used when the marker is
            ' missing.
            Dim k As Integer = 80
            Do
                If Convert.ToString(excelSheet.Cells(1, k).value) = "شماره اولین ردیف" Then
                    shr_start_col = k + 1
                    Exit Do
                End If
                k = k + 1
            Loop While k <= 1000
            If shr_start_col = 0 Then shr_start_col = 101

            ' The control column holds the first data row in row 1, the data rows per block in row
            ' 2, and the block height in sheet rows in row 3.
            tedad_radif = excelSheet.Cells(3, shr_start_col).value

            Dim shr_total_row As Integer = excelSheet.Cells(2, shr_start_col).value
            Dim shr_start_row As Integer = excelSheet.Cells(1, shr_start_col).value
            Dim radif As Integer = 0
            Dim effective_row As Integer = 0
            ' اینجا داده ها را کپی می کنیم
            For block As Integer = 1 To numrows Step shr_total_row
                radif = radif + 1
                If radif > 1 Then
                    excelSheet.Rows("1:" & tedad_radif).Copy(excelSheet.Range("A" & (tedad_radif * (radif - 1) + 1)))
                End If
            Next
            p = radif
            ' حالا قالب بندی را می سازیم
            Dim last_col As String = "CM"
            ' For example, 3 blocks of 40 rows give the area $A$1:$CM$120, one block per printed
            ' page.
            excelSheet.PageSetup.PrintArea = "$A$1:$" & last_col & "$" & (radif * tedad_radif)

            radif = 0
            Dim jameh_khales As Decimal = 0
            Dim afzodeh As Decimal = 0
            Dim row_ As Integer = 0
            Dim header_row As Integer = shr_start_row
            ' Steps the same way as the copy loop, so each prepared block is filled exactly once.
            For j As Integer = 0 To (numrows - 1) Step shr_total_row
                excelSheet.Cells(header_row, (shr_start_col + 17)).value = sal_mali.ToString
                excelSheet.Cells(header_row, (shr_start_col + 18)).value = fasl.ToString

                For i As Integer = 1 To shr_total_row
                    row_ = row_ + 1
                    ' For example, with shr_start_row 5, tedad_radif 40, second block (radif 1)
                    ' and i = 3: 5 + 2 + 40 = 47.
                    effective_row = shr_start_row + (i - 1) + radif * tedad_radif
                    ' Unused rows in the last block keep their running number but get blank
                    ' columns 2 to 14.
                    If row_ > numrows Then
                        excelSheet.Cells(effective_row, (shr_start_col + 1)).value = row_
                        excelSheet.Cells(effective_row, (shr_start_col + 2)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 3)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 4)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 5)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 6)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 7)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 8)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 9)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 10)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 11)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 12)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 13)).value = ""
                        excelSheet.Cells(effective_row, (shr_start_col + 14)).value = ""
                    Else
                        excelSheet.Cells(effective_row, (shr_start_col + 1)).value = row_
                        excelSheet.Cells(effective_row, (shr_start_col + 2)).value = data.Rows(row_ - 1).Item("froshandeh").ToString
                        excelSheet.Cells(effective_row, (shr_start_col + 3)).value = data.Rows(row_ - 1).Item("sh_sabt_meli").ToString
                        excelSheet.Cells(effective_row, (shr_start_col + 4)).value = data.Rows(row_ - 1).Item("adress_shahr").ToString
                        excelSheet.Cells(effective_row, (shr_start_col + 5)).value = data.Rows(row_ - 1).Item("address").ToString
                        excelSheet.Cells(effective_row, (shr_start_col + 6)).value = data.Rows(row_ - 1).Item("tel").ToString
                        excelSheet.Cells(effective_row, (shr_start_col + 7)).value = data.Rows(row_ - 1).Item("kod_posti").ToString
                        excelSheet.Cells(effective_row, (shr_start_col + 8)).value = data.Rows(row_ - 1).Item("Name").ToString

                        excelSheet.Cells(effective_row, (shr_start_col + 9)).value = data.Rows(row_ - 1).Item("full_kod").ToString
                        excelSheet.Cells(effective_row, (shr_start_col + 10)).value = data.Rows(row_ - 1).Item("kharid_khales").ToString
                        excelSheet.Cells(effective_row, (shr_start_col + 11)).value = data.Rows(row_ - 1).Item("afzodeh").ToString

                        ' Sums accumulate across blocks and are never reset, so each block footer
                        ' shows totals up to and including that block.
                        jameh_khales = jameh_khales + data.Rows(row_ - 1).Item("kharid_khales")
                        afzodeh = afzodeh + data.Rows(row_ - 1).Item("afzodeh")
                    End If
                Next
                radif = radif + 1
                ' Written on the row just below the block's last data row: total blocks, this
                ' block's number, then the running sums.
                excelSheet.Cells(effective_row + 1, shr_start_col + 8).value = Math.Ceiling(numrows / shr_total_row)
                excelSheet.Cells(effective_row + 1, shr_start_col + 9).value = radif

                excelSheet.Cells(effective_row + 1, shr_start_col + 10).value = jameh_khales
                excelSheet.Cells(effective_row + 1, shr_start_col + 11).value = afzodeh

                ' Moves to the same header row in the next copied block.
                header_row = header_row + tedad_radif
            Next


            ' A fixed output path, overwritten on every run.
            Dim fiNamedtedad = server_dir() & "\DataModel\print.xps"
            ' اینجا برنامه اکسپورت می کند به xps

            Dim ts = fiNamedtedad
            Dim tp As Microsoft.Office.Interop.Excel.XlFixedFormatType = Microsoft.Office.Interop.Excel.XlFixedFormatType.xlTypeXPS
            Dim qu As Microsoft.Office.Interop.Excel.XlFixedFormatQuality = Microsoft.Office.Interop.Excel.XlFixedFormatQuality.xlQualityStandard
            Dim op As Boolean = False
            Dim ob As Boolean = True
            Dim oft As Boolean = False
            Dim from As Object = System.Type.Missing
            Dim toPage As Object = System.Type.Missing
            ' Exports pages 1 to p, the block count set after the copy loop.
            from = 1
            toPage = p
            If excelBook IsNot Nothing Then
                excelBook.ExportAsFixedFormat(tp, ts, qu, _
                                    ob, oft, _
                                    from, _
                                    toPage, op, System.Reflection.Missing.Value)
            End If

            ' Opened read-only from the exported file, and kept open for the viewer.
            xpsDoc = New XpsDocument(fiNamedtedad, IO.FileAccess.Read)
            DocumentViewer1.Document = xpsDoc.GetFixedDocumentSequence()

            ' With chap_auto set, the pages are printed and the file is closed at once.
            If chap_auto Then
                DocumentViewer1.Print()
                xpsDoc.Close()
            End If

            ' An existing daraei.xlsx is removed first; any error here, such as the file not
            ' existing, is ignored.
            Try
                My.Computer.FileSystem.DeleteFile(server_dir() & "\DataModel\daraei.xlsx")
            Catch ex As Exception

            End Try
            excelBook.SaveAs(server_dir() & "\DataModel\daraei")

            excelSheet.Rows((tedad_radif + 1).ToString & ":1000").clear()
            lab_payam.Content = ""
        Catch ex As Exception
            ' Any failure above lands here, with the template path and the exception message.
            payam_msgbox(" مشکل در فایل" & excelFilePath & ex.Message)
        Finally
            If excelBook IsNot Nothing Then
                ' After SaveAs, the open workbook is the daraei copy; closing without saving keeps
                ' that copy as it was saved.
                excelBook.Close(SaveChanges:=False)
                excelBook = Nothing
            End If

            excelApplication.Quit()
            ' Covers failures before the viewer got the document, when me_Unloaded would otherwise
            ' be the only place to close it.
            If xpsDoc IsNot Nothing AndAlso DocumentViewer1.Document Is Nothing Then xpsDoc.Close()
            ' Collecting twice with waits lets the finalizers of the Excel COM wrappers run, so
            ' the Excel process can exit after Quit.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try


    End Sub

End Class
