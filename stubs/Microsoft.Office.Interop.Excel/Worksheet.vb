' Stand-in for Microsoft.Office.Interop.Excel (Worksheet, PageSetup): one sheet of an open
' workbook, over a ClosedXML worksheet: its cells, its rows, ranges by address, its visibility,
' selecting it and its print area.
Imports ClosedXML.Excel

Namespace Global.Microsoft.Office.Interop.Excel

    Public Class Worksheet

        Private ReadOnly _workbook As Workbook
        Friend ReadOnly Sheet As IXLWorksheet

        Friend Sub New(ByVal workbook As Workbook, ByVal sheet As IXLWorksheet)
            _workbook = workbook
            Me.Sheet = sheet
        End Sub

        ''' <summary>Every cell of the sheet; Cells(row, column) is one cell.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, Global.Microsoft.Office.Interop.Excel.Range.MaxRow, Global.Microsoft.Office.Interop.Excel.Range.MaxColumn, False)
            End Get
        End Property

        ''' <summary>Every row of the sheet; Rows("1:40") or Rows(7) picks whole rows.</summary>
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, Global.Microsoft.Office.Interop.Excel.Range.MaxRow, Global.Microsoft.Office.Interop.Excel.Range.MaxColumn, True)
            End Get
        End Property

        ''' <summary>A range by its A1 address ("A81", "A1:R120"), or from Cell1 to Cell2.</summary>
        Public Function Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Dim first As IXLRange = AddressRange(Cell1)
            If Not Workbook.IsGiven(Cell2) Then Return New Range(Me, first)
            Dim second As IXLRange = AddressRange(Cell2)
            Return New Range(Me,
                             Math.Min(first.RangeAddress.FirstAddress.RowNumber, second.RangeAddress.FirstAddress.RowNumber),
                             Math.Min(first.RangeAddress.FirstAddress.ColumnNumber, second.RangeAddress.FirstAddress.ColumnNumber),
                             Math.Max(first.RangeAddress.LastAddress.RowNumber, second.RangeAddress.LastAddress.RowNumber),
                             Math.Max(first.RangeAddress.LastAddress.ColumnNumber, second.RangeAddress.LastAddress.ColumnNumber),
                             False)
        End Function

        Private Function AddressRange(ByVal cell As Object) As IXLRange
            If TypeOf cell Is Range Then Return DirectCast(cell, Range).XLRange
            Return Sheet.Range(CStr(cell).Replace("$", ""))
        End Function

        ''' <summary>Shown, hidden, or hidden so that only code can show it again.</summary>
        Public Property Visible As XlSheetVisibility
            Get
                Select Case Sheet.Visibility
                    Case XLWorksheetVisibility.Hidden : Return XlSheetVisibility.xlSheetHidden
                    Case XLWorksheetVisibility.VeryHidden : Return XlSheetVisibility.xlSheetVeryHidden
                    Case Else : Return XlSheetVisibility.xlSheetVisible
                End Select
            End Get
            Set(ByVal value As XlSheetVisibility)
                Select Case value
                    Case XlSheetVisibility.xlSheetHidden : Sheet.Visibility = XLWorksheetVisibility.Hidden
                    Case XlSheetVisibility.xlSheetVeryHidden : Sheet.Visibility = XLWorksheetVisibility.VeryHidden
                    Case Else : Sheet.Visibility = XLWorksheetVisibility.Visible
                End Select
            End Set
        End Property

        ''' <summary>Makes this sheet the workbook's active, selected sheet.</summary>
        Public Sub [Select]()
            If Sheet.Visibility <> XLWorksheetVisibility.Visible Then
                Throw New InvalidOperationException("A hidden sheet cannot be selected: " & Sheet.Name)
            End If
            For Each other In Sheet.Workbook.Worksheets
                other.TabSelected = False
            Next
            Sheet.SetTabActive()
            Sheet.TabSelected = True
        End Sub

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(Sheet)
            End Get
        End Property

    End Class

    Public Class PageSetup

        Private ReadOnly _sheet As IXLWorksheet

        Friend Sub New(ByVal sheet As IXLWorksheet)
            _sheet = sheet
        End Sub

        ''' <summary>The printed range as an A1 address ("$A$1:$R$120"); empty when none is set.</summary>
        Public Property PrintArea As String
            Get
                Return String.Join(",", _sheet.PageSetup.PrintAreas.Select(Function(r) r.RangeAddress.ToStringFixed()))
            End Get
            Set(ByVal value As String)
                _sheet.PageSetup.PrintAreas.Clear()
                If String.IsNullOrEmpty(value) Then Return
                For Each part As String In value.Split(","c)
                    _sheet.PageSetup.PrintAreas.Add(part.Trim().Replace("$", ""))
                Next
            End Set
        End Property

    End Class

End Namespace
