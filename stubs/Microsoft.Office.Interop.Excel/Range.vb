' Stand-in for Microsoft.Office.Interop.Excel (Range): a block of cells of a sheet, over ClosedXML.
' Range(row, column) picks a cell relative to the block, a rows block takes "first:last" or a row
' number; Value reads and writes the cells (text that reads as a number is stored as a number, as
' Excel does with typed text); Copy copies values, formulas, styles, merged cells and row heights
' to a destination; Clear empties the cells and their formats.
Imports System.Globalization
Imports ClosedXML.Excel

Namespace Global.Microsoft.Office.Interop.Excel

    Public Class Range

        Friend Const MaxRow As Integer = 1048576
        Friend Const MaxColumn As Integer = 16384

        Private ReadOnly _worksheet As Worksheet
        Private ReadOnly _firstRow As Integer
        Private ReadOnly _firstColumn As Integer
        Private ReadOnly _lastRow As Integer
        Private ReadOnly _lastColumn As Integer
        ''' <summary>True for a block of whole rows (from Worksheet.Rows).</summary>
        Private ReadOnly _wholeRows As Boolean

        Friend Sub New(ByVal worksheet As Worksheet, ByVal firstRow As Integer, ByVal firstColumn As Integer, ByVal lastRow As Integer, ByVal lastColumn As Integer, ByVal wholeRows As Boolean)
            If firstRow < 1 OrElse firstColumn < 1 OrElse lastRow > MaxRow OrElse lastColumn > MaxColumn OrElse firstRow > lastRow OrElse firstColumn > lastColumn Then
                Throw New ArgumentOutOfRangeException(NameOf(firstRow), "The range lies outside the sheet.")
            End If
            _worksheet = worksheet
            _firstRow = firstRow
            _firstColumn = firstColumn
            _lastRow = lastRow
            _lastColumn = lastColumn
            _wholeRows = wholeRows
        End Sub

        Friend Sub New(ByVal worksheet As Worksheet, ByVal range As IXLRange)
            Me.New(worksheet, range.RangeAddress.FirstAddress.RowNumber, range.RangeAddress.FirstAddress.ColumnNumber,
                   range.RangeAddress.LastAddress.RowNumber, range.RangeAddress.LastAddress.ColumnNumber, False)
        End Sub

        ''' <summary>The whole block as a ClosedXML range.</summary>
        Friend ReadOnly Property XLRange As IXLRange
            Get
                Return _worksheet.Sheet.Range(_firstRow, _firstColumn, _lastRow, _lastColumn)
            End Get
        End Property

        ''' <summary>
        ''' The part of the block that holds anything: whole rows are cut at the sheet's last used
        ''' column, so that copying or clearing them does not walk all 16384 columns.
        ''' </summary>
        Private Function UsedPart() As IXLRange
            Dim lastColumn As Integer = _lastColumn
            If _wholeRows Then
                Dim used = _worksheet.Sheet.LastColumnUsed(XLCellsUsedOptions.All)
                lastColumn = If(used Is Nothing, 1, used.ColumnNumber())
                Dim merged = _worksheet.Sheet.MergedRanges.Select(Function(m) m.RangeAddress.LastAddress.ColumnNumber)
                If merged.Any() Then lastColumn = Math.Max(lastColumn, merged.Max())
            End If
            Return _worksheet.Sheet.Range(_firstRow, _firstColumn, _lastRow, lastColumn)
        End Function

        ''' <summary>
        ''' Range(row, column): the cell at that row and column counted from the block's first cell.
        ''' On a block of rows, Range("7:12") or Range(7) picks whole rows counted the same way.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                If Workbook.IsGiven(ColumnIndex) Then
                    Dim row As Integer = _firstRow + CInt(RowIndex) - 1
                    Dim column As Integer = _firstColumn + CInt(ColumnIndex) - 1
                    Return New Range(_worksheet, row, column, row, column, False)
                End If
                If _wholeRows Then
                    Dim text As String = CStr(RowIndex).Trim()
                    Dim parts As String() = text.Split(":"c)
                    If parts.Length > 2 Then Throw New ArgumentException("Not a rows address: " & text, NameOf(RowIndex))
                    Dim first As Integer = _firstRow + CInt(parts(0)) - 1
                    Dim last As Integer = _firstRow + CInt(parts(parts.Length - 1)) - 1
                    Return New Range(_worksheet, first, 1, last, MaxColumn, True)
                End If
                Throw New ArgumentException("Give both the row and the column of the cell.", NameOf(ColumnIndex))
            End Get
        End Property

        ''' <summary>
        ''' The value of the block's first cell (Nothing when empty, Double for numbers, String for
        ''' text, Boolean, Date). Setting it writes the value into every cell of the block.
        ''' </summary>
        Public Property Value As Object
            Get
                Return ToObject(_worksheet.Sheet.Cell(_firstRow, _firstColumn).Value)
            End Get
            Set(ByVal value As Object)
                Dim cellValue As XLCellValue = ToCellValue(value)
                For Each cell In UsedPart().Cells(False)
                    cell.Value = cellValue
                Next
            End Set
        End Property

        ''' <summary>
        ''' Copies the block to Destination (a range; its first cell is where the copy starts):
        ''' values, formulas, styles and the merged cells inside the block, and for whole rows also
        ''' the row heights. What was at the destination is overwritten.
        ''' </summary>
        Public Sub Copy(Optional ByVal Destination As Object = Nothing)
            Dim target As Range = TryCast(Destination, Range)
            If target Is Nothing Then Throw New NotSupportedException("Copying to the clipboard is not supported; give a destination range.")
            Dim source As IXLRange = UsedPart()
            Dim targetSheet As IXLWorksheet = target._worksheet.Sheet
            Dim targetRow As Integer = target._firstRow
            Dim targetColumn As Integer = If(_wholeRows, 1, target._firstColumn)
            targetSheet.Cell(targetRow, targetColumn).CopyFrom(source)
            If _wholeRows Then
                For r As Integer = 0 To _lastRow - _firstRow
                    Dim sourceRow = _worksheet.Sheet.Row(_firstRow + r)
                    If sourceRow.Height <> targetSheet.Row(targetRow + r).Height Then targetSheet.Row(targetRow + r).Height = sourceRow.Height
                Next
            End If
        End Sub

        ''' <summary>Empties the block's cells and removes their formats and merges.</summary>
        Public Sub Clear()
            UsedPart().Clear(XLClearOptions.All)
        End Sub

        ''' <summary>ClosedXML's cell value as the value Excel hands to a caller.</summary>
        Private Shared Function ToObject(ByVal value As XLCellValue) As Object
            Select Case value.Type
                Case XLDataType.Blank : Return Nothing
                Case XLDataType.Boolean : Return value.GetBoolean()
                Case XLDataType.Number : Return value.GetNumber()
                Case XLDataType.Text : Return value.GetText()
                Case XLDataType.DateTime : Return value.GetDateTime()
                Case XLDataType.TimeSpan : Return value.GetTimeSpan().TotalDays
                Case Else : Return value.ToString(CultureInfo.InvariantCulture)
            End Select
        End Function

        ''' <summary>
        ''' A caller's value as a cell value. Nothing and "" leave the cell empty. Text that reads as
        ''' a plain number (in the invariant or the current culture) is stored as that number, as
        ''' Excel stores typed text, except when the number would lose digits: a leading zero
        ''' ("0123", as in national codes) or more than 15 digits keep it as text.
        ''' </summary>
        Friend Shared Function ToCellValue(ByVal value As Object) As XLCellValue
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Blank.Value
            If TypeOf value Is String Then
                Dim text As String = CStr(value)
                If text.Length = 0 Then Return Blank.Value
                Dim number As Double
                If KeepsDigits(text) AndAlso (Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, number) OrElse
                                              Double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, number)) Then
                    Return number
                End If
                Return text
            End If
            Return XLCellValue.FromObject(value, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function KeepsDigits(ByVal text As String) As Boolean
            Dim t As String = text.Trim().TrimStart("-"c, "+"c)
            If t.Length > 1 AndAlso t(0) = "0"c AndAlso Char.IsDigit(t(1)) Then Return False
            Return t.Count(Function(c) Char.IsDigit(c)) <= 15
        End Function

    End Class

End Namespace
