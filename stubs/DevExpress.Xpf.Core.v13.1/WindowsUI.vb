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

    ''' Shows one content at a time; each new content is remembered so that GoBack can return to the one before.
    Public Class NavigationFrame
        Inherits ContentControl
        Public Shared ReadOnly AnimationTypeProperty As DependencyProperty = DependencyProperty.Register("AnimationType", GetType(AnimationType), GetType(NavigationFrame), New FrameworkPropertyMetadata(CType(Nothing, AnimationType)))
        Public Property AnimationType As AnimationType
            Get
                Return CType(GetValue(AnimationTypeProperty), AnimationType)
            End Get
            Set(value As AnimationType)
                SetValue(AnimationTypeProperty, value)
            End Set
        End Property
        Private ReadOnly _back As New Stack(Of Object)
        Private _goingBack As Boolean
        Public ReadOnly Property CanGoBack As Boolean
            Get
                Return _back.Count > 0
            End Get
        End Property
        Public Sub Navigate(content As Object)
            Me.Content = content
        End Sub
        Public Sub GoBack()
            If _back.Count = 0 Then Return
            _goingBack = True
            Try
                Content = _back.Pop()
            Finally
                _goingBack = False
            End Try
        End Sub
        Protected Overrides Sub OnContentChanged(oldContent As Object, newContent As Object)
            MyBase.OnContentChanged(oldContent, newContent)
            If Not _goingBack AndAlso oldContent IsNot Nothing Then _back.Push(oldContent)
        End Sub
    End Class

End Namespace

Namespace DevExpress.Xpf.Controls
    Public Enum PageType
        LeftPage
        RightPage
    End Enum

    ''' The look of a page, with the most pages it may fill.
    Public Class PageTemplate
        Inherits DataTemplate
        Public Property MaxPages As Integer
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

