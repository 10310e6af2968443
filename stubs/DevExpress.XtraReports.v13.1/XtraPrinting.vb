' Stand-in for DevExpress 13.1 (DevExpress.XtraPrinting): the values report controls carry (PaddingInfo,
' BorderSide, TextAlignment, BorderDashStyle, ImageSizeMode) and the printing system a report hands to its
' preview: page settings, document, pages and bricks. Nothing is rendered, so a document has no pages and
' the exports write nothing.

Imports System.Drawing.Printing

Namespace DevExpress.XtraPrinting

    ''' <summary>Inner spacing of a control, in units of Dpi (100 = hundredths of an inch).</summary>
    <Serializable>
    Public Structure PaddingInfo

        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer, dpi As Single)
            Me.Left = left
            Me.Right = right
            Me.Top = top
            Me.Bottom = bottom
            Me.Dpi = dpi
        End Sub

        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.New(left, right, top, bottom, 100.0!)
        End Sub

        Public Sub New(all As Integer)
            Me.New(all, all, all, all, 100.0!)
        End Sub

        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
        Public Property Dpi As Single

        ''' <summary>The common value when all four sides are equal, otherwise -1.</summary>
        Public Property All As Integer
            Get
                If Left = Right AndAlso Left = Top AndAlso Left = Bottom Then Return Left
                Return -1
            End Get
            Set(value As Integer)
                Left = value : Right = value : Top = value : Bottom = value
            End Set
        End Property

        Public Shared ReadOnly Empty As New PaddingInfo(0, 0, 0, 0, 0)

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}, {3}, {4}", Left, Right, Top, Bottom, Dpi)
        End Function
    End Structure

    <Flags>
    Public Enum BorderSide
        None = 0
        Left = 1
        Top = 2
        Right = 4
        Bottom = 8
        All = Left Or Top Or Right Or Bottom
    End Enum

    Public Enum TextAlignment
        TopLeft = 1
        TopCenter = 2
        TopRight = 4
        MiddleLeft = 16
        MiddleCenter = 32
        MiddleRight = 64
        BottomLeft = 256
        BottomCenter = 512
        BottomRight = 1024
        TopJustify = 8
        MiddleJustify = 128
        BottomJustify = 2048
    End Enum

    Public Enum BorderDashStyle
        Solid = 0
        Dash = 1
        Dot = 2
        DashDot = 3
        DashDotDot = 4
        [Double] = 5
    End Enum

    Public Enum PageInfo
        None
        Number
        NumberOfTotal
        RomLowNumber
        RomHiNumber
        DateTime
        UserName
        Total
    End Enum

    Public Enum ImageSizeMode
        Normal = 0
        StretchImage = 1
        AutoSize = 2
        CenterImage = 3
        ZoomImage = 4
        Squeeze = 5
        Tile = 6
    End Enum

    ''' <summary>Converts lengths between GDI+ units (Document = 1/300 inch, Display and Pixel = 1/96 inch).</summary>
    Public NotInheritable Class GraphicsUnitConverter

        Private Sub New()
        End Sub

        ''' <summary>How many units of the given kind make one inch.</summary>
        Public Shared Function GetDpi(unit As GraphicsUnit) As Single
            Select Case unit
                Case GraphicsUnit.Inch : Return 1.0!
                Case GraphicsUnit.Document : Return 300.0!
                Case GraphicsUnit.Point : Return 72.0!
                Case GraphicsUnit.Millimeter : Return 25.4!
                Case GraphicsUnit.Pixel, GraphicsUnit.Display, GraphicsUnit.World : Return 96.0!
                Case Else : Throw New ArgumentOutOfRangeException(NameOf(unit))
            End Select
        End Function

        Public Shared Function Convert(value As Single, fromUnit As GraphicsUnit, toUnit As GraphicsUnit) As Single
            Return value * GetDpi(toUnit) / GetDpi(fromUnit)
        End Function

        Public Shared Function Convert(value As Single, fromDpi As Single, toDpi As Single) As Single
            Return value * toDpi / fromDpi
        End Function
    End Class

    ''' <summary>One printed element of a page; Rect is in document units (1/300 inch).</summary>
    Public Class Brick

        Public Property Rect As RectangleF
        Public Property Text As String = ""
        Public Property Value As Object

        ''' <summary>The bricks nested in this one (a panel's labels, a table's cells).</summary>
        Public ReadOnly Property InnerBricks As New List(Of Brick)
    End Class

    ''' <summary>A brick that draws something (borders, background, text).</summary>
    Public Class VisualBrick
        Inherits Brick

        Public Property BackColor As Color = Color.Transparent
        Public Property BorderColor As Color = Color.Black
        Public Property BorderWidth As Single
        Public Property Padding As PaddingInfo
    End Class

    ''' <summary>One page of a built document, holding its bricks.</summary>
    Public Class Page

        Public ReadOnly Property InnerBricks As New List(Of Brick)
        Public Property Index As Integer
    End Class

    Public Class PageList
        Inherits Collection(Of Page)
    End Class

    ''' <summary>The document a printing system builds: its pages and how it fits on paper.</summary>
    Public Class Document

        Public Property Name As String = "Document"
        Public Property AutoFitToPagesWidth As Integer
        Public ReadOnly Property Pages As New PageList

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Pages.Count = 0
            End Get
        End Property
    End Class

    ''' <summary>Paper, orientation and margins of a printing system's document (hundredths of an inch).</summary>
    Public Class XtraPageSettingsBase

        Private ReadOnly _owner As PrintingSystemBase
        Private _paperKind As PaperKind = PaperKind.Letter
        Private _landscape As Boolean
        Private _margins As New Margins(100, 100, 100, 100)
        Private _minMargins As New Margins(0, 0, 0, 0)
        Private _customSize As New Size(850, 1100)
        Private _printerName As String = ""

        Public Sub New(owner As PrintingSystemBase)
            _owner = owner
        End Sub

        Public Property PaperKind As PaperKind
            Get
                Return _paperKind
            End Get
            Set(value As PaperKind)
                If _paperKind <> value Then _paperKind = value : Changed()
            End Set
        End Property

        Public Property Landscape As Boolean
            Get
                Return _landscape
            End Get
            Set(value As Boolean)
                If _landscape <> value Then _landscape = value : Changed()
            End Set
        End Property

        Public Property Margins As Margins
            Get
                Return _margins
            End Get
            Set(value As Margins)
                _margins = value : Changed()
            End Set
        End Property

        Public Property MinMargins As Margins
            Get
                Return _minMargins
            End Get
            Set(value As Margins)
                _minMargins = value
            End Set
        End Property

        ''' <summary>The paper size before turning for landscape, in hundredths of an inch.</summary>
        Public Property PaperSize As Size
            Get
                Return _customSize
            End Get
            Set(value As Size)
                If _customSize <> value Then _customSize = value : Changed()
            End Set
        End Property

        Public Property PrinterName As String
            Get
                Return _printerName
            End Get
            Set(value As String)
                _printerName = If(value, "")
            End Set
        End Property

        ''' <summary>The page rectangle, turned when Landscape is set.</summary>
        Public ReadOnly Property Bounds As Rectangle
            Get
                If _landscape Then Return New Rectangle(0, 0, _customSize.Height, _customSize.Width)
                Return New Rectangle(0, 0, _customSize.Width, _customSize.Height)
            End Get
        End Property

        Private Sub Changed()
            If _owner IsNot Nothing Then _owner.OnPageSettingsChanged(EventArgs.Empty)
        End Sub

        Public Shared Sub ApplyPageSettings(pageSettings As XtraPageSettingsBase, paperKind As PaperKind, customPaperSize As Size, margins As Margins, minMargins As Margins, landscape As Boolean)
            If pageSettings Is Nothing Then Throw New ArgumentNullException(NameOf(pageSettings))
            ' customPaperSize is given as the page is seen (already turned for landscape).
            Dim size = If(landscape, New Size(customPaperSize.Height, customPaperSize.Width), customPaperSize)
            Dim differs = pageSettings._paperKind <> paperKind OrElse pageSettings._customSize <> size OrElse
                pageSettings._landscape <> landscape OrElse (margins IsNot Nothing AndAlso Not margins.Equals(pageSettings._margins))
            pageSettings._paperKind = paperKind
            pageSettings._customSize = size
            pageSettings._landscape = landscape
            If margins IsNot Nothing Then pageSettings._margins = margins
            If minMargins IsNot Nothing Then pageSettings._minMargins = minMargins
            If differs Then pageSettings.Changed()
        End Sub
    End Class

    ''' <summary>Holds a document and its page settings, and exports it.</summary>
    Public Class PrintingSystemBase
        Inherits Component

        Private _pageSettings As XtraPageSettingsBase

        Public Sub New()
            _pageSettings = New XtraPageSettingsBase(Me)
        End Sub

        Public ReadOnly Property PageSettings As XtraPageSettingsBase
            Get
                Return _pageSettings
            End Get
        End Property

        Public ReadOnly Property Document As New Document

        Public ReadOnly Property Pages As PageList
            Get
                Return Document.Pages
            End Get
        End Property

        Public Event PageSettingsChanged As EventHandler
        Public Event AfterChange As EventHandler

        Protected Friend Overridable Sub OnPageSettingsChanged(e As EventArgs)
            RaiseEvent PageSettingsChanged(Me, e)
        End Sub

        ''' <summary>Drops the built pages, as before the document is built again.</summary>
        Public Sub ClearContent()
            Document.Pages.Clear()
            RaiseEvent AfterChange(Me, EventArgs.Empty)
        End Sub

        ' The exports write the document's pages; the stand-in renders none, so nothing is written.
        Public Overridable Sub ExportToImage(filePath As String)
            CheckPath(filePath)
        End Sub

        Public Overridable Sub ExportToImage(filePath As String, format As System.Drawing.Imaging.ImageFormat)
            CheckPath(filePath)
        End Sub

        Public Overridable Sub ExportToXls(filePath As String)
            CheckPath(filePath)
        End Sub

        Public Overridable Sub ExportToXlsx(filePath As String)
            CheckPath(filePath)
        End Sub

        Public Overridable Sub ExportToPdf(filePath As String)
            CheckPath(filePath)
        End Sub

        Public Overridable Sub ExportToHtml(filePath As String)
            CheckPath(filePath)
        End Sub

        Protected Shared Sub CheckPath(filePath As String)
            If String.IsNullOrEmpty(filePath) Then Throw New ArgumentException("A file path is required.", NameOf(filePath))
        End Sub
    End Class

    Public Class PrintingSystem
        Inherits PrintingSystemBase
    End Class

End Namespace

Namespace DevExpress.XtraPrinting.Native

    ''' <summary>Walks bricks depth first: each brick, then the bricks inside it.</summary>
    Public Class NestedBrickIterator

        Private ReadOnly _stack As New Stack(Of IEnumerator(Of Brick))
        Private _current As Brick

        Public Sub New(bricks As IEnumerable(Of Brick))
            _stack.Push(If(bricks, Array.Empty(Of Brick)()).GetEnumerator())
        End Sub

        Public ReadOnly Property CurrentBrick As Brick
            Get
                Return _current
            End Get
        End Property

        Public Function MoveNext() As Boolean
            If _current IsNot Nothing AndAlso _current.InnerBricks.Count > 0 Then
                _stack.Push(_current.InnerBricks.GetEnumerator())
            End If
            While _stack.Count > 0
                Dim en = _stack.Peek()
                If en.MoveNext() Then
                    _current = en.Current
                    Return True
                End If
                _stack.Pop()
            End While
            _current = Nothing
            Return False
        End Function
    End Class

End Namespace
