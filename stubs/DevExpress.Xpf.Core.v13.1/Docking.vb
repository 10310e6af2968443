' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Docking): the dock manager, panels and groups as plain content controls.

Namespace DevExpress.Xpf.Docking.Base
    Public Class SelectedItemChangedEventArgs
        Inherits RoutedEventArgs
        Public Sub New(item As Object, oldItem As Object)
            Me.Item = item
            Me.OldItem = oldItem
        End Sub
        Public ReadOnly Property Item As Object
        Public ReadOnly Property OldItem As Object
    End Class

    Public Delegate Sub SelectedItemChangedEventHandler(sender As Object, e As SelectedItemChangedEventArgs)
End Namespace

Namespace DevExpress.Xpf.Docking
    Public Class BaseLayoutItem
        Inherits ContentControl
        ''' <summary>The caption as text, as the item shows it.</summary>
        Public ReadOnly Property ActualCaption As String
            Get
                Return If(Caption Is Nothing, "", Caption.ToString())
            End Get
        End Property
        Public Shared ReadOnly CaptionProperty As DependencyProperty = DependencyProperty.Register("Caption", GetType(Object), GetType(BaseLayoutItem), New FrameworkPropertyMetadata(Nothing))
        Public Property Caption As Object
            Get
                Return CType(GetValue(CaptionProperty), Object)
            End Get
            Set(value As Object)
                SetValue(CaptionProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsActiveProperty As DependencyProperty = DependencyProperty.Register("IsActive", GetType(Boolean), GetType(BaseLayoutItem), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property IsActive As Boolean
            Get
                Return CType(GetValue(IsActiveProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsActiveProperty, value)
            End Set
        End Property
    End Class

    Public Class LayoutPanel
        Inherits BaseLayoutItem
        Public Shared ReadOnly FocusContentOnActivatingProperty As DependencyProperty = DependencyProperty.Register("FocusContentOnActivating", GetType(Boolean), GetType(LayoutPanel), New FrameworkPropertyMetadata(True))
        Public Property FocusContentOnActivating As Boolean
            Get
                Return CType(GetValue(FocusContentOnActivatingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(FocusContentOnActivatingProperty, value)
            End Set
        End Property
    End Class

    Public Class DocumentPanel
        Inherits LayoutPanel
    End Class

    Public Class LayoutGroup
        Inherits ItemsControl
        Public Shared ReadOnly CaptionProperty As DependencyProperty = DependencyProperty.Register("Caption", GetType(Object), GetType(LayoutGroup), New FrameworkPropertyMetadata(Nothing))
        Public Property Caption As Object
            Get
                Return CType(GetValue(CaptionProperty), Object)
            End Get
            Set(value As Object)
                SetValue(CaptionProperty, value)
            End Set
        End Property
        Public Shared ReadOnly OrientationProperty As DependencyProperty = DependencyProperty.Register("Orientation", GetType(Orientation), GetType(LayoutGroup), New FrameworkPropertyMetadata(Orientation.Horizontal))
        Public Property Orientation As Orientation
            Get
                Return CType(GetValue(OrientationProperty), Orientation)
            End Get
            Set(value As Orientation)
                SetValue(OrientationProperty, value)
            End Set
        End Property
        Public Shared ReadOnly SelectedTabIndexProperty As DependencyProperty = DependencyProperty.Register("SelectedTabIndex", GetType(Integer), GetType(LayoutGroup), New FrameworkPropertyMetadata(-1, AddressOf SelectedTabIndexChangedCallback))
        Public Property SelectedTabIndex As Integer
            Get
                Return CType(GetValue(SelectedTabIndexProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(SelectedTabIndexProperty, value)
            End Set
        End Property
        Private Shared Sub SelectedTabIndexChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, LayoutGroup).OnSelectedTabIndexChanged(e)
        End Sub
        Public Event SelectedItemChanged As DevExpress.Xpf.Docking.Base.SelectedItemChangedEventHandler
        Public ReadOnly Property SelectedItem As Object
            Get
                If SelectedTabIndex >= 0 AndAlso SelectedTabIndex < Items.Count Then Return Items(SelectedTabIndex)
                Return Nothing
            End Get
        End Property
        Protected Overridable Sub OnSelectedTabIndexChanged(e As DependencyPropertyChangedEventArgs)
            Dim oldIndex As Integer = CInt(e.OldValue)
            Dim oldItem As Object = If(oldIndex >= 0 AndAlso oldIndex < Items.Count, Items(oldIndex), Nothing)
            RaiseEvent SelectedItemChanged(Me, New DevExpress.Xpf.Docking.Base.SelectedItemChangedEventArgs(SelectedItem, oldItem))
        End Sub
    End Class

    Public Class TabbedGroup
        Inherits LayoutGroup
    End Class

    Public Class DocumentGroup
        Inherits TabbedGroup
    End Class

    Public Class AutoHideGroup
        Inherits LayoutGroup
        Public Shared ReadOnly DockTypeProperty As DependencyProperty = DependencyProperty.Register("DockType", GetType(Dock), GetType(AutoHideGroup), New FrameworkPropertyMetadata(Dock.Left))
        Public Property DockType As Dock
            Get
                Return CType(GetValue(DockTypeProperty), Dock)
            End Get
            Set(value As Dock)
                SetValue(DockTypeProperty, value)
            End Set
        End Property
    End Class

    Public Class DockLayoutManager
        Inherits ContentControl
    End Class

End Namespace

Namespace DevExpress.Xpf.Docking.ThemeKeys
    Public Enum DockingThemeKeys
        FloatSplitterSize
        FloatingContainerTemplate
        DockItemBorderTemplate
    End Enum

    ''' A resource key named by theme and key; equal keys find the same resource.
    Public Class DockingThemeKeyExtension
        Inherits ResourceKey
        Public Property ThemeName As String
        Public Property ResourceKey As DockingThemeKeys
        Public Overrides ReadOnly Property Assembly As System.Reflection.Assembly
            Get
                Return GetType(DockingThemeKeyExtension).Assembly
            End Get
        End Property
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim o As DockingThemeKeyExtension = TryCast(obj, DockingThemeKeyExtension)
            Return o IsNot Nothing AndAlso o.ThemeName = ThemeName AndAlso o.ResourceKey = ResourceKey
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return If(ThemeName, "").GetHashCode() Xor ResourceKey.GetHashCode()
        End Function
    End Class

End Namespace

