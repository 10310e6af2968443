' Stand-in for DevExpress 13.1 (DevExpress.Xpf.NavBar): the navigation bar's groups, which fold open and shut.

Namespace DevExpress.Xpf.NavBar

    ''' <summary>A group with a header; its content shows while IsExpanded is True. Click is raised when the header is clicked.</summary>
    Public Class NavBarGroup
        Inherits HeaderedContentControl
        Public Shared ReadOnly IsExpandedProperty As DependencyProperty = DependencyProperty.Register("IsExpanded", GetType(Boolean), GetType(NavBarGroup), New FrameworkPropertyMetadata(True))
        Public Property IsExpanded As Boolean
            Get
                Return CBool(GetValue(IsExpandedProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsExpandedProperty, value)
            End Set
        End Property
        Public Event Click As EventHandler
        Public Sub New()
            Dim panel As New FrameworkElementFactory(GetType(DockPanel))
            Dim head As New FrameworkElementFactory(GetType(ContentPresenter))
            head.Name = "PART_Header"
            head.SetValue(DockPanel.DockProperty, Dock.Top)
            head.SetValue(ContentPresenter.ContentSourceProperty, "Header")
            Dim body As New FrameworkElementFactory(GetType(ContentPresenter))
            body.SetBinding(UIElement.VisibilityProperty, New Binding("IsExpanded") With {.RelativeSource = RelativeSource.TemplatedParent, .Converter = New BooleanToVisibilityConverter()})
            panel.AppendChild(head)
            panel.AppendChild(body)
            Template = New ControlTemplate(GetType(NavBarGroup)) With {.VisualTree = panel}
        End Sub
        Public Overrides Sub OnApplyTemplate()
            MyBase.OnApplyTemplate()
            Dim head = TryCast(GetTemplateChild("PART_Header"), UIElement)
            If head IsNot Nothing Then AddHandler head.MouseLeftButtonUp, Sub(s, e) RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
