' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Grid): the grid control. Rows come from ItemsSource (a DataView, DataTable or list), filtered by FilterString and the view's search text and sorted by the columns; a row handle is the row's index in that list.

Imports System.Globalization
Imports System.Text.RegularExpressions
Namespace DevExpress.Xpf.Grid
    Public MustInherit Class DataControlBase
        Inherits Control
        Public Shared ReadOnly ItemsSourceProperty As DependencyProperty = DependencyProperty.Register("ItemsSource", GetType(Object), GetType(DataControlBase), New FrameworkPropertyMetadata(Nothing, AddressOf ItemsSourceChangedCallback))
        Public Property ItemsSource As Object
            Get
                Return CType(GetValue(ItemsSourceProperty), Object)
            End Get
            Set(value As Object)
                SetValue(ItemsSourceProperty, value)
            End Set
        End Property
        Private Shared Sub ItemsSourceChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, DataControlBase).OnItemsSourceChanged(e)
        End Sub
        Public Shared ReadOnly CurrentItemProperty As DependencyProperty = DependencyProperty.Register("CurrentItem", GetType(Object), GetType(DataControlBase), New FrameworkPropertyMetadata(Nothing, AddressOf CurrentItemChangedCallback))
        Public Property CurrentItem As Object
            Get
                Return CType(GetValue(CurrentItemProperty), Object)
            End Get
            Set(value As Object)
                SetValue(CurrentItemProperty, value)
            End Set
        End Property
        Private Shared Sub CurrentItemChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, DataControlBase).OnCurrentItemChanged(e)
        End Sub
        Public Shared ReadOnly SelectedItemProperty As DependencyProperty = DependencyProperty.Register("SelectedItem", GetType(Object), GetType(DataControlBase), New FrameworkPropertyMetadata(Nothing, AddressOf SelectedItemChangedCallback))
        Public Property SelectedItem As Object
            Get
                Return CType(GetValue(SelectedItemProperty), Object)
            End Get
            Set(value As Object)
                SetValue(SelectedItemProperty, value)
            End Set
        End Property
        Private Shared Sub SelectedItemChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, DataControlBase).OnSelectedItemChanged(e)
        End Sub
        Public Shared ReadOnly CurrentColumnProperty As DependencyProperty = DependencyProperty.Register("CurrentColumn", GetType(GridColumn), GetType(DataControlBase), New FrameworkPropertyMetadata(CType(Nothing, GridColumn), AddressOf CurrentColumnChangedCallback))
        Public Property CurrentColumn As GridColumn
            Get
                Return CType(GetValue(CurrentColumnProperty), GridColumn)
            End Get
            Set(value As GridColumn)
                SetValue(CurrentColumnProperty, value)
            End Set
        End Property
        Private Shared Sub CurrentColumnChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, DataControlBase).OnCurrentColumnChanged(e)
        End Sub
        Public Shared ReadOnly FilterStringProperty As DependencyProperty = DependencyProperty.Register("FilterString", GetType(String), GetType(DataControlBase), New FrameworkPropertyMetadata(Nothing, AddressOf FilterStringChangedCallback))
        Public Property FilterString As String
            Get
                Return CType(GetValue(FilterStringProperty), String)
            End Get
            Set(value As String)
                SetValue(FilterStringProperty, value)
            End Set
        End Property
        Private Shared Sub FilterStringChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, DataControlBase).OnFilterStringChanged(e)
        End Sub
        Public Shared ReadOnly ViewProperty As DependencyProperty = DependencyProperty.Register("View", GetType(DataViewBase), GetType(DataControlBase), New FrameworkPropertyMetadata(CType(Nothing, DataViewBase), AddressOf ViewChangedCallback))
        Public Property View As DataViewBase
            Get
                Return CType(GetValue(ViewProperty), DataViewBase)
            End Get
            Set(value As DataViewBase)
                SetValue(ViewProperty, value)
            End Set
        End Property
        Private Shared Sub ViewChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, DataControlBase).OnViewChanged(e)
        End Sub
        Public Shared ReadOnly AutoGenerateColumnsProperty As DependencyProperty = DependencyProperty.Register("AutoGenerateColumns", GetType(AutoGenerateColumnsMode), GetType(DataControlBase), New FrameworkPropertyMetadata(CType(Nothing, AutoGenerateColumnsMode)))
        Public Property AutoGenerateColumns As AutoGenerateColumnsMode
            Get
                Return CType(GetValue(AutoGenerateColumnsProperty), AutoGenerateColumnsMode)
            End Get
            Set(value As AutoGenerateColumnsMode)
                SetValue(AutoGenerateColumnsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AutoPopulateColumnsProperty As DependencyProperty = DependencyProperty.Register("AutoPopulateColumns", GetType(Boolean), GetType(DataControlBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property AutoPopulateColumns As Boolean
            Get
                Return CType(GetValue(AutoPopulateColumnsProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AutoPopulateColumnsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly EnableSmartColumnsGenerationProperty As DependencyProperty = DependencyProperty.Register("EnableSmartColumnsGeneration", GetType(Boolean), GetType(DataControlBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property EnableSmartColumnsGeneration As Boolean
            Get
                Return CType(GetValue(EnableSmartColumnsGenerationProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(EnableSmartColumnsGenerationProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowBorderProperty As DependencyProperty = DependencyProperty.Register("ShowBorder", GetType(Boolean), GetType(DataControlBase), New FrameworkPropertyMetadata(True))
        Public Property ShowBorder As Boolean
            Get
                Return CType(GetValue(ShowBorderProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowBorderProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowLoadingPanelProperty As DependencyProperty = DependencyProperty.Register("ShowLoadingPanel", GetType(Boolean), GetType(DataControlBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ShowLoadingPanel As Boolean
            Get
                Return CType(GetValue(ShowLoadingPanelProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowLoadingPanelProperty, value)
            End Set
        End Property
        Public Shared ReadOnly SelectionModeProperty As DependencyProperty = DependencyProperty.Register("SelectionMode", GetType(MultiSelectMode), GetType(DataControlBase), New FrameworkPropertyMetadata(CType(Nothing, MultiSelectMode)))
        Public Property SelectionMode As MultiSelectMode
            Get
                Return CType(GetValue(SelectionModeProperty), MultiSelectMode)
            End Get
            Set(value As MultiSelectMode)
                SetValue(SelectionModeProperty, value)
            End Set
        End Property
        Public Shared ReadOnly HeaderProperty As DependencyProperty = DependencyProperty.Register("Header", GetType(Object), GetType(DataControlBase), New FrameworkPropertyMetadata(Nothing))
        Public Property Header As Object
            Get
                Return CType(GetValue(HeaderProperty), Object)
            End Get
            Set(value As Object)
                SetValue(HeaderProperty, value)
            End Set
        End Property
        Public Event SelectedItemChanged As SelectedItemChangedEventHandler
        Public Event CurrentItemChanged As CurrentItemChangedEventHandler
        Public Event CurrentColumnChanged As CurrentColumnChangedEventHandler
        Public Event ItemsSourceChanged As ItemsSourceChangedEventHandler
        Public Event FilterChanged As RoutedEventHandler
        Public Const InvalidRowHandle As Integer = Integer.MinValue
        Public Const NewItemRowHandle As Integer = Integer.MinValue + 1
        Public Const AutoFilterRowHandle As Integer = Integer.MinValue + 2

        Private _rows As IList
        Private _syncing As Boolean

        Protected MustOverride Function GetColumnList() As IList(Of GridColumn)

        Public Property FilterCriteria As DevExpress.Data.Filtering.CriteriaOperator
            Get
                If String.IsNullOrEmpty(FilterString) Then Return Nothing
                Return New DevExpress.Data.Filtering.CriteriaOperator(FilterString)
            End Get
            Set(value As DevExpress.Data.Filtering.CriteriaOperator)
                FilterString = If(value Is Nothing, Nothing, value.ToString().Trim())
            End Set
        End Property

        Friend Sub InvalidateRows()
            _rows = Nothing
            If View IsNot Nothing AndAlso Not _syncing Then View.SyncFocusedRow()
            OnRowsInvalidated()
        End Sub

        Protected Overridable Sub OnRowsInvalidated()
        End Sub

        Protected Overridable Sub OnCurrentShown()
        End Sub

        ''' The source list behind ItemsSource.
        Public Function GetSourceList() As IList
            Dim src As Object = ItemsSource
            If src Is Nothing Then Return New List(Of Object)()
            If TypeOf src Is DataTable Then Return CType(src, DataTable).DefaultView
            If TypeOf src Is DataSet AndAlso CType(src, DataSet).Tables.Count > 0 Then Return CType(src, DataSet).Tables(0).DefaultView
            If TypeOf src Is IListSource Then Return CType(src, IListSource).GetList()
            If TypeOf src Is IList Then Return CType(src, IList)
            If TypeOf src Is IEnumerable Then Return CType(src, IEnumerable).Cast(Of Object)().ToList()
            Return New List(Of Object)()
        End Function

        ''' The rows as shown: filtered, searched and sorted.
        Public Function GetRows() As IList
            If _rows IsNot Nothing Then Return _rows
            Dim list As IList = GetSourceList()
            Dim sortCols = GetColumnList().Where(Function(c) CType(c, GridColumn).GroupIndex >= 0).OrderBy(Function(c) CType(c, GridColumn).GroupIndex).
                Concat(GetColumnList().Where(Function(c) c.GroupIndex < 0 AndAlso c.SortOrder <> DevExpress.Data.ColumnSortOrder.None).OrderBy(Function(c) c.SortIndex)).ToList()
            Dim filter As String = FilterString
            Dim search As String = If(View IsNot Nothing, View.SearchString, Nothing)
            If TypeOf list Is DataView Then
                Dim dv As DataView = CType(list, DataView)
                Dim parts As New List(Of String)
                If Not String.IsNullOrEmpty(dv.RowFilter) Then parts.Add("(" & dv.RowFilter & ")")
                If Not String.IsNullOrWhiteSpace(filter) Then parts.Add("(" & ToRowFilter(filter) & ")")
                If Not String.IsNullOrWhiteSpace(search) Then
                    Dim cols = GetColumnList().Where(Function(c) c.Visible AndAlso Not String.IsNullOrEmpty(c.FieldName) AndAlso dv.Table.Columns.Contains(c.FieldName)).ToList()
                    If cols.Count > 0 Then
                        Dim s As String = search.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]")
                        parts.Add("(" & String.Join(" OR ", cols.Select(Function(c) "Convert([" & c.FieldName & "], 'System.String') LIKE '%" & s & "%'")) & ")")
                    End If
                End If
                Dim sortText As String = String.Join(", ", sortCols.Where(Function(c) dv.Table.Columns.Contains(c.FieldName)).
                    Select(Function(c) "[" & c.FieldName & "]" & If(c.SortOrder = DevExpress.Data.ColumnSortOrder.Descending, " DESC", "")))
                If parts.Count = 0 AndAlso sortText = "" Then
                    _rows = dv
                Else
                    Try
                        _rows = New DataView(dv.Table, String.Join(" AND ", parts), If(sortText = "", dv.Sort, sortText), dv.RowStateFilter)
                    Catch ex As Exception
                        _rows = dv
                    End Try
                End If
            Else
                Dim items As IEnumerable(Of Object) = list.Cast(Of Object)()
                If Not String.IsNullOrWhiteSpace(search) Then
                    items = items.Where(Function(r) GetColumnList().Any(Function(c) Convert.ToString(GetFieldValue(r, c.FieldName)).IndexOf(search, StringComparison.CurrentCultureIgnoreCase) >= 0))
                End If
                If sortCols.Count > 0 Then
                    Dim ordered As IOrderedEnumerable(Of Object) = Nothing
                    For Each c In sortCols
                        Dim f As String = c.FieldName
                        Dim key As Func(Of Object, Object) = Function(r) GetFieldValue(r, f)
                        Dim desc As Boolean = c.SortOrder = DevExpress.Data.ColumnSortOrder.Descending
                        If ordered Is Nothing Then
                            ordered = If(desc, items.OrderByDescending(key, Comparer(Of Object).Default), items.OrderBy(key, Comparer(Of Object).Default))
                        Else
                            ordered = If(desc, ordered.ThenByDescending(key, Comparer(Of Object).Default), ordered.ThenBy(key, Comparer(Of Object).Default))
                        End If
                    Next
                    items = ordered
                End If
                _rows = If(String.IsNullOrWhiteSpace(search) AndAlso sortCols.Count = 0, list, items.ToList())
            End If
            Return _rows
        End Function

        ''' The grid's filter language as a DataView row filter.
        Private Shared Function ToRowFilter(criteria As String) As String
            Dim sql As String = DevExpress.Data.Filtering.CriteriaToWhereClauseHelper.GetMsSqlWhere(New DevExpress.Data.Filtering.CriteriaOperator(criteria))
            Return Regex.Replace(sql, "(?<![\w\]])N'", "'")
        End Function

        Public Shared Function GetFieldValue(row As Object, fieldName As String) As Object
            If row Is Nothing OrElse String.IsNullOrEmpty(fieldName) Then Return Nothing
            If TypeOf row Is DataRowView Then
                Dim rv As DataRowView = CType(row, DataRowView)
                If rv.Row.Table.Columns.Contains(fieldName) Then Return rv(fieldName)
                Return Nothing
            End If
            If TypeOf row Is DataRow Then
                Dim dr As DataRow = CType(row, DataRow)
                If dr.Table.Columns.Contains(fieldName) Then Return dr(fieldName)
                Return Nothing
            End If
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(row).Find(fieldName, True)
            If pd Is Nothing Then Return Nothing
            Return pd.GetValue(row)
        End Function

        Public Shared Sub SetFieldValue(row As Object, fieldName As String, value As Object)
            If row Is Nothing OrElse String.IsNullOrEmpty(fieldName) Then Return
            If TypeOf row Is DataRowView Then
                Dim rv As DataRowView = CType(row, DataRowView)
                If value Is Nothing Then value = DBNull.Value
                rv(fieldName) = value
                Return
            End If
            If TypeOf row Is DataRow Then
                CType(row, DataRow)(fieldName) = If(value, DBNull.Value)
                Return
            End If
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(row).Find(fieldName, True)
            If pd IsNot Nothing AndAlso Not pd.IsReadOnly Then
                If value IsNot Nothing AndAlso Not pd.PropertyType.IsInstanceOfType(value) Then value = Convert.ChangeType(value, If(Nullable.GetUnderlyingType(pd.PropertyType), pd.PropertyType), CultureInfo.CurrentCulture)
                pd.SetValue(row, value)
            End If
        End Sub

        Public ReadOnly Property VisibleRowCount As Integer
            Get
                Return GetRows().Count
            End Get
        End Property

        Public Function IsValidRowHandle(rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < GetRows().Count
        End Function

        ''' The stand-in shows no group rows, so a row's handle is its visible index.
        Public Function GetRowHandleByVisibleIndex(visibleIndex As Integer) As Integer
            Return If(IsValidRowHandle(visibleIndex), visibleIndex, InvalidRowHandle)
        End Function

        Public Function IsGroupRowHandle(rowHandle As Integer) As Boolean
            Return rowHandle < 0 AndAlso rowHandle <> InvalidRowHandle
        End Function

        Public Function GetRow(rowHandle As Integer) As Object
            If Not IsValidRowHandle(rowHandle) Then Return Nothing
            Return GetRows()(rowHandle)
        End Function

        Public Function GetListIndexByRowHandle(rowHandle As Integer) As Integer
            Dim row As Object = GetRow(rowHandle)
            If row Is Nothing Then Return -1
            Dim src As IList = GetSourceList()
            If TypeOf row Is DataRowView AndAlso TypeOf src Is DataView Then
                Dim dr As DataRow = CType(row, DataRowView).Row
                Dim dv As DataView = CType(src, DataView)
                For i As Integer = 0 To dv.Count - 1
                    If dv(i).Row Is dr Then Return i
                Next
                Return -1
            End If
            Return src.IndexOf(row)
        End Function

        ''' The handle of a row object in the shown list, or InvalidRowHandle.
        Public Function FindRowHandle(row As Object) As Integer
            If row Is Nothing Then Return InvalidRowHandle
            Dim rows As IList = GetRows()
            If TypeOf row Is DataRowView Then
                Dim dr As DataRow = CType(row, DataRowView).Row
                For i As Integer = 0 To rows.Count - 1
                    Dim rv As DataRowView = TryCast(rows(i), DataRowView)
                    If rv IsNot Nothing AndAlso rv.Row Is dr Then Return i
                Next
                Return InvalidRowHandle
            End If
            Dim k As Integer = rows.IndexOf(row)
            Return If(k < 0, InvalidRowHandle, k)
        End Function

        Public Function GetCellValue(rowHandle As Integer, fieldName As String) As Object
            Return GetFieldValue(GetRow(rowHandle), fieldName)
        End Function

        Public Function GetCellValue(rowHandle As Integer, column As GridColumn) As Object
            If column Is Nothing Then Return Nothing
            Return GetCellValue(rowHandle, column.FieldName)
        End Function

        Public Function GetListSourceRowCellValue(listSourceRowIndex As Integer, fieldName As String) As Object
            Dim src As IList = GetSourceList()
            If listSourceRowIndex < 0 OrElse listSourceRowIndex >= src.Count Then Return Nothing
            Return GetFieldValue(src(listSourceRowIndex), fieldName)
        End Function

        ''' Sets a cell and raises the view's CellValueChanged with the old value, as an edit does.
        Public Sub SetCellValue(rowHandle As Integer, fieldName As String, value As Object)
            Dim row As Object = GetRow(rowHandle)
            If row Is Nothing Then Return
            Dim oldValue As Object = GetFieldValue(row, fieldName)
            SetFieldValue(row, fieldName, value)
            Dim col As GridColumn = If(GetColumnList().FirstOrDefault(Function(c) c.FieldName = fieldName), New GridColumn() With {.FieldName = fieldName})
            If View IsNot Nothing Then View.RaiseCellValueChanged(rowHandle, row, col, value, oldValue)
        End Sub

        Public Sub SetCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            If column IsNot Nothing Then SetCellValue(rowHandle, column.FieldName, value)
        End Sub

        Public Property CurrentCellValue As Object
            Get
                If CurrentColumn Is Nothing OrElse View Is Nothing Then Return Nothing
                Return GetCellValue(View.FocusedRowHandle, CurrentColumn)
            End Get
            Set(value As Object)
                If CurrentColumn IsNot Nothing AndAlso View IsNot Nothing Then SetCellValue(View.FocusedRowHandle, CurrentColumn, value)
            End Set
        End Property

        Public Function GetFocusedRowHandle() As Integer
            If View Is Nothing Then Return InvalidRowHandle
            Return View.FocusedRowHandle
        End Function

        ''' Re-reads a row: commits pending DataRowView edits.
        Public Sub RefreshRow(rowHandle As Integer)
            Dim rv As DataRowView = TryCast(GetRow(rowHandle), DataRowView)
            If rv IsNot Nothing AndAlso rv.IsEdit Then rv.EndEdit()
        End Sub

        Public Sub RefreshData()
            InvalidateRows()
        End Sub

        Public Sub SelectItem(rowHandle As Integer)
            Dim row As Object = GetRow(rowHandle)
            If row Is Nothing Then Return
            SelectedItem = row
        End Sub

        Public Sub GroupBy(fieldName As String)
            Dim col As GridColumn = GetColumnList().FirstOrDefault(Function(c) c.FieldName = fieldName)
            If col Is Nothing Then Return
            col.GroupIndex = GetColumnList().Where(Function(c) c.GroupIndex >= 0).Count()
        End Sub

        Public Sub GroupBy(column As GridColumn)
            If column IsNot Nothing Then GroupBy(column.FieldName)
        End Sub

        Public Sub ClearGrouping()
            For Each c In GetColumnList()
                c.GroupIndex = -1
            Next
            InvalidateRows()
        End Sub

        Public Sub ClearSorting()
            For Each c In GetColumnList()
                c.SortOrder = DevExpress.Data.ColumnSortOrder.None
            Next
            InvalidateRows()
        End Sub

        Public Sub ClearMRUFilter()
        End Sub

        ''' New rows: the columns are generated as AutoGenerateColumns asks, and the focus goes straight to the
        ''' first new row (the old row is not looked for among the new ones) before ItemsSourceChanged is raised.
        Protected Overridable Sub OnItemsSourceChanged(e As DependencyPropertyChangedEventArgs)
            _syncing = True
            Try
                GenerateColumns()
                InvalidateRows()
            Finally
                _syncing = False
            End Try
            If View IsNot Nothing Then View.FocusFirstRow()
            RaiseEvent ItemsSourceChanged(Me, New ItemsSourceChangedEventArgs(e.OldValue, e.NewValue))
        End Sub

        Protected Overridable Sub GenerateColumns()
        End Sub

        Protected Overridable Sub OnFilterStringChanged(e As DependencyPropertyChangedEventArgs)
            InvalidateRows()
            RaiseEvent FilterChanged(Me, New RoutedEventArgs())
        End Sub

        Protected Overridable Sub OnViewChanged(e As DependencyPropertyChangedEventArgs)
            If e.OldValue IsNot Nothing Then CType(e.OldValue, DataViewBase).Grid = Nothing
            If e.NewValue IsNot Nothing Then
                CType(e.NewValue, DataViewBase).Grid = TryCast(Me, GridControl)
                AddLogicalChild(e.NewValue)
            End If
        End Sub

        Protected Overridable Sub OnCurrentItemChanged(e As DependencyPropertyChangedEventArgs)
            OnCurrentShown()
            RaiseEvent CurrentItemChanged(Me, New CurrentItemChangedEventArgs(e.OldValue, e.NewValue, Me))
            If _syncing Then Return
            _syncing = True
            Try
                If SelectionMode = MultiSelectMode.None OrElse SelectionMode = MultiSelectMode.Row Then SelectedItem = e.NewValue
                If View IsNot Nothing Then View.FocusedRowHandle = FindRowHandle(e.NewValue)
            Finally
                _syncing = False
            End Try
        End Sub

        Protected Overridable Sub OnSelectedItemChanged(e As DependencyPropertyChangedEventArgs)
            RaiseEvent SelectedItemChanged(Me, New SelectedItemChangedEventArgs(e.OldValue, e.NewValue, Me))
            If _syncing Then Return
            _syncing = True
            Try
                CurrentItem = e.NewValue
                If View IsNot Nothing Then View.FocusedRowHandle = FindRowHandle(e.NewValue)
            Finally
                _syncing = False
            End Try
        End Sub

        Protected Overridable Sub OnCurrentColumnChanged(e As DependencyPropertyChangedEventArgs)
            Dim args As New CurrentColumnChangedEventArgs(CType(e.OldValue, GridColumn), CType(e.NewValue, GridColumn))
            RaiseEvent CurrentColumnChanged(Me, args)
            If View IsNot Nothing Then View.RaiseCurrentColumnChanged(args)
        End Sub

        ''' Called by the view when its focused row moves.
        Friend Sub OnFocusedRowMoved(rowHandle As Integer)
            If _syncing Then Return
            _syncing = True
            Try
                Dim row As Object = GetRow(rowHandle)
                CurrentItem = row
                If SelectionMode = MultiSelectMode.None OrElse SelectionMode = MultiSelectMode.Row Then SelectedItem = row
            Finally
                _syncing = False
            End Try
        End Sub
    End Class

    <ContentProperty("View")>
    Partial Public Class GridControl
        Inherits DataControlBase
        Public Shared ReadOnly AutoExpandAllGroupsProperty As DependencyProperty = DependencyProperty.Register("AutoExpandAllGroups", GetType(Boolean), GetType(GridControl), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property AutoExpandAllGroups As Boolean
            Get
                Return CType(GetValue(AutoExpandAllGroupsProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AutoExpandAllGroupsProperty, value)
            End Set
        End Property
        Public Event CustomColumnDisplayText As CustomColumnDisplayTextEventHandler
        Public Event CustomUnboundColumnData As GridColumnDataEventHandler
        Private ReadOnly _columns As New GridColumnCollection()
        Private ReadOnly _totalSummary As New ObservableCollection(Of GridSummaryItem)

        Public Sub New()
            AddHandler _columns.CollectionChanged, Sub(s, e)
                                                       If e.NewItems IsNot Nothing Then
                                                           For Each c As GridColumn In e.NewItems
                                                               c.OwnerControl = Me
                                                           Next
                                                       End If
                                                       InvalidateRows()
                                                   End Sub
            Template = GridPresenter.GridTemplate
        End Sub

        Public ReadOnly Property Columns As GridColumnCollection
            Get
                Return _columns
            End Get
        End Property

        Public ReadOnly Property TotalSummary As ObservableCollection(Of GridSummaryItem)
            Get
                Return _totalSummary
            End Get
        End Property

        Protected Overrides Function GetColumnList() As IList(Of GridColumn)
            Return _columns
        End Function

        Private _controller As GridDataController
        ''' The grid's rows as its data controller counts them.
        Public ReadOnly Property DataController As GridDataController
            Get
                If _controller Is Nothing Then _controller = New GridDataController(Me)
                Return _controller
            End Get
        End Property

        ''' The text a cell shows: the value formatted by the column's settings, passed through CustomColumnDisplayText.
        Public Function GetCellDisplayText(rowHandle As Integer, fieldName As String) As String
            Return DisplayTextOf(_columns(fieldName), rowHandle, GetRow(rowHandle), GetCellValue(rowHandle, fieldName))
        End Function

        ''' The text of a row's value in a column: a list column's (ComboBoxEditSettings) display member for the
        ''' value, formatted by the settings' DisplayFormat, then passed through CustomColumnDisplayText.
        Friend Function DisplayTextOf(col As GridColumn, rowHandle As Integer, row As Object, value As Object) As String
            Dim shown As Object = value
            Dim list As DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings = If(col Is Nothing, Nothing, TryCast(col.EditSettings, DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings))
            If list IsNot Nothing Then
                For Each item As Object In DevExpress.Xpf.Editors.LookUpEditBase.ItemListOf(list.ItemsSource, list.Items)
                    Dim v As Object = DevExpress.Xpf.Editors.LookUpEditBase.GetMember(item, list.ValueMember)
                    If Object.Equals(v, value) OrElse (value IsNot Nothing AndAlso Convert.ToString(v) = Convert.ToString(value)) Then
                        shown = DevExpress.Xpf.Editors.LookUpEditBase.GetMember(item, list.DisplayMember)
                        Exit For
                    End If
                Next
            End If
            Dim text As String
            Dim fmt As String = Nothing
            If col IsNot Nothing AndAlso col.EditSettings IsNot Nothing Then fmt = col.EditSettings.DisplayFormat
            If Not String.IsNullOrEmpty(fmt) AndAlso TypeOf shown Is IFormattable Then
                text = If(fmt.Contains("{"), String.Format(CultureInfo.CurrentCulture, fmt, shown), CType(shown, IFormattable).ToString(fmt, CultureInfo.CurrentCulture))
            Else
                text = If(shown Is Nothing OrElse TypeOf shown Is DBNull, "", Convert.ToString(shown, CultureInfo.CurrentCulture))
            End If
            Dim e As New CustomColumnDisplayTextEventArgs(col, rowHandle, GetListIndexByRowHandle(rowHandle), row, value, text)
            RaiseEvent CustomColumnDisplayText(Me, e)
            Return e.DisplayText
        End Function

        ''' AutoGenerateColumns: a column for each field of the rows (AddNew: for the fields that have none;
        ''' RemoveOld: in place of the old columns; KeepOld: only while the grid has no columns).
        Protected Overrides Sub GenerateColumns()
            Dim mode As AutoGenerateColumnsMode = AutoGenerateColumns
            If mode = AutoGenerateColumnsMode.None OrElse (mode = AutoGenerateColumnsMode.KeepOld AndAlso _columns.Count > 0) Then Return
            Dim list As IList = GetSourceList()
            Dim fields As PropertyDescriptorCollection
            If TypeOf list Is ITypedList Then
                fields = CType(list, ITypedList).GetItemProperties(Nothing)
            ElseIf list.Count > 0 AndAlso list(0) IsNot Nothing Then
                fields = TypeDescriptor.GetProperties(list(0))
            Else
                Return
            End If
            If mode = AutoGenerateColumnsMode.RemoveOld Then _columns.Clear()
            For Each f As PropertyDescriptor In fields
                If _columns(f.Name) Is Nothing AndAlso Not GetType(IBindingList).IsAssignableFrom(f.PropertyType) Then _columns.Add(New GridColumn() With {.FieldName = f.Name})
            Next
        End Sub

        Public Function GetCellDisplayText(rowHandle As Integer, column As GridColumn) As String
            If column Is Nothing Then Return ""
            Return GetCellDisplayText(rowHandle, column.FieldName)
        End Function

        ''' Sum, Min, Max, Count or Average of a field over the shown rows.
        Public Function GetTotalSummaryValue(item As GridSummaryItem) As Object
            If item Is Nothing Then Return Nothing
            Dim rows As IList = GetRows()
            If item.SummaryType = DevExpress.Data.SummaryItemType.Count Then Return rows.Count
            Dim values As New List(Of Decimal)
            For Each r As Object In rows
                Dim v As Object = GetFieldValue(r, item.FieldName)
                Dim d As Decimal
                If v IsNot Nothing AndAlso Not TypeOf v Is DBNull AndAlso Decimal.TryParse(Convert.ToString(v, CultureInfo.CurrentCulture), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then values.Add(d)
            Next
            Select Case item.SummaryType
                Case DevExpress.Data.SummaryItemType.Sum : Return values.Sum()
                Case DevExpress.Data.SummaryItemType.Min : Return If(values.Count = 0, CObj(Nothing), values.Min())
                Case DevExpress.Data.SummaryItemType.Max : Return If(values.Count = 0, CObj(Nothing), values.Max())
                Case DevExpress.Data.SummaryItemType.Average : Return If(values.Count = 0, CObj(Nothing), values.Average())
            End Select
            Return Nothing
        End Function

        Public Function GetRowElementByRowHandle(rowHandle As Integer) As FrameworkElement
            Dim presenter As GridPresenter = TryCast(GetTemplateChild("PART_Rows"), GridPresenter)
            If presenter Is Nothing Then Return Nothing
            Return presenter.GetRowElement(GetRow(rowHandle))
        End Function

    End Class

    Public Class GridDataController
        Private ReadOnly _grid As GridControl
        Public Sub New(grid As GridControl)
            _grid = grid
        End Sub
        ''' Rows left after filtering.
        Public ReadOnly Property VisibleListSourceRowCount As Integer
            Get
                Return _grid.VisibleRowCount
            End Get
        End Property
        Public Function GetRow(rowHandle As Integer) As Object
            Return _grid.GetRow(rowHandle)
        End Function
    End Class

End Namespace

