' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Grid): the table view of a grid: focused row, editing events, row commands and export.

Imports System.Globalization
Namespace DevExpress.Xpf.Grid
    Public MustInherit Class DataViewBase
        Inherits Control
        Public Shared ReadOnly FocusedRowHandleProperty As DependencyProperty = DependencyProperty.Register("FocusedRowHandle", GetType(Integer), GetType(DataViewBase), New FrameworkPropertyMetadata(DataControlBase.InvalidRowHandle, AddressOf FocusedRowHandleChangedCallback))
        Public Property FocusedRowHandle As Integer
            Get
                Return CType(GetValue(FocusedRowHandleProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(FocusedRowHandleProperty, value)
            End Set
        End Property
        Private Shared Sub FocusedRowHandleChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, DataViewBase).OnFocusedRowHandleChanged(e)
        End Sub
        Public Shared ReadOnly AllowEditingProperty As DependencyProperty = DependencyProperty.Register("AllowEditing", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(True, AddressOf RedrawCallback))
        Public Property AllowEditing As Boolean
            Get
                Return CType(GetValue(AllowEditingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowEditingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly NavigationStyleProperty As DependencyProperty = DependencyProperty.Register("NavigationStyle", GetType(GridViewNavigationStyle), GetType(DataViewBase), New FrameworkPropertyMetadata(GridViewNavigationStyle.Cell))
        Public Property NavigationStyle As GridViewNavigationStyle
            Get
                Return CType(GetValue(NavigationStyleProperty), GridViewNavigationStyle)
            End Get
            Set(value As GridViewNavigationStyle)
                SetValue(NavigationStyleProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowSearchPanelModeProperty As DependencyProperty = DependencyProperty.Register("ShowSearchPanelMode", GetType(ShowSearchPanelMode), GetType(DataViewBase), New FrameworkPropertyMetadata(CType(Nothing, ShowSearchPanelMode), AddressOf RedrawCallback))
        Public Property ShowSearchPanelMode As ShowSearchPanelMode
            Get
                Return CType(GetValue(ShowSearchPanelModeProperty), ShowSearchPanelMode)
            End Get
            Set(value As ShowSearchPanelMode)
                SetValue(ShowSearchPanelModeProperty, value)
            End Set
        End Property
        Public Shared ReadOnly SearchStringProperty As DependencyProperty = DependencyProperty.Register("SearchString", GetType(String), GetType(DataViewBase), New FrameworkPropertyMetadata(Nothing, AddressOf SearchStringChangedCallback))
        Public Property SearchString As String
            Get
                Return CType(GetValue(SearchStringProperty), String)
            End Get
            Set(value As String)
                SetValue(SearchStringProperty, value)
            End Set
        End Property
        Private Shared Sub SearchStringChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, DataViewBase).OnSearchStringChanged(e)
        End Sub
        Public Shared ReadOnly SearchColumnsProperty As DependencyProperty = DependencyProperty.Register("SearchColumns", GetType(String), GetType(DataViewBase), New FrameworkPropertyMetadata(Nothing))
        Public Property SearchColumns As String
            Get
                Return CType(GetValue(SearchColumnsProperty), String)
            End Get
            Set(value As String)
                SetValue(SearchColumnsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly SearchColorProperty As DependencyProperty = DependencyProperty.Register("SearchColor", GetType(Brush), GetType(DataViewBase), New FrameworkPropertyMetadata(Nothing))
        Public Property SearchColor As Brush
            Get
                Return CType(GetValue(SearchColorProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(SearchColorProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowSearchPanelFindButtonProperty As DependencyProperty = DependencyProperty.Register("ShowSearchPanelFindButton", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ShowSearchPanelFindButton As Boolean
            Get
                Return CType(GetValue(ShowSearchPanelFindButtonProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowSearchPanelFindButtonProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowSearchPanelCloseButtonProperty As DependencyProperty = DependencyProperty.Register("ShowSearchPanelCloseButton", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(True))
        Public Property ShowSearchPanelCloseButton As Boolean
            Get
                Return CType(GetValue(ShowSearchPanelCloseButtonProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowSearchPanelCloseButtonProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowSearchPanelNavigationButtonsProperty As DependencyProperty = DependencyProperty.Register("ShowSearchPanelNavigationButtons", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ShowSearchPanelNavigationButtons As Boolean
            Get
                Return CType(GetValue(ShowSearchPanelNavigationButtonsProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowSearchPanelNavigationButtonsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowFilterPanelModeProperty As DependencyProperty = DependencyProperty.Register("ShowFilterPanelMode", GetType(ShowFilterPanelMode), GetType(DataViewBase), New FrameworkPropertyMetadata(CType(Nothing, ShowFilterPanelMode)))
        Public Property ShowFilterPanelMode As ShowFilterPanelMode
            Get
                Return CType(GetValue(ShowFilterPanelModeProperty), ShowFilterPanelMode)
            End Get
            Set(value As ShowFilterPanelMode)
                SetValue(ShowFilterPanelModeProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowSortingProperty As DependencyProperty = DependencyProperty.Register("AllowSorting", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(True))
        Public Property AllowSorting As Boolean
            Get
                Return CType(GetValue(AllowSortingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowSortingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowGroupingProperty As DependencyProperty = DependencyProperty.Register("AllowGrouping", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(True))
        Public Property AllowGrouping As Boolean
            Get
                Return CType(GetValue(AllowGroupingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowGroupingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowColumnFilteringProperty As DependencyProperty = DependencyProperty.Register("AllowColumnFiltering", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(True))
        Public Property AllowColumnFiltering As Boolean
            Get
                Return CType(GetValue(AllowColumnFilteringProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowColumnFilteringProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowFilterEditorsProperty As DependencyProperty = DependencyProperty.Register("AllowFilterEditors", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(True))
        Public Property AllowFilterEditors As Boolean
            Get
                Return CType(GetValue(AllowFilterEditorsProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowFilterEditorsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowColumnMovingProperty As DependencyProperty = DependencyProperty.Register("AllowColumnMoving", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(True))
        Public Property AllowColumnMoving As Boolean
            Get
                Return CType(GetValue(AllowColumnMovingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowColumnMovingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowMoveColumnToDropAreaProperty As DependencyProperty = DependencyProperty.Register("AllowMoveColumnToDropArea", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(True))
        Public Property AllowMoveColumnToDropArea As Boolean
            Get
                Return CType(GetValue(AllowMoveColumnToDropAreaProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowMoveColumnToDropAreaProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowColumnHeadersProperty As DependencyProperty = DependencyProperty.Register("ShowColumnHeaders", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(True))
        Public Property ShowColumnHeaders As Boolean
            Get
                Return CType(GetValue(ShowColumnHeadersProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowColumnHeadersProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowTotalSummaryProperty As DependencyProperty = DependencyProperty.Register("ShowTotalSummary", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ShowTotalSummary As Boolean
            Get
                Return CType(GetValue(ShowTotalSummaryProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowTotalSummaryProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowFixedTotalSummaryProperty As DependencyProperty = DependencyProperty.Register("ShowFixedTotalSummary", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ShowFixedTotalSummary As Boolean
            Get
                Return CType(GetValue(ShowFixedTotalSummaryProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowFixedTotalSummaryProperty, value)
            End Set
        End Property
        Public Shared ReadOnly FadeSelectionOnLostFocusProperty As DependencyProperty = DependencyProperty.Register("FadeSelectionOnLostFocus", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(True))
        Public Property FadeSelectionOnLostFocus As Boolean
            Get
                Return CType(GetValue(FadeSelectionOnLostFocusProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(FadeSelectionOnLostFocusProperty, value)
            End Set
        End Property
        Public Shared ReadOnly EnableImmediatePostingProperty As DependencyProperty = DependencyProperty.Register("EnableImmediatePosting", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property EnableImmediatePosting As Boolean
            Get
                Return CType(GetValue(EnableImmediatePostingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(EnableImmediatePostingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowCascadeUpdateProperty As DependencyProperty = DependencyProperty.Register("AllowCascadeUpdate", GetType(Boolean), GetType(DataViewBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property AllowCascadeUpdate As Boolean
            Get
                Return CType(GetValue(AllowCascadeUpdateProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowCascadeUpdateProperty, value)
            End Set
        End Property
        Public Shared ReadOnly UseLightweightTemplatesProperty As DependencyProperty = DependencyProperty.Register("UseLightweightTemplates", GetType(UseLightweightTemplates), GetType(DataViewBase), New FrameworkPropertyMetadata(CType(Nothing, UseLightweightTemplates)))
        Public Property UseLightweightTemplates As UseLightweightTemplates
            Get
                Return CType(GetValue(UseLightweightTemplatesProperty), UseLightweightTemplates)
            End Get
            Set(value As UseLightweightTemplates)
                SetValue(UseLightweightTemplatesProperty, value)
            End Set
        End Property
        Public Shared ReadOnly FocusedRowProperty As DependencyProperty = DependencyProperty.Register("FocusedRow", GetType(Object), GetType(DataViewBase), New FrameworkPropertyMetadata(Nothing))
        Public Property FocusedRow As Object
            Get
                Return CType(GetValue(FocusedRowProperty), Object)
            End Get
            Set(value As Object)
                SetValue(FocusedRowProperty, value)
            End Set
        End Property
        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event CellValueChanging As CellValueChangedEventHandler
        Public Event InitNewRow As InitNewRowEventHandler
        Public Event InvalidRowException As InvalidRowExceptionEventHandler
        Public Event RowUpdated As RowEventHandler
        Public Event ValidateCell As GridCellValidationEventHandler
        Public Event ValidateRow As GridRowValidationEventHandler
        Public Event FocusedRowHandleChanged As FocusedRowHandleChangedEventHandler
        Public Event CurrentColumnChanged As CurrentColumnChangedEventHandler
        Public Event ShownEditor As RoutedEventHandler
        Private _grid As GridControl
        Private ReadOnly _rowCellMenu As New ObservableCollection(Of Object)
        Private ReadOnly _formatConditions As New ObservableCollection(Of FormatCondition)

        Public Property Grid As GridControl
            Get
                Return _grid
            End Get
            Friend Set(value As GridControl)
                _grid = value
            End Set
        End Property

        Public ReadOnly Property RowCellMenuCustomizations As ObservableCollection(Of Object)
            Get
                Return _rowCellMenu
            End Get
        End Property

        Public ReadOnly Property FormatConditions As ObservableCollection(Of FormatCondition)
            Get
                Return _formatConditions
            End Get
        End Property

        ''' The editor of the cell open for editing (the drawn grid's edit box), Nothing while no cell is open.
        Public ReadOnly Property ActiveEditor As Control
            Get
                If _grid Is Nothing OrElse _grid.Presenter Is Nothing Then Return Nothing
                Return _grid.Presenter.EditingElement
            End Get
        End Property

        Public ReadOnly Property DataRowCount As Integer
            Get
                If _grid Is Nothing Then Return 0
                Return _grid.VisibleRowCount
            End Get
        End Property

        Protected Overridable Sub OnFocusedRowHandleChanged(e As DependencyPropertyChangedEventArgs)
            RaiseEvent FocusedRowHandleChanged(Me, New FocusedRowHandleChangedEventArgs(CInt(e.OldValue), CInt(e.NewValue)))
            If _grid IsNot Nothing Then
                FocusedRow = _grid.GetRow(CInt(e.NewValue))
                _grid.OnFocusedRowMoved(CInt(e.NewValue))
            End If
        End Sub

        Protected Overridable Sub OnSearchStringChanged(e As DependencyPropertyChangedEventArgs)
            If _grid IsNot Nothing Then _grid.RefreshData()
        End Sub

        ''' After the rows change, the focus stays on the same row object where it can.
        Friend Sub SyncFocusedRow()
            If _grid Is Nothing Then Return
            Dim h As Integer = _grid.FindRowHandle(_grid.CurrentItem)
            If h <> FocusedRowHandle Then FocusedRowHandle = h
        End Sub

        ''' Focuses the first row; when the handle stays the same, the row behind it is taken up all the same.
        Friend Sub FocusFirstRow()
            If _grid Is Nothing Then Return
            Dim h As Integer = If(_grid.VisibleRowCount > 0, 0, DataControlBase.InvalidRowHandle)
            If h <> FocusedRowHandle Then
                FocusedRowHandle = h
            Else
                FocusedRow = _grid.GetRow(h)
                _grid.OnFocusedRowMoved(h)
            End If
        End Sub

        ''' Editing, the search panel and the filter row change how the grid is drawn.
        Friend Shared Sub RedrawCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim v As DataViewBase = CType(d, DataViewBase)
            If v.Grid IsNot Nothing Then v.Grid.RefreshColumns()
        End Sub

        Friend Sub RaiseCurrentColumnChanged(e As CurrentColumnChangedEventArgs)
            RaiseEvent CurrentColumnChanged(Me, e)
        End Sub

        Friend Sub RaiseCellValueChanged(rowHandle As Integer, row As Object, column As GridColumn, value As Object, oldValue As Object)
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, row, column, value, oldValue))
        End Sub

        Public Sub MoveFocusedRow(rowHandle As Integer)
            FocusedRowHandle = rowHandle
        End Sub

        Public Sub MoveFirstRow()
            If _grid IsNot Nothing AndAlso _grid.VisibleRowCount > 0 Then FocusedRowHandle = 0
        End Sub

        Public Sub MoveLastRow()
            If _grid IsNot Nothing AndAlso _grid.VisibleRowCount > 0 Then FocusedRowHandle = _grid.VisibleRowCount - 1
        End Sub

        ''' Rows that one screen of the grid shows.
        Private Function PageRowCount() As Integer
            If _grid IsNot Nothing AndAlso _grid.Presenter IsNot Nothing Then
                Dim sv As ScrollViewer = FindScrollViewer(_grid.Presenter)
                If sv IsNot Nothing AndAlso sv.ViewportHeight >= 1 Then Return CInt(Math.Floor(sv.ViewportHeight))
            End If
            Return 1
        End Function

        Private Shared Function FindScrollViewer(d As DependencyObject) As ScrollViewer
            If TypeOf d Is ScrollViewer Then Return CType(d, ScrollViewer)
            For i As Integer = 0 To VisualTreeHelper.GetChildrenCount(d) - 1
                Dim r As ScrollViewer = FindScrollViewer(VisualTreeHelper.GetChild(d, i))
                If r IsNot Nothing Then Return r
            Next
            Return Nothing
        End Function

        Public Sub MoveNextPage()
            If _grid Is Nothing OrElse _grid.VisibleRowCount = 0 Then Return
            FocusedRowHandle = Math.Min(_grid.VisibleRowCount - 1, Math.Max(0, FocusedRowHandle) + PageRowCount())
        End Sub

        Public Sub MovePrevPage()
            If _grid Is Nothing OrElse _grid.VisibleRowCount = 0 Then Return
            FocusedRowHandle = Math.Max(0, FocusedRowHandle - PageRowCount())
        End Sub

        Public Sub MoveNextRow()
            If _grid IsNot Nothing AndAlso FocusedRowHandle + 1 < _grid.VisibleRowCount Then FocusedRowHandle += 1
        End Sub

        Public Sub MovePrevRow()
            If FocusedRowHandle > 0 Then FocusedRowHandle -= 1
        End Sub

        ''' Removes a row from the source: a DataRowView is deleted, a list item removed.
        Public Sub DeleteRow(rowHandle As Integer)
            If _grid Is Nothing Then Return
            Dim row As Object = _grid.GetRow(rowHandle)
            If row Is Nothing Then Return
            If TypeOf row Is DataRowView Then
                CType(row, DataRowView).Delete()
            Else
                Dim src As IList = _grid.GetSourceList()
                If Not src.IsReadOnly AndAlso Not src.IsFixedSize Then src.Remove(row)
            End If
            _grid.RefreshData()
            If _grid.VisibleRowCount = 0 Then
                FocusedRowHandle = DataControlBase.InvalidRowHandle
            Else
                FocusedRowHandle = Math.Min(rowHandle, _grid.VisibleRowCount - 1)
            End If
        End Sub

        ''' Sets a cell as the user's edit does: ValidateCell first, then the value, CellValueChanged and RowUpdated.
        Public Function CommitCellValue(rowHandle As Integer, column As GridColumn, value As Object) As Boolean
            If _grid Is Nothing OrElse column Is Nothing Then Return False
            Dim row As Object = _grid.GetRow(rowHandle)
            Dim oldValue As Object = _grid.GetCellValue(rowHandle, column)
            RaiseEvent CellValueChanging(Me, New CellValueChangedEventArgs(rowHandle, row, column, value, oldValue))
            Dim v As New GridCellValidationEventArgs(rowHandle, row, column, value)
            RaiseEvent ValidateCell(Me, v)
            If Not v.IsValid Then
                Dim inv As New InvalidRowExceptionEventArgs(rowHandle, row, Convert.ToString(v.ErrorContent), Nothing)
                RaiseEvent InvalidRowException(Me, inv)
                Return False
            End If
            Try
                DataControlBase.SetFieldValue(row, column.FieldName, v.Value)
            Catch ex As Exception
                Dim inv As New InvalidRowExceptionEventArgs(rowHandle, row, ex.Message, ex)
                RaiseEvent InvalidRowException(Me, inv)
                If inv.ExceptionMode = ExceptionMode.ThrowException Then Throw
                Return False
            End Try
            RaiseCellValueChanged(rowHandle, row, column, v.Value, oldValue)
            Dim rv As New GridRowValidationEventArgs(rowHandle, row)
            RaiseEvent ValidateRow(Me, rv)
            RaiseEvent RowUpdated(Me, New RowEventArgs(rowHandle, row))
            Return True
        End Function

        ''' Opens the focused cell for typing, then raises ShownEditor.
        Public Sub ShowEditor()
            If Not AllowEditing OrElse _grid Is Nothing OrElse _grid.Presenter Is Nothing Then Return
            If _grid.Presenter.OpenFocusedCell() Then RaiseEvent ShownEditor(Me, New RoutedEventArgs(Nothing, Me))
        End Sub

        Public Sub ShowEditor(selectAll As Boolean)
            ShowEditor()
        End Sub

        Public Sub ScrollIntoView(rowHandle As Integer)
            If _grid IsNot Nothing Then _grid.ScrollRowIntoView(rowHandle)
        End Sub

        Public Shadows Function Focus() As Boolean
            If _grid IsNot Nothing Then Return _grid.Focus()
            Return MyBase.Focus()
        End Function

        ''' Writes the visible columns of the shown rows, as the cells show them, to a SpreadsheetML workbook.
        Public Sub ExportToXls(filePath As String)
            If _grid Is Nothing Then Return
            Dim cols = _grid.Columns.Where(Function(c) c.Visible).OrderBy(Function(c) If(c.VisibleIndex < 0, Integer.MaxValue, c.VisibleIndex)).ToList()
            Dim rows As New List(Of Object())
            For h As Integer = 0 To _grid.VisibleRowCount - 1
                Dim hh As Integer = h
                rows.Add(cols.Select(Function(c) CObj(_grid.GetCellDisplayText(hh, c))).ToArray())
            Next
            DevExpress.Xpf.Core.SpreadsheetWriter.Write(filePath, cols.Select(Function(c) Convert.ToString(If(c.Header, c.FieldName))).ToList(), rows)
        End Sub

        Public Sub ExportToXlsx(filePath As String)
            ExportToXls(filePath)
        End Sub
    End Class

    Public Class GridViewBase
        Inherits DataViewBase
        Public Shared ReadOnly ShowGroupPanelProperty As DependencyProperty = DependencyProperty.Register("ShowGroupPanel", GetType(Boolean), GetType(GridViewBase), New FrameworkPropertyMetadata(True))
        Public Property ShowGroupPanel As Boolean
            Get
                Return CType(GetValue(ShowGroupPanelProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowGroupPanelProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowGroupedColumnsProperty As DependencyProperty = DependencyProperty.Register("ShowGroupedColumns", GetType(Boolean), GetType(GridViewBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ShowGroupedColumns As Boolean
            Get
                Return CType(GetValue(ShowGroupedColumnsProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowGroupedColumnsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowGroupFootersProperty As DependencyProperty = DependencyProperty.Register("ShowGroupFooters", GetType(Boolean), GetType(GridViewBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ShowGroupFooters As Boolean
            Get
                Return CType(GetValue(ShowGroupFootersProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowGroupFootersProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowMergingGroupsProperty As DependencyProperty = DependencyProperty.Register("AllowMergingGroups", GetType(Boolean), GetType(GridViewBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property AllowMergingGroups As Boolean
            Get
                Return CType(GetValue(AllowMergingGroupsProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowMergingGroupsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly GroupSummaryDisplayModeProperty As DependencyProperty = DependencyProperty.Register("GroupSummaryDisplayMode", GetType(GroupSummaryDisplayMode), GetType(GridViewBase), New FrameworkPropertyMetadata(CType(Nothing, GroupSummaryDisplayMode)))
        Public Property GroupSummaryDisplayMode As GroupSummaryDisplayMode
            Get
                Return CType(GetValue(GroupSummaryDisplayModeProperty), GroupSummaryDisplayMode)
            End Get
            Set(value As GroupSummaryDisplayMode)
                SetValue(GroupSummaryDisplayModeProperty, value)
            End Set
        End Property
    End Class

    Public Class TableView
        Inherits GridViewBase
        Public Shared ReadOnly AutoWidthProperty As DependencyProperty = DependencyProperty.Register("AutoWidth", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property AutoWidth As Boolean
            Get
                Return CType(GetValue(AutoWidthProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AutoWidthProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowHorizontalLinesProperty As DependencyProperty = DependencyProperty.Register("ShowHorizontalLines", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(True))
        <System.ComponentModel.TypeConverter(GetType(DefaultBooleanConverter))>
        Public Property ShowHorizontalLines As Boolean
            Get
                Return CType(GetValue(ShowHorizontalLinesProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowHorizontalLinesProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowVerticalLinesProperty As DependencyProperty = DependencyProperty.Register("ShowVerticalLines", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(True))
        <System.ComponentModel.TypeConverter(GetType(DefaultBooleanConverter))>
        Public Property ShowVerticalLines As Boolean
            Get
                Return CType(GetValue(ShowVerticalLinesProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowVerticalLinesProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AlternateRowBackgroundProperty As DependencyProperty = DependencyProperty.Register("AlternateRowBackground", GetType(Brush), GetType(TableView), New FrameworkPropertyMetadata(Nothing))
        Public Property AlternateRowBackground As Brush
            Get
                Return CType(GetValue(AlternateRowBackgroundProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(AlternateRowBackgroundProperty, value)
            End Set
        End Property
        Public Shared ReadOnly UseEvenRowBackgroundProperty As DependencyProperty = DependencyProperty.Register("UseEvenRowBackground", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property UseEvenRowBackground As Boolean
            Get
                Return CType(GetValue(UseEvenRowBackgroundProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(UseEvenRowBackgroundProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowAutoFilterRowProperty As DependencyProperty = DependencyProperty.Register("ShowAutoFilterRow", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, Boolean), AddressOf RedrawCallback))
        Public Property ShowAutoFilterRow As Boolean
            Get
                Return CType(GetValue(ShowAutoFilterRowProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowAutoFilterRowProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowCriteriaInAutoFilterRowProperty As DependencyProperty = DependencyProperty.Register("ShowCriteriaInAutoFilterRow", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ShowCriteriaInAutoFilterRow As Boolean
            Get
                Return CType(GetValue(ShowCriteriaInAutoFilterRowProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowCriteriaInAutoFilterRowProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowFixedColumnsProperty As DependencyProperty = DependencyProperty.Register("AllowFixedColumns", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(True))
        Public Property AllowFixedColumns As Boolean
            Get
                Return CType(GetValue(AllowFixedColumnsProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowFixedColumnsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowPerPixelScrollingProperty As DependencyProperty = DependencyProperty.Register("AllowPerPixelScrolling", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property AllowPerPixelScrolling As Boolean
            Get
                Return CType(GetValue(AllowPerPixelScrollingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowPerPixelScrollingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowResizingProperty As DependencyProperty = DependencyProperty.Register("AllowResizing", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(True))
        Public Property AllowResizing As Boolean
            Get
                Return CType(GetValue(AllowResizingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowResizingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowBestFitProperty As DependencyProperty = DependencyProperty.Register("AllowBestFit", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property AllowBestFit As Boolean
            Get
                Return CType(GetValue(AllowBestFitProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowBestFitProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowHorizontalScrollingVirtualizationProperty As DependencyProperty = DependencyProperty.Register("AllowHorizontalScrollingVirtualization", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(True))
        Public Property AllowHorizontalScrollingVirtualization As Boolean
            Get
                Return CType(GetValue(AllowHorizontalScrollingVirtualizationProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowHorizontalScrollingVirtualizationProperty, value)
            End Set
        End Property
        Public Shared ReadOnly NewItemRowPositionProperty As DependencyProperty = DependencyProperty.Register("NewItemRowPosition", GetType(NewItemRowPosition), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, NewItemRowPosition)))
        Public Property NewItemRowPosition As NewItemRowPosition
            Get
                Return CType(GetValue(NewItemRowPositionProperty), NewItemRowPosition)
            End Get
            Set(value As NewItemRowPosition)
                SetValue(NewItemRowPositionProperty, value)
            End Set
        End Property
        Public Shared ReadOnly EnableRowAnimationProperty As DependencyProperty = DependencyProperty.Register("EnableRowAnimation", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(True))
        Public Property EnableRowAnimation As Boolean
            Get
                Return CType(GetValue(EnableRowAnimationProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(EnableRowAnimationProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IndicatorWidthProperty As DependencyProperty = DependencyProperty.Register("IndicatorWidth", GetType(Double), GetType(TableView), New FrameworkPropertyMetadata(17.0))
        Public Property IndicatorWidth As Double
            Get
                Return CType(GetValue(IndicatorWidthProperty), Double)
            End Get
            Set(value As Double)
                SetValue(IndicatorWidthProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowIndicatorProperty As DependencyProperty = DependencyProperty.Register("ShowIndicator", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(True))
        Public Property ShowIndicator As Boolean
            Get
                Return CType(GetValue(ShowIndicatorProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowIndicatorProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowCheckBoxSelectorColumnProperty As DependencyProperty = DependencyProperty.Register("ShowCheckBoxSelectorColumn", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ShowCheckBoxSelectorColumn As Boolean
            Get
                Return CType(GetValue(ShowCheckBoxSelectorColumnProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowCheckBoxSelectorColumnProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowDefaultOrderBandsViewProperty As DependencyProperty = DependencyProperty.Register("ShowDefaultOrderBandsView", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ShowDefaultOrderBandsView As Boolean
            Get
                Return CType(GetValue(ShowDefaultOrderBandsViewProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowDefaultOrderBandsViewProperty, value)
            End Set
        End Property
        Public Shared ReadOnly FixedLineWidthProperty As DependencyProperty = DependencyProperty.Register("FixedLineWidth", GetType(Double), GetType(TableView), New FrameworkPropertyMetadata(2.0))
        Public Property FixedLineWidth As Double
            Get
                Return CType(GetValue(FixedLineWidthProperty), Double)
            End Get
            Set(value As Double)
                SetValue(FixedLineWidthProperty, value)
            End Set
        End Property
        Public Shared ReadOnly HorizontalScrollbarVisibilityProperty As DependencyProperty = DependencyProperty.Register("HorizontalScrollbarVisibility", GetType(ScrollBarVisibility), GetType(TableView), New FrameworkPropertyMetadata(ScrollBarVisibility.Auto))
        Public Property HorizontalScrollbarVisibility As ScrollBarVisibility
            Get
                Return CType(GetValue(HorizontalScrollbarVisibilityProperty), ScrollBarVisibility)
            End Get
            Set(value As ScrollBarVisibility)
                SetValue(HorizontalScrollbarVisibilityProperty, value)
            End Set
        End Property
        Public Shared ReadOnly VerticalScrollbarVisibilityProperty As DependencyProperty = DependencyProperty.Register("VerticalScrollbarVisibility", GetType(ScrollBarVisibility), GetType(TableView), New FrameworkPropertyMetadata(ScrollBarVisibility.Auto))
        Public Property VerticalScrollbarVisibility As ScrollBarVisibility
            Get
                Return CType(GetValue(VerticalScrollbarVisibilityProperty), ScrollBarVisibility)
            End Get
            Set(value As ScrollBarVisibility)
                SetValue(VerticalScrollbarVisibilityProperty, value)
            End Set
        End Property
        Public Shared ReadOnly DataRowTemplateProperty As DependencyProperty = DependencyProperty.Register("DataRowTemplate", GetType(DataTemplate), GetType(TableView), New FrameworkPropertyMetadata(Nothing))
        Public Property DataRowTemplate As DataTemplate
            Get
                Return CType(GetValue(DataRowTemplateProperty), DataTemplate)
            End Get
            Set(value As DataTemplate)
                SetValue(DataRowTemplateProperty, value)
            End Set
        End Property
        Public Shared ReadOnly DataRowCornerRadiusProperty As DependencyProperty = DependencyProperty.Register("DataRowCornerRadius", GetType(CornerRadius), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, CornerRadius)))
        Public Property DataRowCornerRadius As CornerRadius
            Get
                Return CType(GetValue(DataRowCornerRadiusProperty), CornerRadius)
            End Get
            Set(value As CornerRadius)
                SetValue(DataRowCornerRadiusProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IndentPanelModeProperty As DependencyProperty = DependencyProperty.Register("IndentPanelMode", GetType(IndentPanelMode), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, IndentPanelMode)))
        Public Property IndentPanelMode As IndentPanelMode
            Get
                Return CType(GetValue(IndentPanelModeProperty), IndentPanelMode)
            End Get
            Set(value As IndentPanelMode)
                SetValue(IndentPanelModeProperty, value)
            End Set
        End Property
        Public Shared ReadOnly EnterMoveNextColumnProperty As DependencyProperty = DependencyProperty.Register("EnterMoveNextColumn", GetType(Boolean), GetType(TableView), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property EnterMoveNextColumn As Boolean
            Get
                Return CType(GetValue(EnterMoveNextColumnProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(EnterMoveNextColumnProperty, value)
            End Set
        End Property
    End Class

End Namespace

