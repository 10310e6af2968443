' Stand-in for Microsoft.Office.Interop.Excel (Application, Workbooks): Excel itself, reduced to
' opening workbook files and quitting. The workbook work is done by ClosedXML on the .xlsx file;
' no Excel process is started.

Namespace Global.Microsoft.Office.Interop.Excel

    Public Class Application

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        ''' <summary>The workbooks this application has open.</summary>
        Public ReadOnly Property Workbooks As Workbooks

        ''' <summary>
        ''' Quits the application: its open workbooks are closed and their unsaved changes dropped.
        ''' </summary>
        Public Sub Quit()
            Workbooks.CloseAll()
        End Sub

    End Class

    Public Class Workbooks

        Private ReadOnly _application As Application
        Private ReadOnly _open As New List(Of Workbook)

        Friend Sub New(ByVal application As Application)
            _application = application
        End Sub

        ''' <summary>
        ''' Opens a workbook file (.xlsx or .xlsm; the older binary .xls is not read) and adds it to
        ''' the open workbooks.
        ''' </summary>
        Public Function Open(ByVal Filename As String) As Workbook
            Dim book As New Workbook(Me, Filename)
            _open.Add(book)
            Return book
        End Function

        Friend Sub Remove(ByVal book As Workbook)
            _open.Remove(book)
        End Sub

        ''' <summary>Closes every open workbook without saving it.</summary>
        Friend Sub CloseAll()
            For Each book As Workbook In _open.ToArray()
                book.Close(False)
            Next
        End Sub

    End Class

End Namespace
