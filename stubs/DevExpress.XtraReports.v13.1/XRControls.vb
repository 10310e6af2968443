' Stand-in for DevExpress 13.1 (DevExpress.XtraReports.UI): the report controls a designer builds
' (XRControl, XRLabel, XRTable/XRTableRow/XRTableCell, XRPanel, XRPictureBox, XRLine, XRPageInfo), their
' collections, bindings, summaries, style priorities and scripts. Controls hold their values; nothing is drawn.

Imports System.Drawing.Printing
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting

Namespace DevExpress.XtraReports.UI

    Public Delegate Sub PreviewMouseEventHandler(sender As Object, e As PreviewMouseEventArgs)

    ''' <summary>What a mouse event in the preview carries: the brick under the mouse and the button.</summary>
    Public Class PreviewMouseEventArgs
        Inherits EventArgs

        Public Sub New(brick As VisualBrick, button As System.Windows.Forms.MouseButtons)
            Me.Brick = brick
            MouseButton = button
        End Sub

        Public ReadOnly Property Brick As VisualBrick
        Public ReadOnly Property MouseButton As System.Windows.Forms.MouseButtons
    End Class

    <Flags>
    Public Enum VerticalAnchorStyles
        None = 0
        Top = 1
        Bottom = 2
        Both = Top Or Bottom
    End Enum

    Public Enum SummaryRunning
        None = 0
        Group = 1
        Page = 2
        Report = 3
    End Enum

    Public Enum SummaryFunc
        Avg
        Count
        Custom
        DAvg
        DCount
        DStdDev
        DStdDevP
        DSum
        DVar
        DVarP
        Max
        Median
        Min
        Percentage
        RecordNumber
        RunningSum
        StdDev
        StdDevP
        Sum
        Var
        VarP
    End Enum

    Public Enum LineDirection
        Horizontal
        Vertical
        Slant
        BackSlant
    End Enum

    ''' <summary>Which of a control's own values win over its style (True = the control's own value).</summary>
    Public Class StylePriority
        Public Property UseBackColor As Boolean = True
        Public Property UseBorderColor As Boolean = True
        Public Property UseBorders As Boolean = True
        Public Property UseBorderWidth As Boolean = True
        Public Property UseBorderDashStyle As Boolean = True
        Public Property UseFont As Boolean = True
        Public Property UseForeColor As Boolean = True
        Public Property UsePadding As Boolean = True
        Public Property UseTextAlignment As Boolean = True
    End Class

    ''' <summary>Names of script procedures a control runs on its events.</summary>
    Public Class XRControlScripts
        Public Property OnTextChanged As String = ""
    End Class

    ''' <summary>Binds a control property to a data member of a data source, with a format string.</summary>
    Public Class XRBinding

        Public Sub New(propertyName As String, dataSource As Object, dataMember As String)
            Me.New(propertyName, dataSource, dataMember, "")
        End Sub

        Public Sub New(propertyName As String, dataSource As Object, dataMember As String, formatString As String)
            Me.PropertyName = propertyName
            Me.DataSource = dataSource
            Me.DataMember = dataMember
            Me.FormatString = If(formatString, "")
        End Sub

        Public ReadOnly Property PropertyName As String
        Public Property DataSource As Object
        Public Property DataMember As String
        Public Property FormatString As String

        ''' <summary>The control the binding was added to.</summary>
        Public Property Control As XRControl
    End Class

    Public Class XRBindingCollection
        Inherits Collection(Of XRBinding)

        Private ReadOnly _owner As XRControl

        Public Sub New(owner As XRControl)
            _owner = owner
        End Sub

        Public Sub AddRange(bindings As XRBinding())
            For Each b In bindings
                Add(b)
            Next
        End Sub

        ''' <summary>The binding of the given control property, or Nothing.</summary>
        Public Overloads ReadOnly Property Item(propertyName As String) As XRBinding
            Get
                For Each b In Me
                    If String.Equals(b.PropertyName, propertyName, StringComparison.OrdinalIgnoreCase) Then Return b
                Next
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As XRBinding)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            ' A control has one binding per property: a new one replaces the old.
            Dim old = Me.Item(item.PropertyName)
            If old IsNot Nothing Then
                Dim i = IndexOf(old)
                MyBase.RemoveItem(i)
                If i < index Then index -= 1
            End If
            item.Control = _owner
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As XRBinding)
            item.Control = _owner
            MyBase.SetItem(index, item)
        End Sub
    End Class

    ''' <summary>How a label sums its bound values: function, range (group, page, report) and format.</summary>
    Public Class XRSummary

        Public Sub New()
        End Sub

        Public Sub New(running As SummaryRunning, func As SummaryFunc, formatString As String)
            Me.Running = running
            Me.Func = func
            Me.FormatString = If(formatString, "")
        End Sub

        Public Property Running As SummaryRunning = SummaryRunning.None
        Public Property Func As SummaryFunc = SummaryFunc.Sum
        Public Property FormatString As String = ""
        Public Property IgnoreNullValues As Boolean
    End Class

    ''' <summary>Base of the collections of report controls: adding a control makes the owner its parent.</summary>
    Public MustInherit Class XRControlCollectionBase(Of T As XRControl)
        Inherits Collection(Of T)

        Private ReadOnly _owner As XRControl

        Protected Sub New(owner As XRControl)
            _owner = owner
        End Sub

        Public ReadOnly Property Owner As XRControl
            Get
                Return _owner
            End Get
        End Property

        Public Sub AddRange(controls As T())
            For Each c In controls
                Add(c)
            Next
        End Sub

        ''' <summary>The control with the given name, or Nothing.</summary>
        Public Overloads ReadOnly Property Item(name As String) As T
            Get
                For Each c In Me
                    If c IsNot Nothing AndAlso String.Equals(c.Name, name, StringComparison.Ordinal) Then Return c
                Next
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            If Contains(item) Then Return
            If item.Parent IsNot Nothing AndAlso item.Parent IsNot _owner Then item.Parent.RemoveChild(item)
            MyBase.InsertItem(index, item)
            item.SetParent(_owner)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            Dim old = Me(index)
            MyBase.SetItem(index, item)
            If old IsNot Nothing AndAlso old IsNot item Then old.SetParent(Nothing)
            If item IsNot Nothing Then item.SetParent(_owner)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim old = Me(index)
            MyBase.RemoveItem(index)
            If old IsNot Nothing Then old.SetParent(Nothing)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim olds = Me.ToArray()
            MyBase.ClearItems()
            For Each o In olds
                If o IsNot Nothing Then o.SetParent(Nothing)
            Next
        End Sub

        Private Function ToArray() As T()
            Dim a(Count - 1) As T
            CopyTo(a, 0)
            Return a
        End Function
    End Class

    Public Class XRControlCollection
        Inherits XRControlCollectionBase(Of XRControl)

        Public Sub New(owner As XRControl)
            MyBase.New(owner)
        End Sub
    End Class

    ''' <summary>Base of every report element: position and size, look, data bindings and child controls.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public Class XRControl
        Inherits Component

        Private _text As String = ""
        Private _font As Font
        Private _parent As XRControl
        Private _controls As XRControlCollection
        Private _dataBindings As XRBindingCollection
        Private _formattingRules As FormattingRuleCollection

        Public Sub New()
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object

        Public Overridable Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                If value <> _text Then
                    _text = value
                    OnTextChanged(EventArgs.Empty)
                End If
            End Set
        End Property

        ''' <summary>The control's own font, else its parent's (a report starts with Times New Roman 9.75).</summary>
        Public Overridable Property Font As Font
            Get
                If _font IsNot Nothing Then Return _font
                If _parent IsNot Nothing Then Return _parent.Font
                Return DefaultFont
            End Get
            Set(value As Font)
                _font = value
            End Set
        End Property

        Protected Shared ReadOnly Property DefaultFont As Font = New Font("Times New Roman", 9.75!)

        Public Property ForeColor As Color = Color.Black
        Public Property BackColor As Color = Color.Transparent
        Public Property BorderColor As Color = Color.Black
        Public Property Borders As BorderSide = BorderSide.None
        Public Property BorderWidth As Single = 1.0!
        Public Property BorderDashStyle As BorderDashStyle = BorderDashStyle.Solid
        Public Property Padding As PaddingInfo = New PaddingInfo(0, 0, 0, 0, 100.0!)
        Public Property TextAlignment As TextAlignment = TextAlignment.TopLeft
        Public Property SnapLineMargin As PaddingInfo
        Public Property SnapLinePadding As PaddingInfo
        Public Property Visible As Boolean = True
        Public Property CanGrow As Boolean = True
        Public Property KeepTogether As Boolean
        Public Property WordWrap As Boolean = True
        Public Property AnchorVertical As VerticalAnchorStyles = VerticalAnchorStyles.None
        Public Property StyleName As String = ""
        Public Property XlsxFormatString As String = ""
        Public ReadOnly Property StylePriority As New StylePriority
        Public ReadOnly Property Scripts As New XRControlScripts

        Public Property LocationFloat As PointFloat
        Public Property SizeF As SizeF = New SizeF(100.0!, 23.0!)

        Public Overridable Property WidthF As Single
            Get
                Return SizeF.Width
            End Get
            Set(value As Single)
                SizeF = New SizeF(value, SizeF.Height)
            End Set
        End Property

        Public Overridable Property HeightF As Single
            Get
                Return SizeF.Height
            End Get
            Set(value As Single)
                SizeF = New SizeF(SizeF.Width, value)
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return CInt(Math.Round(WidthF))
            End Get
            Set(value As Integer)
                WidthF = value
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return CInt(Math.Round(HeightF))
            End Get
            Set(value As Integer)
                HeightF = value
            End Set
        End Property

        Public ReadOnly Property Parent As XRControl
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>The band that holds this control (the control itself when it is a band).</summary>
        Public ReadOnly Property Band As Band
            Get
                Dim c As XRControl = Me
                While c IsNot Nothing AndAlso TypeOf c IsNot Band
                    c = c._parent
                End While
                Return DirectCast(c, Band)
            End Get
        End Property

        ''' <summary>The report at the top of the parent chain.</summary>
        Public Overridable ReadOnly Property Report As XtraReport
            Get
                Dim c As XRControl = Me
                While c IsNot Nothing AndAlso TypeOf c IsNot XtraReport
                    c = c._parent
                End While
                Return DirectCast(c, XtraReport)
            End Get
        End Property

        Public ReadOnly Property Controls As XRControlCollection
            Get
                If _controls Is Nothing Then _controls = New XRControlCollection(Me)
                Return _controls
            End Get
        End Property

        Public ReadOnly Property DataBindings As XRBindingCollection
            Get
                If _dataBindings Is Nothing Then _dataBindings = New XRBindingCollection(Me)
                Return _dataBindings
            End Get
        End Property

        Public ReadOnly Property FormattingRules As FormattingRuleCollection
            Get
                If _formattingRules Is Nothing Then _formattingRules = New FormattingRuleCollection
                Return _formattingRules
            End Get
        End Property

        ''' <summary>The style of the report's style sheet named by StyleName, or Nothing.</summary>
        Public ReadOnly Property Style As XRControlStyle
            Get
                Dim r = Report
                If r Is Nothing OrElse String.IsNullOrEmpty(StyleName) Then Return Nothing
                Return r.StyleSheet.Item(StyleName)
            End Get
        End Property

        ''' <summary>Searches this control's children, depth first, for the control with the given name.</summary>
        Public Function FindControl(name As String, ignoreCase As Boolean) As XRControl
            Dim cmp = If(ignoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
            For Each c In GetChildren()
                If c Is Nothing Then Continue For
                If String.Equals(c.Name, name, cmp) Then Return c
                Dim found = c.FindControl(name, ignoreCase)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        ''' <summary>The controls directly inside this one.</summary>
        Protected Friend Overridable Function GetChildren() As IEnumerable(Of XRControl)
            If _controls Is Nothing Then Return Array.Empty(Of XRControl)()
            Return _controls
        End Function

        Friend Sub SetParent(parent As XRControl)
            _parent = parent
        End Sub

        ''' <summary>Takes a child out of whichever of this control's collections holds it.</summary>
        Protected Friend Overridable Sub RemoveChild(child As XRControl)
            If _controls IsNot Nothing Then _controls.Remove(child)
        End Sub

        Public Event BeforePrint As PrintEventHandler
        Public Event TextChanged As EventHandler
        Public Event PreviewDoubleClick As PreviewMouseEventHandler
        Public Event PreviewMouseDown As PreviewMouseEventHandler
        Public Event PreviewMouseMove As PreviewMouseEventHandler

        Protected Overridable Sub OnTextChanged(e As EventArgs)
            RaiseEvent TextChanged(Me, e)
        End Sub

        Public Overrides Function ToString() As String
            Return If(String.IsNullOrEmpty(Name), MyBase.ToString(), Name)
        End Function
    End Class

    Public Class XRLabel
        Inherits XRControl

        Public Property Multiline As Boolean
        Public Property AutoWidth As Boolean
        Public Property Angle As Single
        Public Property Summary As XRSummary = New XRSummary
    End Class

    Public Class XRPanel
        Inherits XRControl
    End Class

    Public Class XRTableCell
        Inherits XRLabel

        Public Property Weight As Double = 1.0

        Public ReadOnly Property Row As XRTableRow
            Get
                Return TryCast(Parent, XRTableRow)
            End Get
        End Property
    End Class

    Public Class XRTableCellCollection
        Inherits XRControlCollectionBase(Of XRTableCell)

        Public Sub New(owner As XRTableRow)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class XRTableRow
        Inherits XRControl

        Private ReadOnly _cells As XRTableCellCollection

        Public Sub New()
            _cells = New XRTableCellCollection(Me)
        End Sub

        Public Property Weight As Double = 1.0

        Public ReadOnly Property Cells As XRTableCellCollection
            Get
                Return _cells
            End Get
        End Property

        Public ReadOnly Property Table As XRTable
            Get
                Return TryCast(Parent, XRTable)
            End Get
        End Property

        Protected Friend Overrides Function GetChildren() As IEnumerable(Of XRControl)
            Return MyBase.GetChildren().Concat(_cells)
        End Function

        Protected Friend Overrides Sub RemoveChild(child As XRControl)
            If TypeOf child Is XRTableCell Then _cells.Remove(DirectCast(child, XRTableCell))
            MyBase.RemoveChild(child)
        End Sub
    End Class

    Public Class XRTableRowCollection
        Inherits XRControlCollectionBase(Of XRTableRow)

        Public Sub New(owner As XRTable)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class XRTable
        Inherits XRControl
        Implements ISupportInitialize

        Private ReadOnly _rows As XRTableRowCollection
        Private _initializing As Boolean

        Public Sub New()
            _rows = New XRTableRowCollection(Me)
        End Sub

        Public ReadOnly Property Rows As XRTableRowCollection
            Get
                Return _rows
            End Get
        End Property

        Public ReadOnly Property IsInitializing As Boolean
            Get
                Return _initializing
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
        End Sub

        Protected Friend Overrides Function GetChildren() As IEnumerable(Of XRControl)
            Return MyBase.GetChildren().Concat(_rows)
        End Function

        Protected Friend Overrides Sub RemoveChild(child As XRControl)
            If TypeOf child Is XRTableRow Then _rows.Remove(DirectCast(child, XRTableRow))
            MyBase.RemoveChild(child)
        End Sub
    End Class

    Public Class XRPictureBox
        Inherits XRControl

        Public Property Image As Image
        Public Property Sizing As ImageSizeMode = ImageSizeMode.Normal
    End Class

    Public Class XRLine
        Inherits XRControl

        Public Property LineDirection As LineDirection = LineDirection.Horizontal
    End Class

    Public Class XRPageInfo
        Inherits XRLabel

        Public Property PageInfo As PageInfo = PageInfo.NumberOfTotal
        Public Property Format As String = ""
    End Class

End Namespace
