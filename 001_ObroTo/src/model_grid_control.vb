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

End Module
