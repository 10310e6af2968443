' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Grid): how the stand-in grid draws itself, a WPF DataGrid
' over the grid's shown rows, with the grid's columns; its edits go through TableView.CommitCellValue.
Imports System.Globalization

Namespace DevExpress.Xpf.Grid
    Public Class GridPresenter
        Inherits DataGrid

        Public Shared ReadOnly GridTemplate As ControlTemplate = MakeTemplate()

        Private Shared Function MakeTemplate() As ControlTemplate
            Dim border As New FrameworkElementFactory(GetType(System.Windows.Controls.Border))
            border.SetValue(System.Windows.Controls.Border.BorderBrushProperty, New TemplateBindingExtension(Control.BorderBrushProperty))
            border.SetValue(System.Windows.Controls.Border.BorderThicknessProperty, New TemplateBindingExtension(Control.BorderThicknessProperty))
            border.SetValue(System.Windows.Controls.Border.BackgroundProperty, New TemplateBindingExtension(Control.BackgroundProperty))
            border.AppendChild(New FrameworkElementFactory(GetType(GridPresenter), "PART_Rows"))
            Return New ControlTemplate(GetType(GridControl)) With {.VisualTree = border}
        End Function

        Private _grid As GridControl
        Private _syncing As Boolean

        Public Sub New()
            AutoGenerateColumns = False
            CanUserAddRows = False
            CanUserDeleteRows = False
            SelectionUnit = DataGridSelectionUnit.FullRow
            SelectionMode = DataGridSelectionMode.Single
            AddHandler Loaded, AddressOf OnLoadedPresenter
        End Sub

        Private Sub OnLoadedPresenter(sender As Object, e As RoutedEventArgs)
            Dim g As GridControl = TryCast(TemplatedParent, GridControl)
            If g Is _grid Then Return
            _grid = g
            If _grid Is Nothing Then Return
            AddHandler _grid.Columns.CollectionChanged, Sub(s, a) Rebuild()
            _grid.Presenter = Me
            Rebuild()
        End Sub

        ''' Builds the columns and shows the rows again.
        Friend Sub Rebuild()
            If _grid Is Nothing Then Return
            _syncing = True
            Try
                Columns.Clear()
                Dim view As TableView = TryCast(_grid.View, TableView)
                For Each c As GridColumn In _grid.Columns.Where(Function(x) x.Visible).OrderBy(Function(x) If(x.VisibleIndex < 0, Integer.MaxValue, x.VisibleIndex))
                    Dim path As String = If(String.IsNullOrEmpty(c.FieldName), ".", "[" & c.FieldName & "]")
                    Dim b As Binding
                    If TypeOf c.Binding Is Binding Then
                        b = CType(c.Binding, Binding)
                    Else
                        b = New Binding(path) With {.Mode = BindingMode.OneWay}
                    End If
                    If c.EditSettings IsNot Nothing AndAlso Not String.IsNullOrEmpty(c.EditSettings.DisplayFormat) AndAlso b.StringFormat Is Nothing AndAlso Not TypeOf c.Binding Is Binding Then
                        Dim fmt As String = c.EditSettings.DisplayFormat
                        b.StringFormat = If(fmt.Contains("{"), fmt, "{0:" & fmt & "}")
                    End If
                    Dim col As DataGridColumn
                    If c.CellTemplate IsNot Nothing Then
                        col = New DataGridTemplateColumn() With {.CellTemplate = c.CellTemplate}
                    Else
                        col = New DataGridTextColumn() With {.Binding = b}
                    End If
                    col.Header = c.Header
                    col.IsReadOnly = c.ReadOnly OrElse Not c.AllowEditing OrElse (view IsNot Nothing AndAlso Not view.AllowEditing)
                    col.Width = c.Width
                    col.MinWidth = c.MinWidth
                    If Not Double.IsInfinity(c.MaxWidth) Then col.MaxWidth = c.MaxWidth
                    col.CanUserSort = False
                    Columns.Add(col)
                Next
                ItemsSource = _grid.GetRows()
                SelectedItem = _grid.CurrentItem
            Finally
                _syncing = False
            End Try
        End Sub

        Friend Sub ShowRows()
            If _grid Is Nothing Then Return
            _syncing = True
            Try
                ItemsSource = _grid.GetRows()
                SelectedItem = _grid.CurrentItem
            Finally
                _syncing = False
            End Try
        End Sub

        Friend Sub ShowCurrent()
            If _grid Is Nothing OrElse _syncing Then Return
            _syncing = True
            Try
                SelectedItem = _grid.CurrentItem
                If SelectedItem IsNot Nothing Then ScrollIntoView(SelectedItem)
            Finally
                _syncing = False
            End Try
        End Sub

        Public Function GetRowElement(row As Object) As FrameworkElement
            If row Is Nothing Then Return Nothing
            Return TryCast(ItemContainerGenerator.ContainerFromItem(row), FrameworkElement)
        End Function

        Protected Overrides Sub OnSelectionChanged(e As SelectionChangedEventArgs)
            MyBase.OnSelectionChanged(e)
            If _syncing OrElse _grid Is Nothing OrElse _grid.View Is Nothing Then Return
            _syncing = True
            Try
                _grid.View.FocusedRowHandle = _grid.FindRowHandle(SelectedItem)
            Finally
                _syncing = False
            End Try
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If _grid Is Nothing OrElse CurrentColumn Is Nothing Then Return
            Dim i As Integer = Columns.IndexOf(CurrentColumn)
            Dim shown = _grid.Columns.Where(Function(x) x.Visible).OrderBy(Function(x) If(x.VisibleIndex < 0, Integer.MaxValue, x.VisibleIndex)).ToList()
            If i >= 0 AndAlso i < shown.Count Then _grid.CurrentColumn = shown(i)
        End Sub

        Protected Overrides Sub OnCellEditEnding(e As DataGridCellEditEndingEventArgs)
            MyBase.OnCellEditEnding(e)
            If e.EditAction <> DataGridEditAction.Commit OrElse _grid Is Nothing OrElse _grid.View Is Nothing Then Return
            Dim box As TextBox = TryCast(e.EditingElement, TextBox)
            If box Is Nothing Then Return
            Dim shown = _grid.Columns.Where(Function(x) x.Visible).OrderBy(Function(x) If(x.VisibleIndex < 0, Integer.MaxValue, x.VisibleIndex)).ToList()
            Dim i As Integer = Columns.IndexOf(e.Column)
            If i < 0 OrElse i >= shown.Count Then Return
            Dim h As Integer = _grid.FindRowHandle(e.Row.Item)
            Dim value As Object = box.Text
            Dim old As Object = _grid.GetCellValue(h, shown(i))
            If old IsNot Nothing AndAlso Not TypeOf old Is DBNull AndAlso Not TypeOf old Is String Then
                Try
                    value = Convert.ChangeType(box.Text, old.GetType(), CultureInfo.CurrentCulture)
                Catch ex As Exception
                End Try
            End If
            If Not _grid.View.CommitCellValue(h, shown(i), value) Then e.Cancel = True
        End Sub

        ' Keys and mouse clicks also reach handlers attached to the view.
        Protected Overrides Sub OnPreviewKeyDown(e As KeyEventArgs)
            Forward(e, Keyboard.PreviewKeyDownEvent)
            If Not e.Handled Then MyBase.OnPreviewKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            Forward(e, Keyboard.KeyDownEvent)
            If Not e.Handled Then MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseButtonEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If _grid Is Nothing OrElse _grid.View Is Nothing Then Return
            Dim a As New MouseButtonEventArgs(e.MouseDevice, e.Timestamp, e.ChangedButton) With {.RoutedEvent = Control.MouseDoubleClickEvent, .Source = _grid.View}
            _grid.View.RaiseEvent(a)
        End Sub

        Private Sub Forward(e As KeyEventArgs, ev As RoutedEvent)
            If _grid Is Nothing OrElse _grid.View Is Nothing OrElse e.InputSource Is Nothing Then Return
            Dim a As New KeyEventArgs(e.KeyboardDevice, e.InputSource, e.Timestamp, e.Key) With {.RoutedEvent = ev, .Source = _grid.View}
            _grid.View.RaiseEvent(a)
            If a.Handled Then e.Handled = True
        End Sub
    End Class
End Namespace
