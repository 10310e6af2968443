' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Gauges): gauges holding their scales, needles, ranges and states.

Namespace DevExpress.Xpf.Gauges
    Public Enum RangeValueType
        Absolute
        Percent
    End Enum

    Public Enum GraphicsOptimization
        Quality
        Speed
    End Enum

    Public Enum BackStyle
        Simple
        Filled
        None
    End Enum

    Public Structure RangeValue
        Public Sub New(value As Double)
            Me.New(value, RangeValueType.Absolute)
        End Sub
        Public Sub New(value As Double, type As RangeValueType)
            Me.Value = value
            Me.RangeValueType = type
        End Sub
        Public ReadOnly Property Value As Double
        Public ReadOnly Property RangeValueType As RangeValueType
    End Structure
    Public MustInherit Class ValueIndicatorBase
        Inherits DependencyObject
        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Double), GetType(ValueIndicatorBase), New FrameworkPropertyMetadata(CType(Nothing, Double)))
        Public Property Value As Double
            Get
                Return CType(GetValue(ValueProperty), Double)
            End Get
            Set(value As Double)
                SetValue(ValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly VisibleProperty As DependencyProperty = DependencyProperty.Register("Visible", GetType(Boolean), GetType(ValueIndicatorBase), New FrameworkPropertyMetadata(True))
        Public Property Visible As Boolean
            Get
                Return CType(GetValue(VisibleProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(VisibleProperty, value)
            End Set
        End Property
    End Class

    Public Class ArcScaleNeedle
        Inherits ValueIndicatorBase
    End Class

    Public Class ArcScaleMarker
        Inherits ValueIndicatorBase
    End Class

    Public Class ArcScaleRangeBar
        Inherits ValueIndicatorBase
    End Class

    Public Class ArcScaleRange
        Inherits DependencyObject
        Public Shared ReadOnly StartValueProperty As DependencyProperty = DependencyProperty.Register("StartValue", GetType(RangeValue), GetType(ArcScaleRange), New FrameworkPropertyMetadata(CType(Nothing, RangeValue)))
        Public Property StartValue As RangeValue
            Get
                Return CType(GetValue(StartValueProperty), RangeValue)
            End Get
            Set(value As RangeValue)
                SetValue(StartValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly EndValueProperty As DependencyProperty = DependencyProperty.Register("EndValue", GetType(RangeValue), GetType(ArcScaleRange), New FrameworkPropertyMetadata(CType(Nothing, RangeValue)))
        Public Property EndValue As RangeValue
            Get
                Return CType(GetValue(EndValueProperty), RangeValue)
            End Get
            Set(value As RangeValue)
                SetValue(EndValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly BrushProperty As DependencyProperty = DependencyProperty.Register("Brush", GetType(Brush), GetType(ArcScaleRange), New FrameworkPropertyMetadata(Nothing))
        Public Property Brush As Brush
            Get
                Return CType(GetValue(BrushProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(BrushProperty, value)
            End Set
        End Property
    End Class

    Public Class ArcScale
        Inherits DependencyObject
        Public Shared ReadOnly StartValueProperty As DependencyProperty = DependencyProperty.Register("StartValue", GetType(Double), GetType(ArcScale), New FrameworkPropertyMetadata(CType(Nothing, Double)))
        Public Property StartValue As Double
            Get
                Return CType(GetValue(StartValueProperty), Double)
            End Get
            Set(value As Double)
                SetValue(StartValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly EndValueProperty As DependencyProperty = DependencyProperty.Register("EndValue", GetType(Double), GetType(ArcScale), New FrameworkPropertyMetadata(100.0))
        Public Property EndValue As Double
            Get
                Return CType(GetValue(EndValueProperty), Double)
            End Get
            Set(value As Double)
                SetValue(EndValueProperty, value)
            End Set
        End Property
        Private ReadOnly _needles As New ObservableCollection(Of ArcScaleNeedle)
        Private ReadOnly _markers As New ObservableCollection(Of ArcScaleMarker)
        Private ReadOnly _rangeBars As New ObservableCollection(Of ArcScaleRangeBar)
        Private ReadOnly _ranges As New ObservableCollection(Of ArcScaleRange)
        Public ReadOnly Property Needles As ObservableCollection(Of ArcScaleNeedle)
            Get
                Return _needles
            End Get
        End Property
        Public ReadOnly Property Markers As ObservableCollection(Of ArcScaleMarker)
            Get
                Return _markers
            End Get
        End Property
        Public ReadOnly Property RangeBars As ObservableCollection(Of ArcScaleRangeBar)
            Get
                Return _rangeBars
            End Get
        End Property
        Public ReadOnly Property Ranges As ObservableCollection(Of ArcScaleRange)
            Get
                Return _ranges
            End Get
        End Property
    End Class

    ''' The look of a gauge.
    Public MustInherit Class GaugeModelBase
        Inherits DependencyObject
    End Class

    <ContentProperty("Scales")>
    Public Class CircularGaugeControl
        Inherits Control
        Public Shared ReadOnly ModelProperty As DependencyProperty = DependencyProperty.Register("Model", GetType(GaugeModelBase), GetType(CircularGaugeControl), New FrameworkPropertyMetadata(CType(Nothing, GaugeModelBase)))
        Public Property Model As GaugeModelBase
            Get
                Return CType(GetValue(ModelProperty), GaugeModelBase)
            End Get
            Set(value As GaugeModelBase)
                SetValue(ModelProperty, value)
            End Set
        End Property
        Private ReadOnly _scales As New ObservableCollection(Of ArcScale)
        Public ReadOnly Property Scales As ObservableCollection(Of ArcScale)
            Get
                Return _scales
            End Get
        End Property
    End Class

    Public Class DigitalGaugeControl
        Inherits Control
        Public Shared ReadOnly TextProperty As DependencyProperty = DependencyProperty.Register("Text", GetType(String), GetType(DigitalGaugeControl), New FrameworkPropertyMetadata(Nothing))
        Public Property Text As String
            Get
                Return CType(GetValue(TextProperty), String)
            End Get
            Set(value As String)
                SetValue(TextProperty, value)
            End Set
        End Property
    End Class

    Public MustInherit Class StateIndicatorModel
        Inherits DependencyObject
        Public Shared ReadOnly StateCountProperty As DependencyProperty = DependencyProperty.Register("StateCount", GetType(Integer), GetType(StateIndicatorModel), New FrameworkPropertyMetadata(CType(Nothing, Integer)))
        Public Property StateCount As Integer
            Get
                Return CType(GetValue(StateCountProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(StateCountProperty, value)
            End Set
        End Property
        Public Shared ReadOnly StateIndexProperty As DependencyProperty = DependencyProperty.Register("StateIndex", GetType(Integer), GetType(StateIndicatorModel), New FrameworkPropertyMetadata(CType(Nothing, Integer)))
        Public Property StateIndex As Integer
            Get
                Return CType(GetValue(StateIndexProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(StateIndexProperty, value)
            End Set
        End Property
    End Class

    Public Class ArrowStateIndicatorModel
        Inherits StateIndicatorModel
        Public Shared ReadOnly AngleProperty As DependencyProperty = DependencyProperty.Register("Angle", GetType(Double), GetType(ArrowStateIndicatorModel), New FrameworkPropertyMetadata(CType(Nothing, Double)))
        Public Property Angle As Double
            Get
                Return CType(GetValue(AngleProperty), Double)
            End Get
            Set(value As Double)
                SetValue(AngleProperty, value)
            End Set
        End Property
    End Class

    <ContentProperty("Model")>
    Public Class StateIndicatorControl
        Inherits Control
        Public Shared ReadOnly ModelProperty As DependencyProperty = DependencyProperty.Register("Model", GetType(StateIndicatorModel), GetType(StateIndicatorControl), New FrameworkPropertyMetadata(CType(Nothing, StateIndicatorModel)))
        Public Property Model As StateIndicatorModel
            Get
                Return CType(GetValue(ModelProperty), StateIndicatorModel)
            End Get
            Set(value As StateIndicatorModel)
                SetValue(ModelProperty, value)
            End Set
        End Property
        Public Shared ReadOnly StateIndexProperty As DependencyProperty = DependencyProperty.Register("StateIndex", GetType(Integer), GetType(StateIndicatorControl), New FrameworkPropertyMetadata(CType(Nothing, Integer)))
        Public Property StateIndex As Integer
            Get
                Return CType(GetValue(StateIndexProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(StateIndexProperty, value)
            End Set
        End Property
        Public Shared ReadOnly OptimizeProperty As DependencyProperty = DependencyProperty.Register("Optimize", GetType(Boolean), GetType(StateIndicatorControl), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property Optimize As Boolean
            Get
                Return CType(GetValue(OptimizeProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(OptimizeProperty, value)
            End Set
        End Property
        Public Shared ReadOnly BorderPenProperty As DependencyProperty = DependencyProperty.Register("BorderPen", GetType(Brush), GetType(StateIndicatorControl), New FrameworkPropertyMetadata(Nothing))
        Public Property BorderPen As Brush
            Get
                Return CType(GetValue(BorderPenProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(BorderPenProperty, value)
            End Set
        End Property
        Public Shared ReadOnly GraphicsOptimizationProperty As DependencyProperty = DependencyProperty.Register("GraphicsOptimization", GetType(GraphicsOptimization), GetType(StateIndicatorControl), New FrameworkPropertyMetadata(CType(Nothing, GraphicsOptimization)))
        Public Property GraphicsOptimization As GraphicsOptimization
            Get
                Return CType(GetValue(GraphicsOptimizationProperty), GraphicsOptimization)
            End Get
            Set(value As GraphicsOptimization)
                SetValue(GraphicsOptimizationProperty, value)
            End Set
        End Property
        Public Shared ReadOnly BackStyleProperty As DependencyProperty = DependencyProperty.Register("BackStyle", GetType(BackStyle), GetType(StateIndicatorControl), New FrameworkPropertyMetadata(CType(Nothing, BackStyle)))
        Public Property BackStyle As BackStyle
            Get
                Return CType(GetValue(BackStyleProperty), BackStyle)
            End Get
            Set(value As BackStyle)
                SetValue(BackStyleProperty, value)
            End Set
        End Property
    End Class

End Namespace

