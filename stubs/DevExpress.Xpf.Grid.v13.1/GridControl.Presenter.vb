' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Grid): the link between the grid and its drawn rows.

Namespace DevExpress.Xpf.Grid
    Partial Public Class GridControl
        Public Property Presenter As GridPresenter

        Protected Overrides Sub OnRowsInvalidated()
            If Presenter IsNot Nothing Then Presenter.Dispatcher.BeginInvoke(New Action(AddressOf Presenter.ShowRows), Windows.Threading.DispatcherPriority.DataBind)
        End Sub

        ''' The columns are drawn again: a column shown or hidden, the view's editing, search panel or filter row changed.
        Friend Sub RefreshColumns()
            InvalidateRows()
            If Presenter IsNot Nothing Then Presenter.Rebuild()
        End Sub

        Protected Overrides Sub OnCurrentShown()
            If Presenter IsNot Nothing Then Presenter.ShowCurrent()
        End Sub

        Public Sub ScrollRowIntoView(rowHandle As Integer)
            Dim row As Object = GetRow(rowHandle)
            If Presenter IsNot Nothing AndAlso row IsNot Nothing Then Presenter.ScrollIntoView(row)
        End Sub
    End Class
End Namespace
