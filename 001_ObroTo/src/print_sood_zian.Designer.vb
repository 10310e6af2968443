<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_sood_zian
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
        Me.name_sherkat = New DevExpress.XtraReports.UI.XRLabel()
        Me.tarikh = New DevExpress.XtraReports.UI.XRLabel()
        Me.moi_id_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.moi_title_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.bedehkar_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.bestankar_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.mablagh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_daramad = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_hazineh = New DevExpress.XtraReports.UI.XRLabel()
        Me.sood_khales = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'name_sherkat
        '
        Me.name_sherkat.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.name_sherkat.Name = "name_sherkat"
        Me.name_sherkat.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.name_sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'tarikh
        '
        Me.tarikh.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.tarikh.Name = "tarikh"
        Me.tarikh.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.tarikh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'moi_id_satr
        '
        Me.moi_id_satr.LocationFloat = New DevExpress.Utils.PointFloat(600.0!, 0.0!)
        Me.moi_id_satr.Name = "moi_id_satr"
        Me.moi_id_satr.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
        Me.moi_id_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.moi_id_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "moi_id")})
        '
        'moi_title_satr
        '
        Me.moi_title_satr.LocationFloat = New DevExpress.Utils.PointFloat(450.0!, 0.0!)
        Me.moi_title_satr.Name = "moi_title_satr"
        Me.moi_title_satr.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
        Me.moi_title_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.moi_title_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "moi_title")})
        '
        'bedehkar_satr
        '
        Me.bedehkar_satr.LocationFloat = New DevExpress.Utils.PointFloat(300.0!, 0.0!)
        Me.bedehkar_satr.Name = "bedehkar_satr"
        Me.bedehkar_satr.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
        Me.bedehkar_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.bedehkar_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "bedehkar")})
        '
        'bestankar_satr
        '
        Me.bestankar_satr.LocationFloat = New DevExpress.Utils.PointFloat(150.0!, 0.0!)
        Me.bestankar_satr.Name = "bestankar_satr"
        Me.bestankar_satr.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
        Me.bestankar_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.bestankar_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "bestankar")})
        '
        'mablagh_satr
        '
        Me.mablagh_satr.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.mablagh_satr.Name = "mablagh_satr"
        Me.mablagh_satr.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
        Me.mablagh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.mablagh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "mablagh")})
        '
        'jam_daramad
        '
        Me.jam_daramad.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.jam_daramad.Name = "jam_daramad"
        Me.jam_daramad.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_daramad.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'jam_hazineh
        '
        Me.jam_hazineh.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.jam_hazineh.Name = "jam_hazineh"
        Me.jam_hazineh.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_hazineh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'sood_khales
        '
        Me.sood_khales.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.sood_khales.Name = "sood_khales"
        Me.sood_khales.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.sood_khales.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.name_sherkat, Me.tarikh})
        Me.ReportHeader.HeightF = 25.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.moi_id_satr, Me.moi_title_satr, Me.bedehkar_satr, Me.bestankar_satr, Me.mablagh_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.jam_daramad, Me.jam_hazineh, Me.sood_khales})
        Me.ReportFooter.HeightF = 50.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_sood_zian
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.TopMargin, Me.ReportHeader, Me.Detail, Me.ReportFooter, Me.BottomMargin})
        Me.Margins = New System.Drawing.Printing.Margins(50, 50, 30, 30)
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Version = "13.1"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents name_sherkat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tarikh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents moi_id_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents moi_title_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents bedehkar_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents bestankar_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents mablagh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_daramad As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_hazineh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sood_khales As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
