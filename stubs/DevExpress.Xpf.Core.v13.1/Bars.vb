' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Bars): bar items, links and bars; an item raises ItemClick when clicked through PerformClick.

Namespace DevExpress.Xpf.Bars
    Public Class ItemClickEventArgs
        Inherits RoutedEventArgs
        Public Sub New(item As BarItem, link As BarItemLinkBase)
            Me.Item = item
            Me.Link = link
        End Sub
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLinkBase
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)
    Public MustInherit Class BarItem
        Inherits FrameworkContentElement
        Public Shared ReadOnly ContentProperty As DependencyProperty = DependencyProperty.Register("Content", GetType(Object), GetType(BarItem), New FrameworkPropertyMetadata(Nothing))
        Public Property Content As Object
            Get
                Return CType(GetValue(ContentProperty), Object)
            End Get
            Set(value As Object)
                SetValue(ContentProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsEnabledProperty As DependencyProperty = DependencyProperty.Register("IsEnabled", GetType(Boolean), GetType(BarItem), New FrameworkPropertyMetadata(True))
        Public Property IsEnabled As Boolean
            Get
                Return CType(GetValue(IsEnabledProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsEnabledProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsVisibleProperty As DependencyProperty = DependencyProperty.Register("IsVisible", GetType(Boolean), GetType(BarItem), New FrameworkPropertyMetadata(True))
        Public Property IsVisible As Boolean
            Get
                Return CType(GetValue(IsVisibleProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsVisibleProperty, value)
            End Set
        End Property
        Public Shared ReadOnly CommandProperty As DependencyProperty = DependencyProperty.Register("Command", GetType(ICommand), GetType(BarItem), New FrameworkPropertyMetadata(CType(Nothing, ICommand)))
        Public Property Command As ICommand
            Get
                Return CType(GetValue(CommandProperty), ICommand)
            End Get
            Set(value As ICommand)
                SetValue(CommandProperty, value)
            End Set
        End Property
        Public Event ItemClick As ItemClickEventHandler
        Public Sub PerformClick()
            PerformClick(Nothing)
        End Sub
        Public Sub PerformClick(link As BarItemLinkBase)
            If Not IsEnabled Then Return
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me, link))
            If Command IsNot Nothing AndAlso Command.CanExecute(Nothing) Then Command.Execute(Nothing)
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    <ContentProperty("ItemLinks")>
    Public Class BarSubItem
        Inherits BarItem
        Private ReadOnly _links As New ObservableCollection(Of BarItemLinkBase)
        Public ReadOnly Property ItemLinks As ObservableCollection(Of BarItemLinkBase)
            Get
                Return _links
            End Get
        End Property
    End Class

    Public MustInherit Class BarItemLinkBase
        Inherits FrameworkContentElement
        Public Shared ReadOnly BarItemNameProperty As DependencyProperty = DependencyProperty.Register("BarItemName", GetType(String), GetType(BarItemLinkBase), New FrameworkPropertyMetadata(Nothing))
        Public Property BarItemName As String
            Get
                Return CType(GetValue(BarItemNameProperty), String)
            End Get
            Set(value As String)
                SetValue(BarItemNameProperty, value)
            End Set
        End Property
    End Class

    Public Class BarItemLink
        Inherits BarItemLinkBase
    End Class

    Public Class BarButtonItemLink
        Inherits BarItemLink
    End Class

    Public Class BarSubItemLink
        Inherits BarItemLink
    End Class

    Public Class BarDockInfo
        Inherits DependencyObject
        Public Shared ReadOnly ContainerNameProperty As DependencyProperty = DependencyProperty.Register("ContainerName", GetType(String), GetType(BarDockInfo), New FrameworkPropertyMetadata(Nothing))
        Public Property ContainerName As String
            Get
                Return CType(GetValue(ContainerNameProperty), String)
            End Get
            Set(value As String)
                SetValue(ContainerNameProperty, value)
            End Set
        End Property
    End Class

    <ContentProperty("ItemLinks")>
    Public Class Bar
        Inherits DependencyObject
        Public Shared ReadOnly CaptionProperty As DependencyProperty = DependencyProperty.Register("Caption", GetType(String), GetType(Bar), New FrameworkPropertyMetadata(Nothing))
        Public Property Caption As String
            Get
                Return CType(GetValue(CaptionProperty), String)
            End Get
            Set(value As String)
                SetValue(CaptionProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsMainMenuProperty As DependencyProperty = DependencyProperty.Register("IsMainMenu", GetType(Boolean), GetType(Bar), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property IsMainMenu As Boolean
            Get
                Return CType(GetValue(IsMainMenuProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsMainMenuProperty, value)
            End Set
        End Property
        Public Shared ReadOnly DockInfoProperty As DependencyProperty = DependencyProperty.Register("DockInfo", GetType(BarDockInfo), GetType(Bar), New FrameworkPropertyMetadata(CType(Nothing, BarDockInfo)))
        Public Property DockInfo As BarDockInfo
            Get
                Return CType(GetValue(DockInfoProperty), BarDockInfo)
            End Get
            Set(value As BarDockInfo)
                SetValue(DockInfoProperty, value)
            End Set
        End Property
        Public Shared ReadOnly VisibleProperty As DependencyProperty = DependencyProperty.Register("Visible", GetType(Boolean), GetType(Bar), New FrameworkPropertyMetadata(True))
        Public Property Visible As Boolean
            Get
                Return CType(GetValue(VisibleProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(VisibleProperty, value)
            End Set
        End Property
        Private ReadOnly _links As New ObservableCollection(Of BarItemLinkBase)
        Public ReadOnly Property ItemLinks As ObservableCollection(Of BarItemLinkBase)
            Get
                Return _links
            End Get
        End Property
    End Class

    Public Class BarContainerControl
        Inherits ContentControl
    End Class

    Public Class BarManager
        Inherits ContentControl
        Private ReadOnly _items As New ObservableCollection(Of BarItem)
        Private ReadOnly _bars As New ObservableCollection(Of Bar)
        Public ReadOnly Property Items As ObservableCollection(Of BarItem)
            Get
                Return _items
            End Get
        End Property
        Public ReadOnly Property Bars As ObservableCollection(Of Bar)
            Get
                Return _bars
            End Get
        End Property
    End Class

End Namespace

