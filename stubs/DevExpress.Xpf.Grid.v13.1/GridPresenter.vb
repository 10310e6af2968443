' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Grid): how the stand-in grid draws itself, a WPF DataGrid
' over the grid's shown rows, with the grid's columns; its edits go through TableView.CommitCellValue.
' A cell shows the grid's display text (GetCellDisplayText, so CustomColumnDisplayText too); a column with
' CheckEditSettings is a check box column, one with ComboBoxEditSettings (or LookUpEditSettings) a combo box
' column over the settings' rows. Above the rows lies the search panel (the view's SearchString); with
' ShowAutoFilterRow each column header holds a filter box, and the boxes set the grid's FilterString.
Imports System.Globalization
Imports System.Windows.Controls.Primitives
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Editors.Settings

Namespace DevExpress.Xpf.Grid
    Public Class GridPresenter
        Inherits DataGrid

        Public Shared ReadOnly GridTemplate As ControlTemplate = MakeTemplate()

        Private Shared Function MakeTemplate() As ControlTemplate
            Dim border As New FrameworkElementFactory(GetType(System.Windows.Controls.Border))
            border.SetValue(System.Windows.Controls.Border.BorderBrushProperty, New TemplateBindingExtension(Control.BorderBrushProperty))
            border.SetValue(System.Windows.Controls.Border.BorderThicknessProperty, New TemplateBindingExtension(Control.BorderThicknessProperty))
            border.SetValue(System.Windows.Controls.Border.BackgroundProperty, New TemplateBindingExtension(Control.BackgroundProperty))
            Dim panel As New FrameworkElementFactory(GetType(DockPanel))
            Dim search As New FrameworkElementFactory(GetType(TextBox), "PART_Search")
            search.SetValue(DockPanel.DockProperty, Dock.Top)
            search.SetValue(UIElement.VisibilityProperty, Visibility.Collapsed)
            search.SetBinding(TextBox.TextProperty, New Binding("View.SearchString") With {.RelativeSource = RelativeSource.TemplatedParent, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
            panel.AppendChild(search)
            panel.AppendChild(New FrameworkElementFactory(GetType(GridPresenter), "PART_Rows"))
            border.AppendChild(panel)
            Return New ControlTemplate(GetType(GridControl)) With {.VisualTree = border}
        End Function

        Private _grid As GridControl
        Private _search As TextBox
        Private _syncing As Boolean
        Private ReadOnly _filters As New Dictionary(Of GridColumn, String)

        Public Sub New()
            AutoGenerateColumns = False
            CanUserAddRows = False
            CanUserDeleteRows = False
            SelectionUnit = DataGridSelectionUnit.FullRow
            SelectionMode = DataGridSelectionMode.Single
            ColumnHeaderStyle = New Style(GetType(DataGridColumnHeader))
            ColumnHeaderStyle.Setters.Add(New Setter(HorizontalContentAlignmentProperty, HorizontalAlignment.Stretch))
            AddHandler Loaded, AddressOf OnLoadedPresenter
        End Sub

        Private Sub OnLoadedPresenter(sender As Object, e As RoutedEventArgs)
            Dim g As GridControl = TryCast(TemplatedParent, GridControl)
            If g Is _grid Then Return
            _grid = g
            If _grid Is Nothing Then Return
            AddHandler _grid.Columns.CollectionChanged, Sub(s, a) Rebuild()
            _search = TryCast(_grid.Template.FindName("PART_Search", _grid), TextBox)
            If _search IsNot Nothing Then AddHandler _search.PreviewKeyDown, AddressOf OnSearchKey
            _grid.Presenter = Me
            Rebuild()
        End Sub

        ''' The grid's visible columns in their order.
        Private Function ShownColumns() As List(Of GridColumn)
            Return _grid.Columns.Where(Function(x) x.Visible).OrderBy(Function(x) If(x.VisibleIndex < 0, Integer.MaxValue, x.VisibleIndex)).ToList()
        End Function

        ''' Builds the columns, the search panel and the filter boxes, and shows the rows again.
        Friend Sub Rebuild()
            If _grid Is Nothing Then Return
            _syncing = True
            Try
                Columns.Clear()
                Dim view As TableView = TryCast(_grid.View, TableView)
                For Each c As GridColumn In ShownColumns()
                    Dim col As DataGridColumn = MakeColumn(c)
                    col.Header = If(view IsNot Nothing AndAlso view.ShowAutoFilterRow, FilterHeader(c), c.HeaderCaption)
                    col.IsReadOnly = c.ReadOnly OrElse Not c.AllowEditing OrElse (_grid.View IsNot Nothing AndAlso Not _grid.View.AllowEditing)
                    col.Width = c.Width
                    col.MinWidth = c.MinWidth
                    If Not Double.IsInfinity(c.MaxWidth) Then col.MaxWidth = c.MaxWidth
                    col.CanUserSort = False
                    Columns.Add(col)
                Next
                Dim mode As ShowSearchPanelMode = If(_grid.View Is Nothing, ShowSearchPanelMode.Never, _grid.View.ShowSearchPanelMode)
                If _search IsNot Nothing AndAlso (mode = ShowSearchPanelMode.Always OrElse mode = ShowSearchPanelMode.Never) Then _search.Visibility = If(mode = ShowSearchPanelMode.Always, Visibility.Visible, Visibility.Collapsed)
                ItemsSource = _grid.GetRows()
                SelectedItem = _grid.CurrentItem
            Finally
                _syncing = False
            End Try
        End Sub

        ''' The drawn column for a grid column, by its template, binding or edit settings.
        Private Function MakeColumn(c As GridColumn) As DataGridColumn
            If c.CellTemplate IsNot Nothing Then Return New DataGridTemplateColumn() With {.CellTemplate = c.CellTemplate}
            If TypeOf c.Binding Is Binding Then Return New DataGridTextColumn() With {.Binding = c.Binding}
            ' A column with no field (and no binding or template) holds no value: its cells are empty.
            If String.IsNullOrEmpty(c.FieldName) Then Return New DataGridTextColumn()
            Dim path As String = "[" & c.FieldName & "]"
            ' A OneWay binding would make the DataGrid hold the column read-only: the check box and combo box
            ' bindings are two-way in form only (HeldValue sends nothing back), and the text column's display
            ' binding is one-way by TextBlock's own default.
            Dim held As New Binding(path) With {.Converter = New HeldValue(TypeOf c.EditSettings Is CheckEditSettings)}
            If TypeOf c.EditSettings Is CheckEditSettings Then Return New DataGridCheckBoxColumn() With {.Binding = held, .IsThreeState = CType(c.EditSettings, CheckEditSettings).IsThreeState}
            Dim list As ComboBoxEditSettings = TryCast(c.EditSettings, ComboBoxEditSettings)
            If list IsNot Nothing Then
                Dim combo As New DataGridComboBoxColumn() With {.SelectedValueBinding = held, .DisplayMemberPath = list.DisplayMember, .SelectedValuePath = list.ValueMember}
                BindingOperations.SetBinding(combo, DataGridComboBoxColumn.ItemsSourceProperty, New Binding("ItemsSource") With {.Source = list, .Converter = New SettingsRows(list)})
                Return combo
            End If
            Dim value As New Binding(path) With {.Mode = BindingMode.OneWay}
            Dim text As New MultiBinding() With {.Converter = New CellText(_grid, c)}
            text.Bindings.Add(New Binding())
            text.Bindings.Add(value)
            Return New TextCellColumn() With {.Binding = text, .ValueBinding = value}
        End Function

        ''' The header with the column's caption over its filter box.
        Private Function FilterHeader(c As GridColumn) As Object
            Dim box As New TextBox() With {.Tag = c, .IsEnabled = c.AllowAutoFilter}
            If _filters.ContainsKey(c) Then box.Text = _filters(c)
            AddHandler box.TextChanged, AddressOf OnFilterTyped
            Dim header As New StackPanel()
            header.Children.Add(New TextBlock() With {.Text = Convert.ToString(c.HeaderCaption)})
            header.Children.Add(box)
            Return header
        End Function

        ''' The filter boxes together make the grid's FilterString.
        Private Sub OnFilterTyped(sender As Object, e As TextChangedEventArgs)
            Dim box As TextBox = CType(sender, TextBox)
            _filters(CType(box.Tag, GridColumn)) = box.Text.Trim()
            Dim parts As List(Of String) = _filters.Where(Function(p) p.Value <> "" AndAlso Not String.IsNullOrEmpty(p.Key.FieldName)).Select(Function(p) FilterOf(p.Key, p.Value)).ToList()
            _grid.FilterString = If(parts.Count = 0, Nothing, String.Join(" And ", parts))
        End Sub

        ''' A number for a column of numbers; else the text by the column's AutoFilterCondition (starting with it by default).
        Private Shared Function FilterOf(c As GridColumn, text As String) As String
            Dim field As String = "[" & c.FieldName & "]"
            Dim quoted As String = "'" & text.Replace("'", "''") & "'"
            Dim d As Decimal
            If c.FieldType IsNot GetType(String) AndAlso Decimal.TryParse(text, NumberStyles.Number, CultureInfo.CurrentCulture, d) Then Return field & " = " & d.ToString(CultureInfo.InvariantCulture)
            If c.AutoFilterCondition = AutoFilterCondition.Equals Then Return field & " = " & quoted
            Return If(c.AutoFilterCondition = AutoFilterCondition.Contains, "Contains(", "StartsWith(") & field & ", " & quoted & ")"
        End Function

        ''' Escape in the search panel clears it, then (unless it is always shown) hides it.
        Private Sub OnSearchKey(sender As Object, e As KeyEventArgs)
            If e.Key <> Key.Escape Then Return
            If _search.Text <> "" Then
                _search.Text = ""
            ElseIf _grid.View IsNot Nothing AndAlso _grid.View.ShowSearchPanelMode <> ShowSearchPanelMode.Always Then
                _search.Visibility = Visibility.Collapsed
                Focus()
            End If
            e.Handled = True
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
            Dim shown As List(Of GridColumn) = ShownColumns()
            If i >= 0 AndAlso i < shown.Count Then _grid.CurrentColumn = shown(i)
        End Sub

        ''' The edit box of the cell open for editing (the view's ActiveEditor), Nothing while none is open.
        Friend Property EditingElement As Control

        ''' With the view's EnableImmediatePosting a check box cell's edit ends as it opens: the click or Space
        ''' that opened it has toggled it, and CommitCell posts the value only when it changed.
        Protected Overrides Sub OnPreparingCellForEdit(e As DataGridPreparingCellForEditEventArgs)
            MyBase.OnPreparingCellForEdit(e)
            EditingElement = TryCast(e.EditingElement, Control)
            If TypeOf e.EditingElement Is CheckBox AndAlso _grid IsNot Nothing AndAlso _grid.View IsNot Nothing AndAlso _grid.View.EnableImmediatePosting Then
                Dispatcher.BeginInvoke(New Action(Sub() CommitEdit(DataGridEditingUnit.Cell, True)))
            End If
        End Sub

        ''' A real grid posts no value that did not change: a check box's state as the cell showed it, else the
        ''' same value (empty for empty).
        Private Shared Function Unchanged(old As Object, value As Object, check As Boolean) As Boolean
            If check Then Return Object.Equals(New HeldValue(True).ToShown(old, Nothing, Nothing, Nothing), value)
            If old Is Nothing OrElse TypeOf old Is DBNull Then Return value Is Nothing OrElse TypeOf value Is DBNull OrElse Convert.ToString(value) = ""
            Return old.Equals(value)
        End Function

        ''' Opens the view's focused row in the grid's current column (else the first one that takes edits).
        Friend Function OpenFocusedCell() As Boolean
            If _grid Is Nothing OrElse _grid.View Is Nothing Then Return False
            ShowRows()
            Dim row As Object = _grid.GetRow(_grid.View.FocusedRowHandle)
            Dim i As Integer = ShownColumns().IndexOf(_grid.CurrentColumn)
            Dim col As DataGridColumn = If(i >= 0 AndAlso i < Columns.Count, Columns(i), Columns.FirstOrDefault(Function(x) Not x.IsReadOnly))
            If row Is Nothing OrElse col Is Nothing Then Return False
            ScrollIntoView(row, col)
            CurrentCell = New DataGridCellInfo(row, col)
            Return BeginEdit()
        End Function

        ''' The edited value (a text box's text in the column's type, a check box's state, a combo box's
        ''' chosen value) goes to the grid through CommitCellValue; the cell's edit box is then let go.
        Protected Overrides Sub OnCellEditEnding(e As DataGridCellEditEndingEventArgs)
            MyBase.OnCellEditEnding(e)
            CommitCell(e)
            If Not e.Cancel Then EditingElement = Nothing
        End Sub

        Private Sub CommitCell(e As DataGridCellEditEndingEventArgs)
            If e.EditAction <> DataGridEditAction.Commit OrElse _grid Is Nothing OrElse _grid.View Is Nothing Then Return
            Dim shown As List(Of GridColumn) = ShownColumns()
            Dim i As Integer = Columns.IndexOf(e.Column)
            If i < 0 OrElse i >= shown.Count Then Return
            Dim h As Integer = _grid.FindRowHandle(e.Row.Item)
            Dim old As Object = _grid.GetCellValue(h, shown(i))
            Dim value As Object
            If TypeOf e.EditingElement Is CheckBox Then
                value = CType(e.EditingElement, CheckBox).IsChecked
            ElseIf TypeOf e.EditingElement Is ComboBox Then
                value = CType(e.EditingElement, ComboBox).SelectedValue
            ElseIf TypeOf e.EditingElement Is TextBox Then
                Dim box As TextBox = CType(e.EditingElement, TextBox)
                value = box.Text
                If old IsNot Nothing AndAlso Not TypeOf old Is DBNull AndAlso Not TypeOf old Is String Then
                    Try
                        value = Convert.ChangeType(box.Text, old.GetType(), CultureInfo.CurrentCulture)
                    Catch ex As Exception
                    End Try
                End If
            Else
                Return
            End If
            If Unchanged(old, value, TypeOf e.EditingElement Is CheckBox) Then Return
            If Not _grid.View.CommitCellValue(h, shown(i), value) Then e.Cancel = True
        End Sub

        ' Keys and mouse clicks also reach handlers attached to the view; Ctrl+F opens the search panel.
        Protected Overrides Sub OnPreviewKeyDown(e As KeyEventArgs)
            Forward(e, Keyboard.PreviewKeyDownEvent)
            If Not e.Handled AndAlso e.Key = Key.F AndAlso Keyboard.Modifiers = ModifierKeys.Control AndAlso _search IsNot Nothing AndAlso _grid.View IsNot Nothing AndAlso _grid.View.ShowSearchPanelMode <> ShowSearchPanelMode.Never Then
                _search.Visibility = Visibility.Visible
                _search.Focus()
                e.Handled = True
            End If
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

        ''' A text column whose cells show the display text and whose edit box starts from the value itself.
        Private Class TextCellColumn
            Inherits DataGridTextColumn
            Public Property ValueBinding As BindingBase
            Protected Overrides Function GenerateEditingElement(cell As DataGridCell, dataItem As Object) As FrameworkElement
                Dim box As FrameworkElement = MyBase.GenerateEditingElement(cell, dataItem)
                BindingOperations.SetBinding(box, TextBox.TextProperty, ValueBinding)
                Return box
            End Function
        End Class

        ''' A cell's text from its row and value (a value the row lacks counts as empty): the grid's display text for the column.
        Private Class CellText
            Implements IMultiValueConverter
            Private ReadOnly _grid As GridControl
            Private ReadOnly _column As GridColumn
            Public Sub New(grid As GridControl, column As GridColumn)
                _grid = grid
                _column = column
            End Sub
            Public Function ToText(values As Object(), targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
                Return _grid.DisplayTextOf(_column, _grid.FindRowHandle(values(0)), values(0), If(values(1) Is DependencyProperty.UnsetValue, Nothing, values(1)))
            End Function
            Public Function FromText(value As Object, targetTypes As Type(), parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
                Return Nothing
            End Function
        End Class

        ''' A cell value as a combo box takes it, or as a check box shows it (True, 1 or "True" is checked;
        ''' empty or no such value unchecked). Nothing goes back to the row: CommitCellValue does that.
        Private Class HeldValue
            Implements IValueConverter
            Private ReadOnly _check As Boolean
            Public Sub New(check As Boolean)
                _check = check
            End Sub
            Public Function ToShown(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
                If Not _check Then Return value
                Try
                    Return value IsNot Nothing AndAlso Not TypeOf value Is DBNull AndAlso CBool(value)
                Catch ex As InvalidCastException
                    Return False
                End Try
            End Function
            Public Function FromShown(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
                Return Binding.DoNothing
            End Function
        End Class

        ''' The rows a list column offers: its settings' ItemsSource, else their Items.
        Private Class SettingsRows
            Implements IValueConverter
            Private ReadOnly _settings As ComboBoxEditSettings
            Public Sub New(settings As ComboBoxEditSettings)
                _settings = settings
            End Sub
            Public Function ToRows(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
                Return LookUpEditBase.ItemListOf(value, _settings.Items)
            End Function
            Public Function FromRows(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
                Return Binding.DoNothing
            End Function
        End Class
    End Class
End Namespace
