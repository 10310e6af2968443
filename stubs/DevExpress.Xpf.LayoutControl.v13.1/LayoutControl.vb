' Stand-in for DevExpress 13.1 (DevExpress.Xpf.LayoutControl): tiles, tile and flow layouts, layout groups, group box and label on plain WPF panels.

Namespace DevExpress.Xpf.LayoutControl
    Public Enum TileSize
        ExtraSmall
        Small
        Large
        ExtraLarge
    End Enum

    Public Enum LayoutGroupView
        Group
        GroupBox
        Tabs
    End Enum

    Public Class Tile
        Inherits Button
        Public Shared ReadOnly HeaderProperty As DependencyProperty = DependencyProperty.Register("Header", GetType(Object), GetType(Tile), New FrameworkPropertyMetadata(Nothing))
        Public Property Header As Object
            Get
                Return CType(GetValue(HeaderProperty), Object)
            End Get
            Set(value As Object)
                SetValue(HeaderProperty, value)
            End Set
        End Property
        Public Shared ReadOnly HeaderTemplateProperty As DependencyProperty = DependencyProperty.Register("HeaderTemplate", GetType(DataTemplate), GetType(Tile), New FrameworkPropertyMetadata(Nothing))
        Public Property HeaderTemplate As DataTemplate
            Get
                Return CType(GetValue(HeaderTemplateProperty), DataTemplate)
            End Get
            Set(value As DataTemplate)
                SetValue(HeaderTemplateProperty, value)
            End Set
        End Property
        Public Shared ReadOnly SizeProperty As DependencyProperty = DependencyProperty.Register("Size", GetType(TileSize), GetType(Tile), New FrameworkPropertyMetadata(TileSize.Large, AddressOf SizeChangedCallback))
        Public Property Size As TileSize
            Get
                Return CType(GetValue(SizeProperty), TileSize)
            End Get
            Set(value As TileSize)
                SetValue(SizeProperty, value)
            End Set
        End Property
        Private Shared Sub SizeChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, Tile).OnSizeChanged(e)
        End Sub
        Public Shared ReadOnly HorizontalHeaderAlignmentProperty As DependencyProperty = DependencyProperty.Register("HorizontalHeaderAlignment", GetType(HorizontalAlignment), GetType(Tile), New FrameworkPropertyMetadata(HorizontalAlignment.Left))
        Public Property HorizontalHeaderAlignment As HorizontalAlignment
            Get
                Return CType(GetValue(HorizontalHeaderAlignmentProperty), HorizontalAlignment)
            End Get
            Set(value As HorizontalAlignment)
                SetValue(HorizontalHeaderAlignmentProperty, value)
            End Set
        End Property
        Public Shared ReadOnly VerticalHeaderAlignmentProperty As DependencyProperty = DependencyProperty.Register("VerticalHeaderAlignment", GetType(VerticalAlignment), GetType(Tile), New FrameworkPropertyMetadata(VerticalAlignment.Bottom))
        Public Property VerticalHeaderAlignment As VerticalAlignment
            Get
                Return CType(GetValue(VerticalHeaderAlignmentProperty), VerticalAlignment)
            End Get
            Set(value As VerticalAlignment)
                SetValue(VerticalHeaderAlignmentProperty, value)
            End Set
        End Property
        Private Shared ReadOnly TileTemplate As ControlTemplate = MakeTemplate()
        Private Shared Function MakeTemplate() As ControlTemplate
            Dim border As New FrameworkElementFactory(GetType(System.Windows.Controls.Border))
            border.SetValue(System.Windows.Controls.Border.BackgroundProperty, New TemplateBindingExtension(BackgroundProperty))
            border.SetValue(System.Windows.Controls.Border.BorderBrushProperty, New TemplateBindingExtension(BorderBrushProperty))
            border.SetValue(System.Windows.Controls.Border.BorderThicknessProperty, New TemplateBindingExtension(BorderThicknessProperty))
            border.SetValue(System.Windows.Controls.Border.PaddingProperty, New TemplateBindingExtension(PaddingProperty))
            Dim grid As New FrameworkElementFactory(GetType(System.Windows.Controls.Grid))
            Dim content As New FrameworkElementFactory(GetType(ContentPresenter))
            content.SetValue(ContentPresenter.HorizontalAlignmentProperty, New TemplateBindingExtension(HorizontalContentAlignmentProperty))
            content.SetValue(ContentPresenter.VerticalAlignmentProperty, New TemplateBindingExtension(VerticalContentAlignmentProperty))
            Dim header As New FrameworkElementFactory(GetType(ContentPresenter))
            header.SetValue(ContentPresenter.ContentProperty, New TemplateBindingExtension(HeaderProperty))
            header.SetValue(ContentPresenter.ContentTemplateProperty, New TemplateBindingExtension(HeaderTemplateProperty))
            header.SetValue(ContentPresenter.HorizontalAlignmentProperty, New TemplateBindingExtension(HorizontalHeaderAlignmentProperty))
            header.SetValue(ContentPresenter.VerticalAlignmentProperty, New TemplateBindingExtension(VerticalHeaderAlignmentProperty))
            grid.AppendChild(content)
            grid.AppendChild(header)
            border.AppendChild(grid)
            Return New ControlTemplate(GetType(Tile)) With {.VisualTree = border}
        End Function
        Public Sub New()
            Template = TileTemplate
            Padding = New Thickness(8)
            Margin = New Thickness(4)
            ApplySize(TileSize.Large)
        End Sub
        ''' A tap is a Click and still reaches the tile's MouseDown handlers (a Button would mark it handled).
        Protected Overrides Sub OnMouseLeftButtonDown(e As System.Windows.Input.MouseButtonEventArgs)
            MyBase.OnMouseLeftButtonDown(e)
            e.Handled = False
        End Sub
        Protected Overridable Sub OnSizeChanged(e As DependencyPropertyChangedEventArgs)
            ApplySize(CType(e.NewValue, TileSize))
        End Sub
        ''' The sizes of the four tile kinds.
        Private Sub ApplySize(s As TileSize)
            Select Case s
                Case TileSize.ExtraSmall : Width = 70 : Height = 70
                Case TileSize.Small : Width = 150 : Height = 150
                Case TileSize.Large : Width = 310 : Height = 150
                Case TileSize.ExtraLarge : Width = 310 : Height = 310
            End Select
        End Sub
    End Class

    Public Class TileClickEventArgs
        Inherits EventArgs
        Public Sub New(tile As Tile)
            Me.Tile = tile
        End Sub
        Public ReadOnly Property Tile As Tile
    End Class

    Public Delegate Sub TileClickEventHandler(sender As Object, e As TileClickEventArgs)
    Public Class LayoutControlBase
        Inherits WrapPanel
        Public Shared ReadOnly PaddingProperty As DependencyProperty = DependencyProperty.Register("Padding", GetType(Thickness), GetType(LayoutControlBase), New FrameworkPropertyMetadata(CType(Nothing, Thickness)))
        Public Property Padding As Thickness
            Get
                Return CType(GetValue(PaddingProperty), Thickness)
            End Get
            Set(value As Thickness)
                SetValue(PaddingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly BorderBrushProperty As DependencyProperty = DependencyProperty.Register("BorderBrush", GetType(Brush), GetType(LayoutControlBase), New FrameworkPropertyMetadata(Nothing))
        Public Property BorderBrush As Brush
            Get
                Return CType(GetValue(BorderBrushProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(BorderBrushProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ItemSpaceProperty As DependencyProperty = DependencyProperty.Register("ItemSpace", GetType(Double), GetType(LayoutControlBase), New FrameworkPropertyMetadata(4.0))
        Public Property ItemSpace As Double
            Get
                Return CType(GetValue(ItemSpaceProperty), Double)
            End Get
            Set(value As Double)
                SetValue(ItemSpaceProperty, value)
            End Set
        End Property
    End Class

    Public Class FlowLayoutControl
        Inherits LayoutControlBase
        Public Shared ReadOnly ItemMarginProperty As DependencyProperty = DependencyProperty.Register("ItemMargin", GetType(Thickness), GetType(FlowLayoutControl), New FrameworkPropertyMetadata(CType(Nothing, Thickness)))
        Public Property ItemMargin As Thickness
            Get
                Return CType(GetValue(ItemMarginProperty), Thickness)
            End Get
            Set(value As Thickness)
                SetValue(ItemMarginProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AllowItemMovingProperty As DependencyProperty = DependencyProperty.Register("AllowItemMoving", GetType(Boolean), GetType(FlowLayoutControl), New FrameworkPropertyMetadata(True))
        Public Property AllowItemMoving As Boolean
            Get
                Return CType(GetValue(AllowItemMovingProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowItemMovingProperty, value)
            End Set
        End Property
    End Class

    Public Class TileLayoutControl
        Inherits FlowLayoutControl
        Public Event TileClick As TileClickEventHandler
        Public Sub New()
            Me.AddHandler(Button.ClickEvent, New RoutedEventHandler(AddressOf OnChildClick))
        End Sub
        Private Sub OnChildClick(sender As Object, e As RoutedEventArgs)
            Dim t As Tile = TryCast(e.OriginalSource, Tile)
            If t IsNot Nothing Then RaiseEvent TileClick(Me, New TileClickEventArgs(t))
        End Sub
    End Class

    Public Class LayoutGroup
        Inherits StackPanel
        Public Shared ReadOnly HeaderProperty As DependencyProperty = DependencyProperty.Register("Header", GetType(Object), GetType(LayoutGroup), New FrameworkPropertyMetadata(Nothing))
        Public Property Header As Object
            Get
                Return CType(GetValue(HeaderProperty), Object)
            End Get
            Set(value As Object)
                SetValue(HeaderProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ViewProperty As DependencyProperty = DependencyProperty.Register("View", GetType(LayoutGroupView), GetType(LayoutGroup), New FrameworkPropertyMetadata(CType(Nothing, LayoutGroupView)))
        Public Property View As LayoutGroupView
            Get
                Return CType(GetValue(ViewProperty), LayoutGroupView)
            End Get
            Set(value As LayoutGroupView)
                SetValue(ViewProperty, value)
            End Set
        End Property
        Public Shared ReadOnly PaddingProperty As DependencyProperty = DependencyProperty.Register("Padding", GetType(Thickness), GetType(LayoutGroup), New FrameworkPropertyMetadata(CType(Nothing, Thickness)))
        Public Property Padding As Thickness
            Get
                Return CType(GetValue(PaddingProperty), Thickness)
            End Get
            Set(value As Thickness)
                SetValue(PaddingProperty, value)
            End Set
        End Property
        Public Property ItemSpace As Double
            Get
                Return _itemSpace
            End Get
            Set(value As Double)
                _itemSpace = value
            End Set
        End Property
        Private _itemSpace As Double = 4.0
    End Class

    Public Class LayoutControl
        Inherits LayoutGroup
    End Class

    Public Class GroupBox
        Inherits HeaderedContentControl
        Private Shared ReadOnly BoxTemplate As ControlTemplate = MakeTemplate()
        Private Shared Function MakeTemplate() As ControlTemplate
            Dim box As New FrameworkElementFactory(GetType(System.Windows.Controls.GroupBox))
            box.SetValue(HeaderedContentControl.HeaderProperty, New TemplateBindingExtension(HeaderProperty))
            box.SetValue(ContentControl.ContentProperty, New TemplateBindingExtension(ContentProperty))
            box.SetValue(Control.PaddingProperty, New TemplateBindingExtension(PaddingProperty))
            Return New ControlTemplate(GetType(GroupBox)) With {.VisualTree = box}
        End Function
        Public Sub New()
            Template = BoxTemplate
        End Sub
    End Class

    Public Class SimpleLabel
        Inherits TextBlock
    End Class

End Namespace

