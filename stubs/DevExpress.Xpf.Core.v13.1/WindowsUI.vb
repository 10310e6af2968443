' Stand-in for DevExpress 13.1 (DevExpress.Xpf.WindowsUI and DevExpress.Xpf.Controls): flip view, navigation frame and book.

Namespace DevExpress.Xpf.WindowsUI
    Public Enum AnimationType
        None
        Fade
        SlideHorizontal
        SlideVertical
    End Enum

    Public Class FlipViewItem
        Inherits ContentControl
    End Class

    Public Class FlipView
        Inherits System.Windows.Controls.Primitives.Selector
        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New FlipViewItem()
        End Function
        Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
            Return TypeOf item Is FlipViewItem
        End Function
    End Class

    Public Class NavigationFrame
        Inherits Frame
        Public Shared ReadOnly AnimationTypeProperty As DependencyProperty = DependencyProperty.Register("AnimationType", GetType(AnimationType), GetType(NavigationFrame), New FrameworkPropertyMetadata(CType(Nothing, AnimationType)))
        Public Property AnimationType As AnimationType
            Get
                Return CType(GetValue(AnimationTypeProperty), AnimationType)
            End Get
            Set(value As AnimationType)
                SetValue(AnimationTypeProperty, value)
            End Set
        End Property
        Public Sub New()
            NavigationUIVisibility = System.Windows.Navigation.NavigationUIVisibility.Hidden
        End Sub
    End Class

End Namespace

Namespace DevExpress.Xpf.Controls
    Public Enum PageType
        LeftPage
        RightPage
    End Enum

    Public Class PageTemplate
        Inherits DependencyObject
        Public Shared ReadOnly MaxPagesProperty As DependencyProperty = DependencyProperty.Register("MaxPages", GetType(Integer), GetType(PageTemplate), New FrameworkPropertyMetadata(CType(Nothing, Integer)))
        Public Property MaxPages As Integer
            Get
                Return CType(GetValue(MaxPagesProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(MaxPagesProperty, value)
            End Set
        End Property
        Public Shared ReadOnly TemplateProperty As DependencyProperty = DependencyProperty.Register("Template", GetType(DataTemplate), GetType(PageTemplate), New FrameworkPropertyMetadata(Nothing))
        Public Property Template As DataTemplate
            Get
                Return CType(GetValue(TemplateProperty), DataTemplate)
            End Get
            Set(value As DataTemplate)
                SetValue(TemplateProperty, value)
            End Set
        End Property
    End Class

    Public Class Book
        Inherits Control
        Public Shared ReadOnly DataSourceProperty As DependencyProperty = DependencyProperty.Register("DataSource", GetType(Object), GetType(Book), New FrameworkPropertyMetadata(Nothing))
        Public Property DataSource As Object
            Get
                Return CType(GetValue(DataSourceProperty), Object)
            End Get
            Set(value As Object)
                SetValue(DataSourceProperty, value)
            End Set
        End Property
        Public Shared ReadOnly FirstPageProperty As DependencyProperty = DependencyProperty.Register("FirstPage", GetType(PageType), GetType(Book), New FrameworkPropertyMetadata(CType(Nothing, PageType)))
        Public Property FirstPage As PageType
            Get
                Return CType(GetValue(FirstPageProperty), PageType)
            End Get
            Set(value As PageType)
                SetValue(FirstPageProperty, value)
            End Set
        End Property
        Private ReadOnly _templates As New ObservableCollection(Of PageTemplate)
        Public ReadOnly Property PageTemplates As ObservableCollection(Of PageTemplate)
            Get
                Return _templates
            End Get
        End Property
    End Class

End Namespace

