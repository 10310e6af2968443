' Declares the named element references of a WPF user control whose class is split across partial
' declarations, so event handlers and other logic live in the same class elsewhere. Every field is
' Friend WithEvents, which lets methods of the class bind to its events with Handles clauses.
' Assigning a different object to a field moves those bindings to the new object. Most fields are
' DevExpress layout tiles; the rest are a grid, two text editors, a digital gauge, an image and
' two general framework elements.
Partial Public Class MainViewPage
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' The tile suffixes do not follow declaration order, so locate a tile by its full name when
    ''' wiring a handler. No field is given a value here, so each stays Nothing until assigned, and
    ''' using one before then throws NullReferenceException.
    ''' </summary>
    Friend WithEvents Tite_106 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_107 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_108 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_10036 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_10032 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_1012 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_201 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_202 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_203 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_205 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_207 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_209 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_208 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_211 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_4033 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_403 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_412 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_407 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_401 As DevExpress.Xpf.LayoutControl.Tile

    ''' <summary>
    ''' Typed as the base FrameworkElement rather than a Tile, so only FrameworkElement members and
    ''' events are reachable through this field without a cast.
    ''' </summary>
    Friend WithEvents gozaresh_jameh As System.Windows.FrameworkElement

    Friend WithEvents Tite_4011 As DevExpress.Xpf.LayoutControl.Tile

    ''' <summary>
    ''' Has the same base typing as gozaresh_jameh, so tile-specific members need a cast here too.
    ''' </summary>
    Friend WithEvents gozaresh_jameh_frosh As System.Windows.FrameworkElement

    Friend WithEvents Tite_423 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_426 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_4261 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_4262 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_427 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_425 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_404 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_406 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_408 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_410 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_411 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_413 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_414 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_303 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_306 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_302 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_315 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_305 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_301 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_304 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_3001 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_501 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_506 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_505 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_507 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_502 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_503 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents Tite_504 As DevExpress.Xpf.LayoutControl.Tile

    ''' <summary>
    ''' Replacing this field's value detaches any Handles-bound handlers from the previous grid and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents grid_jostejo As DevExpress.Xpf.Grid.GridControl

    Friend WithEvents image_start As System.Windows.Controls.Image

    Friend WithEvents time7Segment As DevExpress.Xpf.Gauges.DigitalGaugeControl

    Friend WithEvents text_jostejo As DevExpress.Xpf.Editors.TextEdit

    ''' <summary>
    ''' Declared the same way as text_jostejo, so one method can handle events from both editors by
    ''' listing both fields in its Handles clause.
    ''' </summary>
    Friend WithEvents text_hidden As DevExpress.Xpf.Editors.TextEdit
End Class
