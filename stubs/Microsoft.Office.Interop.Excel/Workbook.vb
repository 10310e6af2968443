' Stand-in for Microsoft.Office.Interop.Excel (Workbook, Sheets): an open workbook file, held as a
' ClosedXML workbook. Its sheets are found by name or by position; SaveAs and Close write the file
' through ClosedXML. ExportAsFixedFormat (XPS/PDF) needs Excel's page renderer, which this
' stand-in does not have.
Imports System.IO
Imports ClosedXML.Excel

Namespace Global.Microsoft.Office.Interop.Excel

    Public Class Workbook

        Private ReadOnly _owner As Workbooks
        Private _book As XLWorkbook
        Private _fullName As String

        Friend Sub New(ByVal owner As Workbooks, ByVal filename As String)
            If String.IsNullOrEmpty(filename) Then Throw New ArgumentException("A workbook needs a file name.", NameOf(filename))
            If Not File.Exists(filename) Then Throw New FileNotFoundException("The workbook file was not found.", filename)
            If String.Equals(Path.GetExtension(filename), ".xls", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("Only .xlsx workbooks can be opened: " & filename)
            End If
            _owner = owner
            _fullName = Path.GetFullPath(filename)
            _book = New XLWorkbook(_fullName)
            Sheets = New Sheets(Me)
        End Sub

        Friend ReadOnly Property Book As XLWorkbook
            Get
                If _book Is Nothing Then Throw New InvalidOperationException("The workbook is closed.")
                Return _book
            End Get
        End Property

        ''' <summary>The sheets, by name or by 1-based position.</summary>
        Public ReadOnly Property Sheets As Sheets

        ''' <summary>The worksheets: the same collection as Sheets (this workbook holds no charts).</summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property

        ''' <summary>Writes the workbook to its own file.</summary>
        Private Sub Save()
            Book.SaveAs(_fullName)
        End Sub

        ''' <summary>
        ''' Writes the workbook to Filename, which becomes its file from then on. A name without an
        ''' extension gets ".xlsx", as Excel gives its default format.
        ''' </summary>
        Public Sub SaveAs(ByVal Filename As Object)
            Dim target As String = CStr(Filename)
            If String.IsNullOrEmpty(target) Then Throw New ArgumentException("SaveAs needs a file name.", NameOf(Filename))
            If Path.GetExtension(target) = "" Then target &= ".xlsx"
            target = Path.GetFullPath(target)
            Book.SaveAs(target)
            _fullName = target
        End Sub

        ''' <summary>
        ''' Closes the workbook. With SaveChanges True it is written first (to Filename when one is
        ''' given); otherwise the changes are dropped and the file stays as it was.
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing, Optional ByVal RouteWorkbook As Object = Nothing)
            If _book Is Nothing Then Return
            If IsGiven(SaveChanges) AndAlso CBool(SaveChanges) Then
                If IsGiven(Filename) Then SaveAs(Filename) Else Save()
            End If
            _book.Dispose()
            _book = Nothing
            _owner.Remove(Me)
        End Sub

        ''' <summary>
        ''' Excel renders the sheets' pages to an XPS or PDF file here. That needs Excel's page
        ''' layout and renderer, which this stand-in does not have, so it refuses with
        ''' NotSupportedException and writes no file.
        ''' </summary>
        Public Sub ExportAsFixedFormat(ByVal Type As XlFixedFormatType, Optional ByVal Filename As Object = Nothing, Optional ByVal Quality As Object = Nothing,
                                       Optional ByVal IncludeDocProperties As Object = Nothing, Optional ByVal IgnorePrintAreas As Object = Nothing,
                                       Optional ByVal From As Object = Nothing, Optional ByVal [To] As Object = Nothing,
                                       Optional ByVal OpenAfterPublish As Object = Nothing, Optional ByVal FixedFormatExtClassPtr As Object = Nothing)
            Throw New NotSupportedException("Exporting a workbook to " & If(Type = XlFixedFormatType.xlTypeXPS, "XPS", "PDF") & " needs Microsoft Excel.")
        End Sub

        Friend Shared Function IsGiven(ByVal value As Object) As Boolean
            Return value IsNot Nothing AndAlso Not TypeOf value Is System.Reflection.Missing
        End Function

    End Class

    Public Class Sheets

        Private ReadOnly _workbook As Workbook

        Friend Sub New(ByVal workbook As Workbook)
            _workbook = workbook
        End Sub

        ''' <summary>A sheet by its name or by its 1-based position.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                Dim sheet As IXLWorksheet = Nothing
                If TypeOf Index Is String Then
                    If Not _workbook.Book.TryGetWorksheet(CStr(Index), sheet) Then
                        Throw New ArgumentException("The workbook has no sheet named " & CStr(Index) & ".", NameOf(Index))
                    End If
                Else
                    sheet = _workbook.Book.Worksheet(CInt(Index))
                End If
                Return New Worksheet(_workbook, sheet)
            End Get
        End Property

    End Class

End Namespace
