' Stand-in for DevExpress 13.1 (DevExpress.Xpf.PivotGrid): pivot grid holding its fields and data source.

Namespace DevExpress.Xpf.PivotGrid
    Public Enum FieldArea
        RowArea
        ColumnArea
        FilterArea
        DataArea
    End Enum

    Public Class PivotGridField
        Inherits DependencyObject
        Public Shared ReadOnly FieldNameProperty As DependencyProperty = DependencyProperty.Register("FieldName", GetType(String), GetType(PivotGridField), New FrameworkPropertyMetadata(Nothing))
        Public Property FieldName As String
            Get
                Return CType(GetValue(FieldNameProperty), String)
            End Get
            Set(value As String)
                SetValue(FieldNameProperty, value)
            End Set
        End Property
        Public Shared ReadOnly CaptionProperty As DependencyProperty = DependencyProperty.Register("Caption", GetType(String), GetType(PivotGridField), New FrameworkPropertyMetadata(Nothing))
        Public Property Caption As String
            Get
                Return CType(GetValue(CaptionProperty), String)
            End Get
            Set(value As String)
                SetValue(CaptionProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AreaProperty As DependencyProperty = DependencyProperty.Register("Area", GetType(FieldArea), GetType(PivotGridField), New FrameworkPropertyMetadata(CType(Nothing, FieldArea)))
        Public Property Area As FieldArea
            Get
                Return CType(GetValue(AreaProperty), FieldArea)
            End Get
            Set(value As FieldArea)
                SetValue(AreaProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AreaIndexProperty As DependencyProperty = DependencyProperty.Register("AreaIndex", GetType(Integer), GetType(PivotGridField), New FrameworkPropertyMetadata(CType(Nothing, Integer)))
        Public Property AreaIndex As Integer
            Get
                Return CType(GetValue(AreaIndexProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(AreaIndexProperty, value)
            End Set
        End Property
        Public Shared ReadOnly VisibleProperty As DependencyProperty = DependencyProperty.Register("Visible", GetType(Boolean), GetType(PivotGridField), New FrameworkPropertyMetadata(True))
        Public Property Visible As Boolean
            Get
                Return CType(GetValue(VisibleProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(VisibleProperty, value)
            End Set
        End Property
        Public Shared ReadOnly CellFormatProperty As DependencyProperty = DependencyProperty.Register("CellFormat", GetType(String), GetType(PivotGridField), New FrameworkPropertyMetadata(Nothing))
        Public Property CellFormat As String
            Get
                Return CType(GetValue(CellFormatProperty), String)
            End Get
            Set(value As String)
                SetValue(CellFormatProperty, value)
            End Set
        End Property
        Public Shared ReadOnly WidthProperty As DependencyProperty = DependencyProperty.Register("Width", GetType(Double), GetType(PivotGridField), New FrameworkPropertyMetadata(100.0))
        Public Property Width As Double
            Get
                Return CType(GetValue(WidthProperty), Double)
            End Get
            Set(value As Double)
                SetValue(WidthProperty, value)
            End Set
        End Property
    End Class

    Public Class PivotCellDisplayTextEventArgs
        Inherits RoutedEventArgs
        Public Sub New(value As Object, displayText As String, dataField As PivotGridField)
            Me.Value = value
            Me.DisplayText = displayText
            Me.DataField = dataField
        End Sub
        Public ReadOnly Property Value As Object
        Public Property DisplayText As String
        Public ReadOnly Property DataField As PivotGridField
    End Class

    Public Delegate Sub PivotCellDisplayTextEventHandler(sender As Object, e As PivotCellDisplayTextEventArgs)
    <ContentProperty("Fields")>
    Public Class PivotGridControl
        Inherits Control
        Public Shared ReadOnly DataSourceProperty As DependencyProperty = DependencyProperty.Register("DataSource", GetType(Object), GetType(PivotGridControl), New FrameworkPropertyMetadata(Nothing))
        Public Property DataSource As Object
            Get
                Return CType(GetValue(DataSourceProperty), Object)
            End Get
            Set(value As Object)
                SetValue(DataSourceProperty, value)
            End Set
        End Property
        Public Shared ReadOnly RowTreeWidthProperty As DependencyProperty = DependencyProperty.Register("RowTreeWidth", GetType(Double), GetType(PivotGridControl), New FrameworkPropertyMetadata(100.0))
        Public Property RowTreeWidth As Double
            Get
                Return CType(GetValue(RowTreeWidthProperty), Double)
            End Get
            Set(value As Double)
                SetValue(RowTreeWidthProperty, value)
            End Set
        End Property
        Public Event CustomCellDisplayText As PivotCellDisplayTextEventHandler
        Private ReadOnly _fields As New ObservableCollection(Of PivotGridField)
        Private _expanded As Boolean
        Public ReadOnly Property Fields As ObservableCollection(Of PivotGridField)
            Get
                Return _fields
            End Get
        End Property
        Public ReadOnly Property IsExpanded As Boolean
            Get
                Return _expanded
            End Get
        End Property
        Public Sub ExpandAll()
            _expanded = True
        End Sub
        Public Sub CollapseAll()
            _expanded = False
        End Sub
        ''' The text a data cell shows: the value formatted by its field, passed through CustomCellDisplayText.
        Public Function GetCellDisplayText(dataField As PivotGridField, value As Object) As String
            Dim text As String
            If dataField IsNot Nothing AndAlso Not String.IsNullOrEmpty(dataField.CellFormat) AndAlso TypeOf value Is IFormattable Then
                text = CType(value, IFormattable).ToString(dataField.CellFormat, Nothing)
            Else
                text = Convert.ToString(value)
            End If
            Dim e As New PivotCellDisplayTextEventArgs(value, text, dataField)
            RaiseEvent CustomCellDisplayText(Me, e)
            Return e.DisplayText
        End Function
        ''' Writes the source rows with the fields' captions as a SpreadsheetML workbook.
        Public Sub ExportToXls(filePath As String)
            Dim view As DataView = Nothing
            If TypeOf DataSource Is DataView Then view = CType(DataSource, DataView)
            If TypeOf DataSource Is DataTable Then view = CType(DataSource, DataTable).DefaultView
            Dim fields = _fields.Where(Function(f) f.Visible).OrderBy(Function(f) f.Area).ThenBy(Function(f) f.AreaIndex).ToList()
            Dim rows As New List(Of Object())
            If view IsNot Nothing Then
                For Each rv As DataRowView In view
                    rows.Add(fields.Select(Function(f) If(view.Table.Columns.Contains(f.FieldName), rv(f.FieldName), Nothing)).ToArray())
                Next
            End If
            DevExpress.Xpf.Core.SpreadsheetWriter.Write(filePath, fields.Select(Function(f) If(f.Caption, f.FieldName)).ToList(), rows)
        End Sub
    End Class

End Namespace

