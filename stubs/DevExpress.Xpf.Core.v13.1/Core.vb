' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Core): GroupFrame, the tab control, the theme switch, the floating dialog and the splash-screen interface.

Namespace DevExpress.Xpf.Core
    Public Enum HeaderLocation
        None
        Left
        Top
        Right
        Bottom
    End Enum

    Public Class GroupFrame
        Inherits HeaderedContentControl
        Private Shared ReadOnly FrameTemplate As ControlTemplate = MakeTemplate()
        Private Shared Function MakeTemplate() As ControlTemplate
            Dim box As New FrameworkElementFactory(GetType(System.Windows.Controls.GroupBox))
            box.SetValue(HeaderedContentControl.HeaderProperty, New TemplateBindingExtension(HeaderProperty))
            box.SetValue(HeaderedContentControl.HeaderTemplateProperty, New TemplateBindingExtension(HeaderTemplateProperty))
            box.SetValue(ContentControl.ContentProperty, New TemplateBindingExtension(ContentProperty))
            box.SetValue(ContentControl.ContentTemplateProperty, New TemplateBindingExtension(ContentTemplateProperty))
            box.SetValue(Control.PaddingProperty, New TemplateBindingExtension(PaddingProperty))
            box.SetValue(Control.BorderBrushProperty, New TemplateBindingExtension(BorderBrushProperty))
            box.SetValue(Control.BorderThicknessProperty, New TemplateBindingExtension(BorderThicknessProperty))
            box.SetValue(Control.BackgroundProperty, New TemplateBindingExtension(BackgroundProperty))
            box.SetValue(Control.HorizontalContentAlignmentProperty, New TemplateBindingExtension(HorizontalContentAlignmentProperty))
            Return New ControlTemplate(GetType(GroupFrame)) With {.VisualTree = box}
        End Function
        Public Sub New()
            Template = FrameTemplate
        End Sub
    End Class

    Public Class TabControlViewBase
        Inherits DependencyObject
        Public Shared ReadOnly HeaderLocationProperty As DependencyProperty = DependencyProperty.Register("HeaderLocation", GetType(HeaderLocation), GetType(TabControlViewBase), New FrameworkPropertyMetadata(HeaderLocation.Top))
        Public Property HeaderLocation As HeaderLocation
            Get
                Return CType(GetValue(HeaderLocationProperty), HeaderLocation)
            End Get
            Set(value As HeaderLocation)
                SetValue(HeaderLocationProperty, value)
            End Set
        End Property
    End Class

    Public Class TabControlScrollView
        Inherits TabControlViewBase
    End Class

    Public Class TabControlSelectionChangingEventArgs
        Inherits TabControlSelectionChangedEventArgs
        Public Sub New(oldIndex As Integer, newIndex As Integer, oldItem As Object, newItem As Object)
            MyBase.New(oldIndex, newIndex, oldItem, newItem)
        End Sub
        Public Property Cancel As Boolean
    End Class

    Public Class TabControlSelectionChangedEventArgs
        Inherits RoutedEventArgs
        Public Sub New(oldIndex As Integer, newIndex As Integer, oldItem As Object, newItem As Object)
            OldSelectedIndex = oldIndex
            NewSelectedIndex = newIndex
            OldSelectedItem = oldItem
            NewSelectedItem = newItem
        End Sub
        Public ReadOnly Property OldSelectedIndex As Integer
        Public ReadOnly Property NewSelectedIndex As Integer
        Public ReadOnly Property OldSelectedItem As Object
        Public ReadOnly Property NewSelectedItem As Object
    End Class

    Public Delegate Sub TabControlSelectionChangingEventHandler(sender As Object, e As TabControlSelectionChangingEventArgs)
    Public Delegate Sub TabControlSelectionChangedEventHandler(sender As Object, e As TabControlSelectionChangedEventArgs)
    Public Class DXTabItem
        Inherits TabItem
    End Class

    Public Class DXTabControl
        Inherits TabControl
        Public Shared ReadOnly ViewProperty As DependencyProperty = DependencyProperty.Register("View", GetType(TabControlViewBase), GetType(DXTabControl), New FrameworkPropertyMetadata(CType(Nothing, TabControlViewBase)))
        Public Property View As TabControlViewBase
            Get
                Return CType(GetValue(ViewProperty), TabControlViewBase)
            End Get
            Set(value As TabControlViewBase)
                SetValue(ViewProperty, value)
            End Set
        End Property
        Public Event SelectionChanging As TabControlSelectionChangingEventHandler
        Public Shadows Event SelectionChanged As TabControlSelectionChangedEventHandler
        Private _reverting As Boolean

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New DXTabItem()
        End Function
        Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
            Return TypeOf item Is TabItem
        End Function

        ''' Raises SelectionChanging (which may put the old tab back) and then SelectionChanged.
        Protected Overrides Sub OnSelectionChanged(e As SelectionChangedEventArgs)
            MyBase.OnSelectionChanged(e)
            If _reverting OrElse e.OriginalSource IsNot Me Then Return
            Dim oldItem As Object = If(e.RemovedItems.Count > 0, e.RemovedItems(0), Nothing)
            Dim newItem As Object = If(e.AddedItems.Count > 0, e.AddedItems(0), Nothing)
            Dim oldIndex As Integer = If(oldItem Is Nothing, -1, Items.IndexOf(oldItem))
            Dim changing As New TabControlSelectionChangingEventArgs(oldIndex, SelectedIndex, oldItem, newItem)
            RaiseEvent SelectionChanging(Me, changing)
            If changing.Cancel Then
                _reverting = True
                Try
                    SelectedIndex = oldIndex
                Finally
                    _reverting = False
                End Try
                Return
            End If
            RaiseEvent SelectionChanged(Me, New TabControlSelectionChangedEventArgs(oldIndex, SelectedIndex, oldItem, newItem))
        End Sub

    End Class

    ''' Holds the name of the theme; the stand-in draws the plain WPF look whatever it is.
    Public Class ThemeManager
        Inherits DependencyObject
        Public Shared ReadOnly ThemeNameProperty As DependencyProperty = DependencyProperty.RegisterAttached("ThemeName", GetType(String), GetType(ThemeManager), New FrameworkPropertyMetadata(Nothing))
        Public Shared Function GetThemeName(element As DependencyObject) As String
            Return CType(element.GetValue(ThemeNameProperty), String)
        End Function
        Public Shared Sub SetThemeName(element As DependencyObject, value As String)
            element.SetValue(ThemeNameProperty, value)
        End Sub
        Public Shared Property ApplicationThemeName As String
    End Class

    Public Delegate Sub DialogClosedDelegate(dialogResult As Nullable(Of Boolean))
    Public Class FloatingContainerParameters
        Public Property Title As String
        Public Property AllowSizing As Boolean = True
        Public Property ClosedDelegate As DialogClosedDelegate
        Public Property ContainerFocusable As Boolean = True
        Public Property ShowModal As Boolean
        Public Property CloseOnEscape As Boolean = True
    End Class

    ''' Shows content in a window of its own; the closed delegate gets the window's DialogResult.
    Public Class FloatingContainer
        Inherits Window
        Private _parameters As FloatingContainerParameters

        Public Shared Function ShowDialogContent(content As FrameworkElement, owner As FrameworkElement, size As Size, parameters As FloatingContainerParameters) As FloatingContainer
            Dim w As New FloatingContainer()
            w._parameters = parameters
            w.Content = content
            If parameters IsNot Nothing Then
                w.Title = parameters.Title
                w.ResizeMode = If(parameters.AllowSizing, ResizeMode.CanResize, ResizeMode.NoResize)
            End If
            If size.IsEmpty OrElse size.Width = 0 Then
                w.SizeToContent = SizeToContent.WidthAndHeight
            Else
                w.Width = size.Width
                w.Height = size.Height
            End If
            If owner IsNot Nothing Then w.Owner = Window.GetWindow(owner)
            w.WindowStartupLocation = If(w.Owner IsNot Nothing, WindowStartupLocation.CenterOwner, WindowStartupLocation.CenterScreen)
            If parameters IsNot Nothing AndAlso parameters.ShowModal Then w.ShowDialog() Else w.Show()
            Return w
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Key = Key.Escape AndAlso (_parameters Is Nothing OrElse _parameters.CloseOnEscape) Then Close()
        End Sub

        Protected Overrides Sub OnClosed(e As EventArgs)
            MyBase.OnClosed(e)
            If _parameters IsNot Nothing AndAlso _parameters.ClosedDelegate IsNot Nothing Then
                Dim result As Nullable(Of Boolean) = Nothing
                Try
                    result = DialogResult
                Catch ex As InvalidOperationException
                End Try
                _parameters.ClosedDelegate.Invoke(result)
            End If
        End Sub
    End Class

    Public Interface ISplashScreen
        Sub Progress(value As Double)
        Sub CloseSplashScreen()
        Sub SetProgressState(isIndeterminate As Boolean)
    End Interface

End Namespace

