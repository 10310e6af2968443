' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Grid): grid columns.

Namespace DevExpress.Xpf.Grid
    Public MustInherit Class BaseColumn
        Inherits FrameworkContentElement
        Public Shared ReadOnly HeaderProperty As DependencyProperty = DependencyProperty.Register("Header", GetType(Object), GetType(BaseColumn), New FrameworkPropertyMetadata(Nothing))
        Public Property Header As Object
            Get
                Return CType(GetValue(HeaderProperty), Object)
            End Get
            Set(value As Object)
                SetValue(HeaderProperty, value)
            End Set
        End Property
        Public Shared ReadOnly HeaderTemplateProperty As DependencyProperty = DependencyProperty.Register("HeaderTemplate", GetType(DataTemplate), GetType(BaseColumn), New FrameworkPropertyMetadata(Nothing))
        Public Property HeaderTemplate As DataTemplate
            Get
                Return CType(GetValue(HeaderTemplateProperty), DataTemplate)
            End Get
            Set(value As DataTemplate)
                SetValue(HeaderTemplateProperty, value)
            End Set
        End Property
        ' A width in pixels, Auto or star ("*", "2*"), as a WPF DataGrid column takes it.
        Public Shared ReadOnly WidthProperty As DependencyProperty = DependencyProperty.Register("Width", GetType(DataGridLength), GetType(BaseColumn), New FrameworkPropertyMetadata(DataGridLength.Auto))
        Public Property Width As DataGridLength
            Get
                Return CType(GetValue(WidthProperty), DataGridLength)
            End Get
            Set(value As DataGridLength)
                SetValue(WidthProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MinWidthProperty As DependencyProperty = DependencyProperty.Register("MinWidth", GetType(Double), GetType(BaseColumn), New FrameworkPropertyMetadata(CType(Nothing, Double)))
        Public Property MinWidth As Double
            Get
                Return CType(GetValue(MinWidthProperty), Double)
            End Get
            Set(value As Double)
                SetValue(MinWidthProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaxWidthProperty As DependencyProperty = DependencyProperty.Register("MaxWidth", GetType(Double), GetType(BaseColumn), New FrameworkPropertyMetadata(Double.PositiveInfinity))
        Public Property MaxWidth As Double
            Get
                Return CType(GetValue(MaxWidthProperty), Double)
            End Get
            Set(value As Double)
                SetValue(MaxWidthProperty, value)
            End Set
        End Property
        Public Shared ReadOnly VisibleProperty As DependencyProperty = DependencyProperty.Register("Visible", GetType(Boolean), GetType(BaseColumn), New FrameworkPropertyMetadata(True, AddressOf VisibleChangedCallback))
        Public Property Visible As Boolean
            Get
                Return CType(GetValue(VisibleProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(VisibleProperty, value)
            End Set
        End Property
        Private Shared Sub VisibleChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, BaseColumn).OnVisibleChanged(e)
        End Sub
        Public Shared ReadOnly VisibleIndexProperty As DependencyProperty = DependencyProperty.Register("VisibleIndex", GetType(Integer), GetType(BaseColumn), New FrameworkPropertyMetadata(-1))
        Public Property VisibleIndex As Integer
            Get
                Return CType(GetValue(VisibleIndexProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(VisibleIndexProperty, value)
            End Set
        End Property
        Public Shared ReadOnly FixedProperty As DependencyProperty = DependencyProperty.Register("Fixed", GetType(FixedStyle), GetType(BaseColumn), New FrameworkPropertyMetadata(CType(Nothing, FixedStyle)))
        Public Property Fixed As FixedStyle
            Get
                Return CType(GetValue(FixedProperty), FixedStyle)
            End Get
            Set(value As FixedStyle)
                SetValue(FixedProperty, value)
            End Set
        End Property
        Public Shared ReadOnly HorizontalHeaderContentAlignmentProperty As DependencyProperty = DependencyProperty.Register("HorizontalHeaderContentAlignment", GetType(HorizontalAlignment), GetType(BaseColumn), New FrameworkPropertyMetadata(HorizontalAlignment.Left))
        Public Property HorizontalHeaderContentAlignment As HorizontalAlignment
            Get
                Return CType(GetValue(HorizontalHeaderContentAlignmentProperty), HorizontalAlignment)
            End Get
            Set(value As HorizontalAlignment)
                SetValue(HorizontalHeaderContentAlignmentProperty, value)
            End Set
        End Property
        Public Shared ReadOnly HorizontalContentAlignmentProperty As DependencyProperty = DependencyProperty.Register("HorizontalContentAlignment", GetType(HorizontalAlignment), GetType(BaseColumn), New FrameworkPropertyMetadata(HorizontalAlignment.Left))
        Public Property HorizontalContentAlignment As HorizontalAlignment
            Get
                Return CType(GetValue(HorizontalContentAlignmentProperty), HorizontalAlignment)
            End Get
            Set(value As HorizontalAlignment)
                SetValue(HorizontalContentAlignmentProperty, value)
            End Set
        End Property
        Public Shared ReadOnly BorderThicknessProperty As DependencyProperty = DependencyProperty.Register("BorderThickness", GetType(Thickness), GetType(BaseColumn), New FrameworkPropertyMetadata(CType(Nothing, Thickness)))
        Public Property BorderThickness As Thickness
            Get
                Return CType(GetValue(BorderThicknessProperty), Thickness)
            End Get
            Set(value As Thickness)
                SetValue(BorderThicknessProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowResizingProperty As DependencyProperty = DependencyProperty.Register("AllowResizing", GetType(Boolean), GetType(BaseColumn), New FrameworkPropertyMetadata(True))
        Public Property AllowResizing As Boolean
            Get
                Return CType(GetValue(AllowResizingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowResizingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly CellStyleProperty As DependencyProperty = DependencyProperty.Register("CellStyle", GetType(Style), GetType(BaseColumn), New FrameworkPropertyMetadata(Nothing))
        Public Property CellStyle As Style
            Get
                Return CType(GetValue(CellStyleProperty), Style)
            End Get
            Set(value As Style)
                SetValue(CellStyleProperty, value)
            End Set
        End Property
        Public Shared ReadOnly CellTemplateProperty As DependencyProperty = DependencyProperty.Register("CellTemplate", GetType(DataTemplate), GetType(BaseColumn), New FrameworkPropertyMetadata(Nothing))
        Public Property CellTemplate As DataTemplate
            Get
                Return CType(GetValue(CellTemplateProperty), DataTemplate)
            End Get
            Set(value As DataTemplate)
                SetValue(CellTemplateProperty, value)
            End Set
        End Property
        Protected Overridable Sub OnVisibleChanged(e As DependencyPropertyChangedEventArgs)
        End Sub
        Public Property ActualWidth As Double
        ''' The caption drawn in the column header: the Header, else the field name.
        Public ReadOnly Property HeaderCaption As Object
            Get
                If Header IsNot Nothing Then Return Header
                Dim c As ColumnBase = TryCast(Me, ColumnBase)
                Return If(c Is Nothing, Nothing, c.FieldName)
            End Get
        End Property
        ''' The header's width as laid out: the actual width once drawn, else the set width.
        Public ReadOnly Property ActualHeaderWidth As Double
            Get
                If ActualWidth > 0 Then Return ActualWidth
                Return If(Width.IsAbsolute, Width.Value, MinWidth)
            End Get
        End Property
    End Class

    Public MustInherit Class ColumnBase
        Inherits BaseColumn
        Public Shared ReadOnly FieldNameProperty As DependencyProperty = DependencyProperty.Register("FieldName", GetType(String), GetType(ColumnBase), New FrameworkPropertyMetadata(Nothing))
        Public Property FieldName As String
            Get
                Return CType(GetValue(FieldNameProperty), String)
            End Get
            Set(value As String)
                SetValue(FieldNameProperty, value)
            End Set
        End Property
        Public Shared ReadOnly EditSettingsProperty As DependencyProperty = DependencyProperty.Register("EditSettings", GetType(DevExpress.Xpf.Editors.Settings.BaseEditSettings), GetType(ColumnBase), New FrameworkPropertyMetadata(CType(Nothing, DevExpress.Xpf.Editors.Settings.BaseEditSettings)))
        Public Property EditSettings As DevExpress.Xpf.Editors.Settings.BaseEditSettings
            Get
                Return CType(GetValue(EditSettingsProperty), DevExpress.Xpf.Editors.Settings.BaseEditSettings)
            End Get
            Set(value As DevExpress.Xpf.Editors.Settings.BaseEditSettings)
                SetValue(EditSettingsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ReadOnlyProperty As DependencyProperty = DependencyProperty.Register("ReadOnly", GetType(Boolean), GetType(ColumnBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property [ReadOnly] As Boolean
            Get
                Return CType(GetValue(ReadOnlyProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ReadOnlyProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowEditingProperty As DependencyProperty = DependencyProperty.Register("AllowEditing", GetType(Boolean), GetType(ColumnBase), New FrameworkPropertyMetadata(True))
        Public Property AllowEditing As Boolean
            Get
                Return CType(GetValue(AllowEditingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowEditingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowSortingProperty As DependencyProperty = DependencyProperty.Register("AllowSorting", GetType(Boolean), GetType(ColumnBase), New FrameworkPropertyMetadata(True))
        Public Property AllowSorting As Boolean
            Get
                Return CType(GetValue(AllowSortingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowSortingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowGroupingProperty As DependencyProperty = DependencyProperty.Register("AllowGrouping", GetType(Boolean), GetType(ColumnBase), New FrameworkPropertyMetadata(True))
        Public Property AllowGrouping As Boolean
            Get
                Return CType(GetValue(AllowGroupingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowGroupingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowColumnFilteringProperty As DependencyProperty = DependencyProperty.Register("AllowColumnFiltering", GetType(Boolean), GetType(ColumnBase), New FrameworkPropertyMetadata(True))
        Public Property AllowColumnFiltering As Boolean
            Get
                Return CType(GetValue(AllowColumnFilteringProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowColumnFilteringProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowAutoFilterProperty As DependencyProperty = DependencyProperty.Register("AllowAutoFilter", GetType(Boolean), GetType(ColumnBase), New FrameworkPropertyMetadata(True))
        Public Property AllowAutoFilter As Boolean
            Get
                Return CType(GetValue(AllowAutoFilterProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowAutoFilterProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowCellMergeProperty As DependencyProperty = DependencyProperty.Register("AllowCellMerge", GetType(Nullable(Of Boolean)), GetType(ColumnBase), New FrameworkPropertyMetadata(Nothing))
        Public Property AllowCellMerge As Nullable(Of Boolean)
            Get
                Return CType(GetValue(AllowCellMergeProperty), Nullable(Of Boolean))
            End Get
            Set(value As Nullable(Of Boolean))
                SetValue(AllowCellMergeProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AutoFilterConditionProperty As DependencyProperty = DependencyProperty.Register("AutoFilterCondition", GetType(AutoFilterCondition), GetType(ColumnBase), New FrameworkPropertyMetadata(CType(Nothing, AutoFilterCondition)))
        Public Property AutoFilterCondition As AutoFilterCondition
            Get
                Return CType(GetValue(AutoFilterConditionProperty), AutoFilterCondition)
            End Get
            Set(value As AutoFilterCondition)
                SetValue(AutoFilterConditionProperty, value)
            End Set
        End Property
        Public Shared ReadOnly BestFitModeProperty As DependencyProperty = DependencyProperty.Register("BestFitMode", GetType(BestFitMode), GetType(ColumnBase), New FrameworkPropertyMetadata(CType(Nothing, BestFitMode)))
        Public Property BestFitMode As BestFitMode
            Get
                Return CType(GetValue(BestFitModeProperty), BestFitMode)
            End Get
            Set(value As BestFitMode)
                SetValue(BestFitModeProperty, value)
            End Set
        End Property
        Public Shared ReadOnly SortOrderProperty As DependencyProperty = DependencyProperty.Register("SortOrder", GetType(DevExpress.Data.ColumnSortOrder), GetType(ColumnBase), New FrameworkPropertyMetadata(CType(Nothing, DevExpress.Data.ColumnSortOrder), AddressOf SortOrderChangedCallback))
        Public Property SortOrder As DevExpress.Data.ColumnSortOrder
            Get
                Return CType(GetValue(SortOrderProperty), DevExpress.Data.ColumnSortOrder)
            End Get
            Set(value As DevExpress.Data.ColumnSortOrder)
                SetValue(SortOrderProperty, value)
            End Set
        End Property
        Private Shared Sub SortOrderChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, ColumnBase).OnSortOrderChanged(e)
        End Sub
        Public Shared ReadOnly SortIndexProperty As DependencyProperty = DependencyProperty.Register("SortIndex", GetType(Integer), GetType(ColumnBase), New FrameworkPropertyMetadata(-1))
        Public Property SortIndex As Integer
            Get
                Return CType(GetValue(SortIndexProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(SortIndexProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsSmartProperty As DependencyProperty = DependencyProperty.Register("IsSmart", GetType(Boolean), GetType(ColumnBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property IsSmart As Boolean
            Get
                Return CType(GetValue(IsSmartProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsSmartProperty, value)
            End Set
        End Property
        ''' The grid that holds the column.
        Public Property OwnerControl As GridControl

        ''' A binding that gives the cell value instead of FieldName.
        Public Property Binding As BindingBase

        ''' The text of the grid's total summaries shown under this column (by FieldName, or by
        ''' ShowInColumn naming the column's field or name), formatted with DisplayFormat; "" when none.
        Public ReadOnly Property TotalSummaryText As String
            Get
                If OwnerControl Is Nothing Then Return ""
                Dim parts As New List(Of String)
                For Each item As GridSummaryItem In OwnerControl.TotalSummary
                    Dim shownIn As String = If(String.IsNullOrEmpty(item.ShowInColumn), item.FieldName, item.ShowInColumn)
                    If Not (String.Equals(shownIn, FieldName, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(shownIn, Name, StringComparison.OrdinalIgnoreCase)) Then Continue For
                    Dim v As Object = OwnerControl.GetTotalSummaryValue(item)
                    If v Is Nothing Then Continue For
                    parts.Add(If(String.IsNullOrEmpty(item.DisplayFormat), Convert.ToString(v), String.Format(item.DisplayFormat, v)))
                Next
                Return String.Join(" ", parts)
            End Get
        End Property

        ''' The type of the column's values, read from the source table or the row's property.
        Public ReadOnly Property FieldType As Type
            Get
                If OwnerControl Is Nothing OrElse String.IsNullOrEmpty(FieldName) Then Return GetType(Object)
                Dim src As IList = OwnerControl.GetSourceList()
                If TypeOf src Is DataView Then
                    Dim t As DataTable = CType(src, DataView).Table
                    If t IsNot Nothing AndAlso t.Columns.Contains(FieldName) Then Return t.Columns(FieldName).DataType
                    Return GetType(Object)
                End If
                If src.Count > 0 AndAlso src(0) IsNot Nothing Then
                    Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(src(0)).Find(FieldName, True)
                    If pd IsNot Nothing Then Return pd.PropertyType
                End If
                Return GetType(Object)
            End Get
        End Property

        Protected Overridable Sub OnSortOrderChanged(e As DependencyPropertyChangedEventArgs)
            If OwnerControl IsNot Nothing Then OwnerControl.InvalidateRows()
        End Sub

        ''' A column shown or hidden is drawn again.
        Protected Overrides Sub OnVisibleChanged(e As DependencyPropertyChangedEventArgs)
            If OwnerControl IsNot Nothing Then OwnerControl.RefreshColumns()
        End Sub
    End Class

    ' Child columns written inside a column (a header over several columns) are kept in Columns.
    <System.Windows.Markup.ContentProperty("Columns")>
    Public Class GridColumn
        Inherits ColumnBase
        Public ReadOnly Property Columns As New GridColumnCollection
        Public Shared ReadOnly GroupIndexProperty As DependencyProperty = DependencyProperty.Register("GroupIndex", GetType(Integer), GetType(GridColumn), New FrameworkPropertyMetadata(-1, AddressOf GroupIndexChangedCallback))
        Public Property GroupIndex As Integer
            Get
                Return CType(GetValue(GroupIndexProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(GroupIndexProperty, value)
            End Set
        End Property
        Private Shared Sub GroupIndexChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, GridColumn).OnGroupIndexChanged(e)
        End Sub
        Public Property SummaryItem As GridSummaryItem
        Protected Overridable Sub OnGroupIndexChanged(e As DependencyPropertyChangedEventArgs)
            If OwnerControl IsNot Nothing Then OwnerControl.InvalidateRows()
        End Sub
    End Class

    Public Class GridColumnCollection
        Inherits ObservableCollection(Of GridColumn)
        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return Me.FirstOrDefault(Function(c) c.FieldName = fieldName)
            End Get
        End Property
    End Class

End Namespace

