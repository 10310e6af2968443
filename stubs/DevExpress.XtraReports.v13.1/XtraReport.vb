' Stand-in for DevExpress 13.1 (DevExpress.XtraReports.UI): bands, styles, calculated fields, formatting
' rules, the report itself (XtraReport, with its data source, page settings and printing system) and
' ReportPrintTool. No reporting engine: CreateDocument builds no pages, the previews show nothing, Print
' sends no pages and the exports write nothing.

Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting

Namespace DevExpress.XtraReports.UI

    Public Enum MultiColumnMode
        None
        UseColumnCount
        UseColumnWidth
    End Enum

    Public Enum ReportUnit
        HundredthsOfAnInch
        TenthsOfAMillimeter
        Pixels
    End Enum

    Public Enum FieldType
        None
        [String]
        [DateTime]
        [TimeSpan]
        [Byte]
        Int16
        Int32
        [Single]
        [Double]
        [Decimal]
        [Boolean]
        Guid
    End Enum

    ''' <summary>How a detail band lays its rows out in columns.</summary>
    Public Class MultiColumn
        Public Property Mode As MultiColumnMode = MultiColumnMode.None
    End Class

    ''' <summary>A horizontal strip of a report that holds controls.</summary>
    Public MustInherit Class Band
        Inherits XRControl

        Protected Sub New()
            HeightF = 100.0!
        End Sub

        ''' <summary>Whether the band is shown opened in the designer.</summary>
        Public Property Expanded As Boolean = True
    End Class

    ''' <summary>How many detail rows a report prints without data or shows in the designer.</summary>
    Public Class ReportPrintOptions
        Public Property DetailCountAtDesignTime As Integer
        Public Property DetailCountOnEmptyDataSource As Integer = 1
    End Class

    Public Class DetailBand
        Inherits Band

        Public Property KeepTogetherWithDetailReports As Boolean
        Public ReadOnly Property MultiColumn As New MultiColumn
    End Class

    Public Class TopMarginBand
        Inherits Band
    End Class

    Public Class BottomMarginBand
        Inherits Band
    End Class

    Public Class PageHeaderBand
        Inherits Band
    End Class

    Public Class PageFooterBand
        Inherits Band
    End Class

    Public Class ReportHeaderBand
        Inherits Band
    End Class

    Public Class ReportFooterBand
        Inherits Band
    End Class

    Public Class BandCollection
        Inherits XRControlCollectionBase(Of Band)

        Public Sub New(owner As XtraReportBase)
            MyBase.New(owner)
        End Sub

    End Class

    ''' <summary>A named set of looks that controls take through StyleName.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public Class XRControlStyle
        Inherits Component

        Public Property Name As String = ""
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Empty
        Public Property BackColor As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
        Public Property Borders As BorderSide = BorderSide.None
        Public Property BorderWidth As Single = 1.0!
        Public Property BorderDashStyle As BorderDashStyle = BorderDashStyle.Solid
        Public Property Padding As PaddingInfo
        Public Property TextAlignment As TextAlignment = TextAlignment.TopLeft
    End Class

    Public Class XRControlStyleSheet
        Inherits Collection(Of XRControlStyle)

        Public Sub AddRange(styles As XRControlStyle())
            For Each s In styles
                Add(s)
            Next
        End Sub

        Public Overloads ReadOnly Property Item(name As String) As XRControlStyle
            Get
                For Each s In Me
                    If s IsNot Nothing AndAlso s.Name = name Then Return s
                Next
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>A field computed from an expression over the report's data member.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public Class CalculatedField
        Inherits Component

        Public Property Name As String = ""
        Public Property DisplayName As String = ""
        Public Property Expression As String = ""
        Public Property DataMember As String = ""
        Public Property DataSource As Object
        Public Property FieldType As FieldType = FieldType.None
    End Class

    Public Class CalculatedFieldCollection
        Inherits Collection(Of CalculatedField)

        Public Sub AddRange(fields As CalculatedField())
            For Each f In fields
                Add(f)
            Next
        End Sub
    End Class

    ''' <summary>A condition under which a control takes other looks.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public Class FormattingRule
        Inherits Component

        Public Property Name As String = ""
        Public Property DataMember As String = ""
        Public Property DataSource As Object
    End Class

    Public Class FormattingRuleCollection
        Inherits Collection(Of FormattingRule)

        Public Sub AddRange(rules As FormattingRule())
            For Each r In rules
                Add(r)
            Next
        End Sub
    End Class

    Public Class FormattingRuleSheet
        Inherits FormattingRuleCollection
    End Class

    ''' <summary>A report body bound to data: its bands and its data source/member.</summary>
    Public Class XtraReportBase
        Inherits Band

        Private ReadOnly _bands As BandCollection

        Public Sub New()
            _bands = New BandCollection(Me)
        End Sub

        Public ReadOnly Property Bands As BandCollection
            Get
                Return _bands
            End Get
        End Property

        Public Property DataSource As Object
        Public Property DataMember As String = ""
        Public Property FilterString As String = ""

        ''' <summary>Position of the data row the report is on (the first row until a document is built).</summary>
        Public Property CurrentRowIndex As Integer

        ''' <summary>The rows of DataSource (a DataSet's table named by DataMember, a DataTable, a DataView or a list).</summary>
        Protected Function GetDataList() As IList
            Dim src = DataSource
            If TypeOf src Is DataSet Then
                Dim ds = DirectCast(src, DataSet)
                Dim tableName = If(DataMember, "")
                If tableName.Contains(".") Then tableName = tableName.Substring(0, tableName.IndexOf("."c))
                If tableName = "" Then
                    src = If(ds.Tables.Count > 0, ds.Tables(0), Nothing)
                ElseIf ds.Tables.Contains(tableName) Then
                    src = ds.Tables(tableName)
                Else
                    Return Nothing
                End If
            End If
            If TypeOf src Is DataTable Then Return DirectCast(src, DataTable).DefaultView
            If TypeOf src Is IListSource Then Return DirectCast(src, IListSource).GetList()
            Return TryCast(src, IList)
        End Function

        ''' <summary>The current data row, or Nothing when there is none.</summary>
        Public Function GetCurrentRow() As Object
            Dim list = GetDataList()
            If list Is Nothing OrElse CurrentRowIndex < 0 OrElse CurrentRowIndex >= list.Count Then Return Nothing
            Return list(CurrentRowIndex)
        End Function

        ''' <summary>The value of the named column in the current data row, or Nothing.</summary>
        Public Function GetCurrentColumnValue(columnName As String) As Object
            Dim row = GetCurrentRow()
            If row Is Nothing Then Return Nothing
            If TypeOf row Is DataRowView Then
                Dim drv = DirectCast(row, DataRowView)
                If Not drv.Row.Table.Columns.Contains(columnName) Then Return Nothing
                Return drv(columnName)
            End If
            If TypeOf row Is DataRow Then
                Dim dr = DirectCast(row, DataRow)
                If Not dr.Table.Columns.Contains(columnName) Then Return Nothing
                Return dr(columnName)
            End If
            Dim prop = TypeDescriptor.GetProperties(row).Find(columnName, True)
            Return If(prop Is Nothing, Nothing, prop.GetValue(row))
        End Function

        Public Function GetCurrentColumnValue(Of T)(columnName As String) As T
            Dim v = GetCurrentColumnValue(columnName)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
            Return CType(Convert.ChangeType(v, GetType(T), Globalization.CultureInfo.CurrentCulture), T)
        End Function

        Protected Friend Overrides Function GetChildren() As IEnumerable(Of XRControl)
            Return MyBase.GetChildren().Concat(_bands)
        End Function

        Protected Friend Overrides Sub RemoveChild(child As XRControl)
            If TypeOf child Is Band Then _bands.Remove(DirectCast(child, Band))
            MyBase.RemoveChild(child)
        End Sub
    End Class

    ''' <summary>A report: bands, styles and fields, page settings and the printing system its document goes to.</summary>
    Public Class XtraReport
        Inherits XtraReportBase
        Implements ISupportInitialize

        Private _printingSystem As PrintingSystemBase
        Private _initializing As Boolean

        Public Sub New()
        End Sub

        Public Property Version As String = ""
        Public Property DisplayName As String = ""
        Public Property ReportUnit As ReportUnit = ReportUnit.HundredthsOfAnInch
        Public Property PaperKind As PaperKind = PaperKind.Letter
        Public Property Landscape As Boolean
        Public Property Margins As Margins = New Margins(100, 100, 100, 100)
        Public Property PageWidth As Integer = 850
        Public Property PageHeight As Integer = 1100
        Public Property PrinterName As String = ""
        Public Property ShowPreviewMarginLines As Boolean = True
        Public Property ShowPrintMarginsWarning As Boolean = True
        Public Property ShowPrintStatusDialog As Boolean = True
        Public Property RightToLeft As System.Windows.Forms.RightToLeft = System.Windows.Forms.RightToLeft.Inherit
        Public Property RightToLeftLayout As Boolean

        Public ReadOnly Property ReportPrintOptions As New ReportPrintOptions
        Public ReadOnly Property StyleSheet As New XRControlStyleSheet
        Public ReadOnly Property CalculatedFields As New CalculatedFieldCollection
        Public ReadOnly Property FormattingRuleSheet As New FormattingRuleSheet

        Public Overrides ReadOnly Property Report As XtraReport
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property PrintingSystem As PrintingSystemBase
            Get
                If _printingSystem Is Nothing Then
                    _printingSystem = New PrintingSystem
                    ApplyPageSettings()
                End If
                Return _printingSystem
            End Get
        End Property

        Public ReadOnly Property Pages As PageList
            Get
                Return PrintingSystem.Pages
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

        Private Sub ApplyPageSettings()
            XtraPageSettingsBase.ApplyPageSettings(_printingSystem.PageSettings, PaperKind, New Size(PageWidth, PageHeight), Margins, New Margins(0, 0, 0, 0), Landscape)
            _printingSystem.PageSettings.PrinterName = PrinterName
        End Sub

        ''' <summary>Builds the document: takes the report's page settings and starts from no pages.
        ''' The stand-in renders no bands, so the document stays without pages.</summary>
        Public Sub CreateDocument()
            CreateDocument(False)
        End Sub

        Public Sub CreateDocument(buildPagesInBackground As Boolean)
            Dim ps = PrintingSystem
            ApplyPageSettings()
            ps.ClearContent()
            CurrentRowIndex = 0
        End Sub

        ''' <summary>Prints the document on PrinterName (the default printer when empty); it has no pages to send.</summary>
        Public Sub Print()
            Print(PrinterName)
        End Sub

        Public Sub Print(printerName As String)
            If Not String.IsNullOrEmpty(printerName) Then Me.PrinterName = printerName
            If Pages.Count = 0 Then CreateDocument()
        End Sub

        ' Exports build the document and hand it to the printing system, which writes no pages.
        Public Sub ExportToHtml(path As String)
            If Pages.Count = 0 Then CreateDocument()
            PrintingSystem.ExportToHtml(path)
        End Sub

        Public Sub ExportToPdf(path As String)
            If Pages.Count = 0 Then CreateDocument()
            PrintingSystem.ExportToPdf(path)
        End Sub

        Public Sub ExportToXls(path As String)
            If Pages.Count = 0 Then CreateDocument()
            PrintingSystem.ExportToXls(path)
        End Sub

        Public Sub ExportToXlsx(path As String)
            If Pages.Count = 0 Then CreateDocument()
            PrintingSystem.ExportToXlsx(path)
        End Sub

        Public Sub ExportToImage(path As String)
            If Pages.Count = 0 Then CreateDocument()
            PrintingSystem.ExportToImage(path)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _printingSystem IsNot Nothing Then
                _printingSystem.Dispose()
                _printingSystem = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>Previews and prints a report. The previews build the document and show no window here.</summary>
    Public Class ReportPrintTool
        Implements IDisposable

        Private ReadOnly _report As XtraReport
        Private _disposed As Boolean

        Public Sub New(report As XtraReport)
            If report Is Nothing Then Throw New ArgumentNullException(NameOf(report))
            _report = report
        End Sub

        Public ReadOnly Property Report As XtraReport
            Get
                Return _report
            End Get
        End Property

        Public ReadOnly Property PrintingSystem As PrintingSystemBase
            Get
                Return _report.PrintingSystem
            End Get
        End Property

        Private Sub EnsureDocument()
            If _disposed Then Throw New ObjectDisposedException(NameOf(ReportPrintTool))
            If _report.Pages.Count = 0 Then _report.CreateDocument()
        End Sub

        Public Sub ShowRibbonPreview()
            EnsureDocument()
        End Sub

        Public Sub ShowRibbonPreview(lookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel)
            EnsureDocument()
        End Sub

        Public Sub ShowRibbonPreviewDialog()
            EnsureDocument()
        End Sub

        Public Sub ShowRibbonPreviewDialog(lookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel)
            EnsureDocument()
        End Sub

        Public Sub Print()
            If _disposed Then Throw New ObjectDisposedException(NameOf(ReportPrintTool))
            _report.Print()
        End Sub

        Public Sub Print(printerName As String)
            If _disposed Then Throw New ObjectDisposedException(NameOf(ReportPrintTool))
            _report.Print(printerName)
        End Sub

        ''' <summary>Ends the tool; the report stays with its owner.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _disposed = True
        End Sub
    End Class

End Namespace
