' Stand-in for DevExpress 13.1 (export helper of the Xpf controls): writes a table as a SpreadsheetML
' (Excel 2003 XML) workbook, which Excel opens as .xls.
Imports System.Globalization
Imports System.IO
Imports System.Security

Namespace DevExpress.Xpf.Core
    Public NotInheritable Class SpreadsheetWriter
        Private Sub New()
        End Sub

        Public Shared Sub Write(filePath As String, headers As IList(Of String), rows As IEnumerable(Of Object()))
            Using w As New StreamWriter(filePath, False, New Text.UTF8Encoding(False))
                w.WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
                w.WriteLine("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">")
                w.WriteLine("<Worksheet ss:Name=""Sheet1""><Table>")
                w.Write("<Row>")
                For Each h As String In headers
                    w.Write("<Cell><Data ss:Type=""String"">" & SecurityElement.Escape(If(h, "")) & "</Data></Cell>")
                Next
                w.WriteLine("</Row>")
                For Each r As Object() In rows
                    w.Write("<Row>")
                    For Each v As Object In r
                        If v Is Nothing OrElse TypeOf v Is DBNull Then
                            w.Write("<Cell/>")
                        ElseIf TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Short Then
                            w.Write("<Cell><Data ss:Type=""Number"">" & Convert.ToString(v, CultureInfo.InvariantCulture) & "</Data></Cell>")
                        Else
                            w.Write("<Cell><Data ss:Type=""String"">" & SecurityElement.Escape(Convert.ToString(v, CultureInfo.CurrentCulture)) & "</Data></Cell>")
                        End If
                    Next
                    w.WriteLine("</Row>")
                Next
                w.WriteLine("</Table></Worksheet></Workbook>")
            End Using
        End Sub
    End Class
End Namespace
