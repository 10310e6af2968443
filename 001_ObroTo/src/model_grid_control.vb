Imports DevExpress.Xpf.Grid

Module model_grid_control


    Public Function jam_grid_control(ByVal grid As GridControl, ByVal col As String) As Double
        Dim jam As Double = 0
        ' Only currently visible rows are summed; an empty grid gives 0.
        For t = 0 To grid.VisibleRowCount - 1
            Dim h As Integer = grid.GetRowHandleByVisibleIndex(t)
            If Not grid.IsGroupRowHandle(h) Then jam += grid.GetCellValue(h, col)
        Next
        Return jam
    End Function

    ''' <summary>
    ''' Puts an edited cell back to its old text (NULL when it was empty) and redraws the row. It
    ''' writes through the row's DataRowView: SetCellValue would raise CellValueChanged, and the
    ''' screen's handler would save the cell again.
    ''' </summary>
    Public Sub bargasht_cell(ByVal grid As GridControl, ByVal row_handle As Integer, ByVal col As String, ByVal old_value As String)
        CType(grid.GetRow(row_handle), DataRowView)(col) = If(old_value = "", DBNull.Value, CObj(old_value))
        grid.RefreshRow(row_handle)
    End Sub

End Module
