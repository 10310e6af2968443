' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Charts): chart, diagrams and series holding their points.

Namespace DevExpress.Xpf.Charts
    Public Class SeriesPoint
        Inherits DependencyObject
        Public Sub New()
        End Sub
        Public Sub New(argument As String, value As Double)
            Me.Argument = argument
            Me.Value = value
        End Sub
        Public Sub New(argument As Object, value As Double)
            Me.Argument = Convert.ToString(argument)
            Me.Value = value
        End Sub
        Public Sub New(argument As Object, values As Double())
            Me.Argument = Convert.ToString(argument)
            If values IsNot Nothing AndAlso values.Length > 0 Then Me.Value = values(0)
            If values IsNot Nothing AndAlso values.Length > 1 Then Me.Value2 = values(1)
        End Sub
        Public Shared ReadOnly ArgumentProperty As DependencyProperty = DependencyProperty.Register("Argument", GetType(String), GetType(SeriesPoint), New FrameworkPropertyMetadata(Nothing))
        Public Property Argument As String
            Get
                Return CType(GetValue(ArgumentProperty), String)
            End Get
            Set(value As String)
                SetValue(ArgumentProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Double), GetType(SeriesPoint), New FrameworkPropertyMetadata(CType(Nothing, Double)))
        Public Property Value As Double
            Get
                Return CType(GetValue(ValueProperty), Double)
            End Get
            Set(value As Double)
                SetValue(ValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly Value2Property As DependencyProperty = DependencyProperty.Register("Value2", GetType(Double), GetType(SeriesPoint), New FrameworkPropertyMetadata(CType(Nothing, Double)))
        Public Property Value2 As Double
            Get
                Return CType(GetValue(Value2Property), Double)
            End Get
            Set(value As Double)
                SetValue(Value2Property, value)
            End Set
        End Property
    End Class

    Public MustInherit Class Series
        Inherits DependencyObject
        Public Shared ReadOnly DisplayNameProperty As DependencyProperty = DependencyProperty.Register("DisplayName", GetType(String), GetType(Series), New FrameworkPropertyMetadata(Nothing))
        Public Property DisplayName As String
            Get
                Return CType(GetValue(DisplayNameProperty), String)
            End Get
            Set(value As String)
                SetValue(DisplayNameProperty, value)
            End Set
        End Property
        Public Shared ReadOnly LabelsVisibilityProperty As DependencyProperty = DependencyProperty.Register("LabelsVisibility", GetType(Boolean), GetType(Series), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property LabelsVisibility As Boolean
            Get
                Return CType(GetValue(LabelsVisibilityProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(LabelsVisibilityProperty, value)
            End Set
        End Property
        Public Shared ReadOnly DataSourceProperty As DependencyProperty = DependencyProperty.Register("DataSource", GetType(Object), GetType(Series), New FrameworkPropertyMetadata(Nothing))
        Public Property DataSource As Object
            Get
                Return CType(GetValue(DataSourceProperty), Object)
            End Get
            Set(value As Object)
                SetValue(DataSourceProperty, value)
            End Set
        End Property
        Public Shared ReadOnly BrushProperty As DependencyProperty = DependencyProperty.Register("Brush", GetType(Brush), GetType(Series), New FrameworkPropertyMetadata(Nothing))
        Public Property Brush As Brush
            Get
                Return CType(GetValue(BrushProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(BrushProperty, value)
            End Set
        End Property
        Private ReadOnly _points As New ObservableCollection(Of SeriesPoint)
        Public ReadOnly Property Points As ObservableCollection(Of SeriesPoint)
            Get
                Return _points
            End Get
        End Property
    End Class

    Public MustInherit Class XYSeries2D
        Inherits Series
    End Class

    Public Class BarSeries2D
        Inherits XYSeries2D
    End Class

    Public Class BarSideBySideSeries2D
        Inherits BarSeries2D
    End Class

    Public Class RangeBarSideBySideSeries2D
        Inherits BarSeries2D
    End Class

    Public Class LineSeries2D
        Inherits XYSeries2D
        Public Shared ReadOnly MarkerVisibleProperty As DependencyProperty = DependencyProperty.Register("MarkerVisible", GetType(Boolean), GetType(LineSeries2D), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property MarkerVisible As Boolean
            Get
                Return CType(GetValue(MarkerVisibleProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(MarkerVisibleProperty, value)
            End Set
        End Property
    End Class

    Public Class PointSeries2D
        Inherits XYSeries2D
    End Class

    Public Class PieSeries2D
        Inherits Series
    End Class

    Public Class Pane
        Inherits DependencyObject
    End Class

    <ContentProperty("Series")>
    Public MustInherit Class Diagram
        Inherits DependencyObject
        Private ReadOnly _series As New ObservableCollection(Of Series)
        Public ReadOnly Property Series As ObservableCollection(Of Series)
            Get
                Return _series
            End Get
        End Property
    End Class

    Public Class XYDiagram2D
        Inherits Diagram
        Public Shared ReadOnly DefaultPaneProperty As DependencyProperty = DependencyProperty.Register("DefaultPane", GetType(Pane), GetType(XYDiagram2D), New FrameworkPropertyMetadata(CType(Nothing, Pane)))
        Public Property DefaultPane As Pane
            Get
                Return CType(GetValue(DefaultPaneProperty), Pane)
            End Get
            Set(value As Pane)
                SetValue(DefaultPaneProperty, value)
            End Set
        End Property
    End Class

    Public Class SimpleDiagram2D
        Inherits Diagram
    End Class

    Public Class Title
        Inherits ContentControl
    End Class

    Public Class Legend
        Inherits Control
        Public Shared ReadOnly VisibleProperty As DependencyProperty = DependencyProperty.Register("Visible", GetType(Boolean), GetType(Legend), New FrameworkPropertyMetadata(True))
        Public Property Visible As Boolean
            Get
                Return CType(GetValue(VisibleProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(VisibleProperty, value)
            End Set
        End Property
    End Class

    Public Class ChartControl
        Inherits Control
        Public Shared ReadOnly DiagramProperty As DependencyProperty = DependencyProperty.Register("Diagram", GetType(Diagram), GetType(ChartControl), New FrameworkPropertyMetadata(CType(Nothing, Diagram)))
        Public Property Diagram As Diagram
            Get
                Return CType(GetValue(DiagramProperty), Diagram)
            End Get
            Set(value As Diagram)
                SetValue(DiagramProperty, value)
            End Set
        End Property
        Public Shared ReadOnly LegendProperty As DependencyProperty = DependencyProperty.Register("Legend", GetType(Legend), GetType(ChartControl), New FrameworkPropertyMetadata(CType(Nothing, Legend)))
        Public Property Legend As Legend
            Get
                Return CType(GetValue(LegendProperty), Legend)
            End Get
            Set(value As Legend)
                SetValue(LegendProperty, value)
            End Set
        End Property
        Public Shared ReadOnly DataSourceProperty As DependencyProperty = DependencyProperty.Register("DataSource", GetType(Object), GetType(ChartControl), New FrameworkPropertyMetadata(Nothing))
        Public Property DataSource As Object
            Get
                Return CType(GetValue(DataSourceProperty), Object)
            End Get
            Set(value As Object)
                SetValue(DataSourceProperty, value)
            End Set
        End Property
        Private ReadOnly _titles As New ObservableCollection(Of Title)
        Public ReadOnly Property Titles As ObservableCollection(Of Title)
            Get
                Return _titles
            End Get
        End Property
    End Class

End Namespace

