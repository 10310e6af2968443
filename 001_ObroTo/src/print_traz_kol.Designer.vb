<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_traz_kol
    Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        Me.ReportFooter = New DevExpress.XtraReports.UI.ReportFooterBand()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand()
        Me.TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.sherkat = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel17 = New DevExpress.XtraReports.UI.XRLabel()
        Me.tarikh = New DevExpress.XtraReports.UI.XRLabel()
        Me.kod_kol_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.kol_title_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.bedehkar_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.bestankar_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.mandeh_bedehkar_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.mandeh_bestankar_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_bedehkar = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_bestankar = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_mandeh_bedehkar = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_mandeh_bestankar = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'sherkat
        '
        Me.sherkat.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.sherkat.Name = "sherkat"
        Me.sherkat.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel17
        '
        Me.XrLabel17.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.XrLabel17.Name = "XrLabel17"
        Me.XrLabel17.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.XrLabel17.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'tarikh
        '
        Me.tarikh.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.tarikh.Name = "tarikh"
        Me.tarikh.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.tarikh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'kod_kol_satr
        '
        Me.kod_kol_satr.LocationFloat = New DevExpress.Utils.PointFloat(625.0!, 0.0!)
        Me.kod_kol_satr.Name = "kod_kol_satr"
        Me.kod_kol_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.kod_kol_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.kod_kol_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "kod_kol")})
        '
        'kol_title_satr
        '
        Me.kol_title_satr.LocationFloat = New DevExpress.Utils.PointFloat(500.0!, 0.0!)
        Me.kol_title_satr.Name = "kol_title_satr"
        Me.kol_title_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.kol_title_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.kol_title_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "kol_title")})
        '
        'bedehkar_satr
        '
        Me.bedehkar_satr.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.bedehkar_satr.Name = "bedehkar_satr"
        Me.bedehkar_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.bedehkar_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.bedehkar_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "bedehkar")})
        '
        'bestankar_satr
        '
        Me.bestankar_satr.LocationFloat = New DevExpress.Utils.PointFloat(250.0!, 0.0!)
        Me.bestankar_satr.Name = "bestankar_satr"
        Me.bestankar_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.bestankar_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.bestankar_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "bestankar")})
        '
        'mandeh_bedehkar_satr
        '
        Me.mandeh_bedehkar_satr.LocationFloat = New DevExpress.Utils.PointFloat(125.0!, 0.0!)
        Me.mandeh_bedehkar_satr.Name = "mandeh_bedehkar_satr"
        Me.mandeh_bedehkar_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.mandeh_bedehkar_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.mandeh_bedehkar_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "mandeh_bedehkar")})
        '
        'mandeh_bestankar_satr
        '
        Me.mandeh_bestankar_satr.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.mandeh_bestankar_satr.Name = "mandeh_bestankar_satr"
        Me.mandeh_bestankar_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.mandeh_bestankar_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.mandeh_bestankar_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "mandeh_bestankar")})
        '
        'jam_bedehkar
        '
        Me.jam_bedehkar.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.jam_bedehkar.Name = "jam_bedehkar"
        Me.jam_bedehkar.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_bedehkar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_bedehkar.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "bedehkar")})
        Me.jam_bedehkar.Summary = New DevExpress.XtraReports.UI.XRSummary(DevExpress.XtraReports.UI.SummaryRunning.Report, DevExpress.XtraReports.UI.SummaryFunc.Sum, "{0:N0}")
        '
        'jam_bestankar
        '
        Me.jam_bestankar.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.jam_bestankar.Name = "jam_bestankar"
        Me.jam_bestankar.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_bestankar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_bestankar.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "bestankar")})
        Me.jam_bestankar.Summary = New DevExpress.XtraReports.UI.XRSummary(DevExpress.XtraReports.UI.SummaryRunning.Report, DevExpress.XtraReports.UI.SummaryFunc.Sum, "{0:N0}")
        '
        'jam_mandeh_bedehkar
        '
        Me.jam_mandeh_bedehkar.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.jam_mandeh_bedehkar.Name = "jam_mandeh_bedehkar"
        Me.jam_mandeh_bedehkar.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_mandeh_bedehkar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_mandeh_bedehkar.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "mandeh_bedehkar")})
        Me.jam_mandeh_bedehkar.Summary = New DevExpress.XtraReports.UI.XRSummary(DevExpress.XtraReports.UI.SummaryRunning.Report, DevExpress.XtraReports.UI.SummaryFunc.Sum, "{0:N0}")
        '
        'jam_mandeh_bestankar
        '
        Me.jam_mandeh_bestankar.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 25.0!)
        Me.jam_mandeh_bestankar.Name = "jam_mandeh_bestankar"
        Me.jam_mandeh_bestankar.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_mandeh_bestankar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_mandeh_bestankar.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "mandeh_bestankar")})
        Me.jam_mandeh_bestankar.Summary = New DevExpress.XtraReports.UI.XRSummary(DevExpress.XtraReports.UI.SummaryRunning.Report, DevExpress.XtraReports.UI.SummaryFunc.Sum, "{0:N0}")
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.sherkat, Me.XrLabel17, Me.tarikh})
        Me.ReportHeader.HeightF = 50.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.kod_kol_satr, Me.kol_title_satr, Me.bedehkar_satr, Me.bestankar_satr, Me.mandeh_bedehkar_satr, Me.mandeh_bestankar_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.jam_bedehkar, Me.jam_bestankar, Me.jam_mandeh_bedehkar, Me.jam_mandeh_bestankar})
        Me.ReportFooter.HeightF = 50.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_traz_kol
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.TopMargin, Me.ReportHeader, Me.Detail, Me.ReportFooter, Me.BottomMargin})
        Me.Margins = New System.Drawing.Printing.Margins(50, 50, 30, 30)
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Version = "13.1"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents sherkat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel17 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tarikh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents kod_kol_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents kol_title_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents bedehkar_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents bestankar_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents mandeh_bedehkar_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents mandeh_bestankar_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_bedehkar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_bestankar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_mandeh_bedehkar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_mandeh_bestankar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
