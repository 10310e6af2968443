' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Grid): enums, event arguments and delegates of the grid.

Namespace DevExpress.Xpf.Grid
    Public Enum GridViewNavigationStyle
        None
        Row
        Cell
    End Enum

    Public Enum ShowSearchPanelMode
        [Default]
        Always
        Never
        HotKey
        Auto
    End Enum

    Public Enum ExceptionMode
        DisplayError
        ThrowException
        NoAction
        Ignore
    End Enum

    Public Enum FixedStyle
        None
        Left
        Right
    End Enum

    Public Enum NewItemRowPosition
        None
        Top
        Bottom
    End Enum

    Public Enum ShowFilterPanelMode
        [Default]
        ShowAlways
        Never
    End Enum

    Public Enum AutoGenerateColumnsMode
        None
        AddNew
        RemoveOld
        KeepOld
    End Enum

    Public Enum MultiSelectMode
        None
        Row
        Cell
        MultipleRow
    End Enum

    Public Enum AutoFilterCondition
        [Default]
        [Like]
        Equals
        Contains
    End Enum

    Public Enum BestFitMode
        [Default]
        AllRows
        VisibleRows
        DistinctValues
        Smart
    End Enum

    Public Enum GroupSummaryDisplayMode
        [Default]
        AlignByColumns
    End Enum

    Public Enum IndentPanelMode
        [Default]
        ShowForAllLevels
        Hidden
    End Enum

    Public Enum UseLightweightTemplates
        None
        Row
        GroupRow
        TotalSummary
        All
    End Enum

    Public Class RowEventArgs
        Inherits RoutedEventArgs
        Public Sub New(rowHandle As Integer, row As Object)
            Me.RowHandle = rowHandle
            Me.Row = row
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Row As Object
    End Class

    Public Class CellValueEventArgs
        Inherits RowEventArgs
        Public Sub New(rowHandle As Integer, row As Object, column As GridColumn, value As Object)
            MyBase.New(rowHandle, row)
            Me.Column = column
            Me.Value = value
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public Property Value As Object
        Public ReadOnly Property Cell As GridCell
            Get
                Return New GridCell(RowHandle, Column)
            End Get
        End Property
    End Class

    Public Class CellValueChangedEventArgs
        Inherits CellValueEventArgs
        Public Sub New(rowHandle As Integer, row As Object, column As GridColumn, value As Object, oldValue As Object)
            MyBase.New(rowHandle, row, column, value)
            Me.OldValue = oldValue
        End Sub
        Public ReadOnly Property OldValue As Object
    End Class

    Public Class GridCellValidationEventArgs
        Inherits CellValueEventArgs
        Public Sub New(rowHandle As Integer, row As Object, column As GridColumn, value As Object)
            MyBase.New(rowHandle, row, column, value)
        End Sub
        Public Property IsValid As Boolean = True
        Public Property ErrorContent As Object
        Public Property ErrorType As DevExpress.XtraEditors.DXErrorProvider.ErrorType = DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default
        Public Property Culture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
        Public Sub SetError(errorContent As Object)
            SetError(errorContent, DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End Sub
        Public Sub SetError(errorContent As Object, errorType As DevExpress.XtraEditors.DXErrorProvider.ErrorType)
            Me.IsValid = False
            Me.ErrorContent = errorContent
            Me.ErrorType = errorType
        End Sub
    End Class

    Public Class GridRowValidationEventArgs
        Inherits RowEventArgs
        Public Sub New(rowHandle As Integer, row As Object)
            MyBase.New(rowHandle, row)
        End Sub
        Public Property IsValid As Boolean = True
        Public Property ErrorContent As Object
        Public Sub SetError(errorContent As Object)
            IsValid = False
            Me.ErrorContent = errorContent
        End Sub
    End Class

    Public Class InitNewRowEventArgs
        Inherits RoutedEventArgs
        Public Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
        Public ReadOnly Property RowHandle As Integer
    End Class

    Public Class InvalidRowExceptionEventArgs
        Inherits RowEventArgs
        Public Sub New(rowHandle As Integer, row As Object, errorText As String, exception As Exception)
            MyBase.New(rowHandle, row)
            Me.ErrorText = errorText
            Me.Exception = exception
        End Sub
        Public Property ErrorText As String
        Public ReadOnly Property Exception As Exception
        Public Property ExceptionMode As ExceptionMode = ExceptionMode.DisplayError
        Public Property IsValid As Boolean
    End Class

    Public Class CurrentItemChangedEventArgs
        Inherits RoutedEventArgs
        Public Sub New(oldItem As Object, newItem As Object, Optional source As Object = Nothing)
            MyBase.New(Nothing, source)
            Me.OldItem = oldItem
            Me.NewItem = newItem
        End Sub
        Public ReadOnly Property OldItem As Object
        Public ReadOnly Property NewItem As Object
    End Class

    Public Class SelectedItemChangedEventArgs
        Inherits CurrentItemChangedEventArgs
        Public Sub New(oldItem As Object, newItem As Object, Optional source As Object = Nothing)
            MyBase.New(oldItem, newItem, source)
        End Sub
    End Class

    Public Class CurrentColumnChangedEventArgs
        Inherits RoutedEventArgs
        Public Sub New(oldColumn As GridColumn, newColumn As GridColumn)
            Me.OldColumn = oldColumn
            Me.NewColumn = newColumn
        End Sub
        Public ReadOnly Property OldColumn As GridColumn
        Public ReadOnly Property NewColumn As GridColumn
    End Class

    Public Class FocusedRowHandleChangedEventArgs
        Inherits RoutedEventArgs
        Public Sub New(oldHandle As Integer, newHandle As Integer)
            Me.OldRowHandle = oldHandle
            Me.RowHandle = newHandle
        End Sub
        Public ReadOnly Property OldRowHandle As Integer
        Public ReadOnly Property RowHandle As Integer
    End Class

    Public Class CustomColumnDisplayTextEventArgs
        Inherits RoutedEventArgs
        Public Sub New(column As GridColumn, rowHandle As Integer, listSourceIndex As Integer, row As Object, value As Object, displayText As String)
            Me.Column = column
            Me.RowHandle = rowHandle
            Me.ListSourceIndex = listSourceIndex
            Me.Row = row
            Me.Value = value
            Me.DisplayText = displayText
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property ListSourceIndex As Integer
        Public ReadOnly Property Row As Object
        Public ReadOnly Property Value As Object
        Public Property DisplayText As String
    End Class

    Public Class ItemsSourceChangedEventArgs
        Inherits RoutedEventArgs
        Public Sub New(oldSource As Object, newSource As Object)
            OldItemsSource = oldSource
            NewItemsSource = newSource
        End Sub
        Public ReadOnly Property OldItemsSource As Object
        Public ReadOnly Property NewItemsSource As Object
    End Class

    Public Class GridColumnDataEventArgs
        Inherits RoutedEventArgs
        Private ReadOnly _grid As GridControl
        Public Sub New(grid As GridControl, column As GridColumn, listSourceRowIndex As Integer, isGetData As Boolean, value As Object)
            _grid = grid
            Me.Column = column
            Me.ListSourceRowIndex = listSourceRowIndex
            Me.IsGetData = isGetData
            Me.Value = value
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property ListSourceRowIndex As Integer
        Public ReadOnly Property IsGetData As Boolean
        Public Property Value As Object
        ''' A field of the source row, read from the grid's source list.
        Public Function GetListSourceFieldValue(fieldName As String) As Object
            Return _grid.GetListSourceRowCellValue(ListSourceRowIndex, fieldName)
        End Function
    End Class

    Public Delegate Sub RowEventHandler(sender As Object, e As RowEventArgs)
    Public Delegate Sub CellValueChangedEventHandler(sender As Object, e As CellValueChangedEventArgs)
    Public Delegate Sub GridCellValidationEventHandler(sender As Object, e As GridCellValidationEventArgs)
    Public Delegate Sub GridRowValidationEventHandler(sender As Object, e As GridRowValidationEventArgs)
    Public Delegate Sub InitNewRowEventHandler(sender As Object, e As InitNewRowEventArgs)
    Public Delegate Sub InvalidRowExceptionEventHandler(sender As Object, e As InvalidRowExceptionEventArgs)
    Public Delegate Sub CurrentItemChangedEventHandler(sender As Object, e As CurrentItemChangedEventArgs)
    Public Delegate Sub SelectedItemChangedEventHandler(sender As Object, e As SelectedItemChangedEventArgs)
    Public Delegate Sub CurrentColumnChangedEventHandler(sender As Object, e As CurrentColumnChangedEventArgs)
    Public Delegate Sub FocusedRowHandleChangedEventHandler(sender As Object, e As FocusedRowHandleChangedEventArgs)
    Public Delegate Sub CustomColumnDisplayTextEventHandler(sender As Object, e As CustomColumnDisplayTextEventArgs)
    Public Delegate Sub ItemsSourceChangedEventHandler(sender As Object, e As ItemsSourceChangedEventArgs)
    Public Delegate Sub GridColumnDataEventHandler(sender As Object, e As GridColumnDataEventArgs)
    Public Class GridCell
        Public Sub New(rowHandle As Integer, column As GridColumn)
            Me.RowHandle = rowHandle
            Me.Column = column
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
    End Class

    Public Class EditGridCellData
        Inherits FrameworkContentElement
        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Object), GetType(EditGridCellData), New FrameworkPropertyMetadata(Nothing))
        Public Property Value As Object
            Get
                Return CType(GetValue(ValueProperty), Object)
            End Get
            Set(value As Object)
                SetValue(ValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly DisplayTextProperty As DependencyProperty = DependencyProperty.Register("DisplayText", GetType(String), GetType(EditGridCellData), New FrameworkPropertyMetadata(Nothing))
        Public Property DisplayText As String
            Get
                Return CType(GetValue(DisplayTextProperty), String)
            End Get
            Set(value As String)
                SetValue(DisplayTextProperty, value)
            End Set
        End Property
        Public Shared ReadOnly RowHandleProperty As DependencyProperty = DependencyProperty.Register("RowHandle", GetType(Integer), GetType(EditGridCellData), New FrameworkPropertyMetadata(CType(Nothing, Integer)))
        Public Property RowHandle As Integer
            Get
                Return CType(GetValue(RowHandleProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(RowHandleProperty, value)
            End Set
        End Property
    End Class

    ''' Keeps the "Default" of a three-state switch as the property's own default.
    Public Class DefaultBooleanConverter
        Inherits BooleanConverter
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            If TypeOf value Is String AndAlso String.Equals(CStr(value).Trim(), "Default", StringComparison.OrdinalIgnoreCase) Then Return True
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class

    Public Class FormatCondition
        Inherits DependencyObject
        Public Shared ReadOnly ExpressionProperty As DependencyProperty = DependencyProperty.Register("Expression", GetType(String), GetType(FormatCondition), New FrameworkPropertyMetadata(Nothing))
        Public Property Expression As String
            Get
                Return CType(GetValue(ExpressionProperty), String)
            End Get
            Set(value As String)
                SetValue(ExpressionProperty, value)
            End Set
        End Property
        Public Shared ReadOnly FieldNameProperty As DependencyProperty = DependencyProperty.Register("FieldName", GetType(String), GetType(FormatCondition), New FrameworkPropertyMetadata(Nothing))
        Public Property FieldName As String
            Get
                Return CType(GetValue(FieldNameProperty), String)
            End Get
            Set(value As String)
                SetValue(FieldNameProperty, value)
            End Set
        End Property
        Public Shared ReadOnly FormatProperty As DependencyProperty = DependencyProperty.Register("Format", GetType(Object), GetType(FormatCondition), New FrameworkPropertyMetadata(Nothing))
        Public Property Format As Object
            Get
                Return CType(GetValue(FormatProperty), Object)
            End Get
            Set(value As Object)
                SetValue(FormatProperty, value)
            End Set
        End Property
        Public Shared ReadOnly PredefinedFormatNameProperty As DependencyProperty = DependencyProperty.Register("PredefinedFormatName", GetType(String), GetType(FormatCondition), New FrameworkPropertyMetadata(Nothing))
        Public Property PredefinedFormatName As String
            Get
                Return CType(GetValue(PredefinedFormatNameProperty), String)
            End Get
            Set(value As String)
                SetValue(PredefinedFormatNameProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ApplyToRowProperty As DependencyProperty = DependencyProperty.Register("ApplyToRow", GetType(Boolean), GetType(FormatCondition), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ApplyToRow As Boolean
            Get
                Return CType(GetValue(ApplyToRowProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ApplyToRowProperty, value)
            End Set
        End Property
    End Class

    Public Class GridSummaryItem
        Inherits DependencyObject
        Public Shared ReadOnly FieldNameProperty As DependencyProperty = DependencyProperty.Register("FieldName", GetType(String), GetType(GridSummaryItem), New FrameworkPropertyMetadata(Nothing))
        Public Property FieldName As String
            Get
                Return CType(GetValue(FieldNameProperty), String)
            End Get
            Set(value As String)
                SetValue(FieldNameProperty, value)
            End Set
        End Property
        Public Shared ReadOnly SummaryTypeProperty As DependencyProperty = DependencyProperty.Register("SummaryType", GetType(DevExpress.Data.SummaryItemType), GetType(GridSummaryItem), New FrameworkPropertyMetadata(CType(Nothing, DevExpress.Data.SummaryItemType)))
        Public Property SummaryType As DevExpress.Data.SummaryItemType
            Get
                Return CType(GetValue(SummaryTypeProperty), DevExpress.Data.SummaryItemType)
            End Get
            Set(value As DevExpress.Data.SummaryItemType)
                SetValue(SummaryTypeProperty, value)
            End Set
        End Property
        Public Shared ReadOnly DisplayFormatProperty As DependencyProperty = DependencyProperty.Register("DisplayFormat", GetType(String), GetType(GridSummaryItem), New FrameworkPropertyMetadata(Nothing))
        Public Property DisplayFormat As String
            Get
                Return CType(GetValue(DisplayFormatProperty), String)
            End Get
            Set(value As String)
                SetValue(DisplayFormatProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowInColumnProperty As DependencyProperty = DependencyProperty.Register("ShowInColumn", GetType(String), GetType(GridSummaryItem), New FrameworkPropertyMetadata(Nothing))
        Public Property ShowInColumn As String
            Get
                Return CType(GetValue(ShowInColumnProperty), String)
            End Get
            Set(value As String)
                SetValue(ShowInColumnProperty, value)
            End Set
        End Property
        Public Shared ReadOnly TagProperty As DependencyProperty = DependencyProperty.Register("Tag", GetType(Object), GetType(GridSummaryItem), New FrameworkPropertyMetadata(Nothing))
        Public Property Tag As Object
            Get
                Return CType(GetValue(TagProperty), Object)
            End Get
            Set(value As Object)
                SetValue(TagProperty, value)
            End Set
        End Property
    End Class

    Public Class GridSummaryItemExtension
        Inherits MarkupExtension
        Public Property FieldName As String
        Public Property SummaryType As DevExpress.Data.SummaryItemType
        Public Property DisplayFormat As String
        Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
            Return New GridSummaryItem() With {.FieldName = FieldName, .SummaryType = SummaryType, .DisplayFormat = DisplayFormat}
        End Function
    End Class

End Namespace

