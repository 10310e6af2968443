<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_traz_kharid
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
        Me.anbar = New DevExpress.XtraReports.UI.XRLabel()
        Me.gorouh = New DevExpress.XtraReports.UI.XRLabel()
        Me.kod_kala_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.groh_kala_name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.tedad_kharid_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.ril_kharid_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.tedad_frosh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.ril_frosh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.mandeh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_ril_kharid = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_ril_frosh = New DevExpress.XtraReports.UI.XRLabel()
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
        'anbar
        '
        Me.anbar.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.anbar.Name = "anbar"
        Me.anbar.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.anbar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'gorouh
        '
        Me.gorouh.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 25.0!)
        Me.gorouh.Name = "gorouh"
        Me.gorouh.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.gorouh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'kod_kala_satr
        '
        Me.kod_kala_satr.LocationFloat = New DevExpress.Utils.PointFloat(657.0!, 0.0!)
        Me.kod_kala_satr.Name = "kod_kala_satr"
        Me.kod_kala_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.kod_kala_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.kod_kala_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "kod_kala")})
        '
        'name_satr
        '
        Me.name_satr.LocationFloat = New DevExpress.Utils.PointFloat(564.0!, 0.0!)
        Me.name_satr.Name = "name_satr"
        Me.name_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "name")})
        '
        'groh_kala_name_satr
        '
        Me.groh_kala_name_satr.LocationFloat = New DevExpress.Utils.PointFloat(471.0!, 0.0!)
        Me.groh_kala_name_satr.Name = "groh_kala_name_satr"
        Me.groh_kala_name_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.groh_kala_name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.groh_kala_name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "groh_kala_name")})
        '
        'tedad_kharid_satr
        '
        Me.tedad_kharid_satr.LocationFloat = New DevExpress.Utils.PointFloat(378.0!, 0.0!)
        Me.tedad_kharid_satr.Name = "tedad_kharid_satr"
        Me.tedad_kharid_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.tedad_kharid_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.tedad_kharid_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tedad_kharid")})
        '
        'ril_kharid_satr
        '
        Me.ril_kharid_satr.LocationFloat = New DevExpress.Utils.PointFloat(285.0!, 0.0!)
        Me.ril_kharid_satr.Name = "ril_kharid_satr"
        Me.ril_kharid_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.ril_kharid_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.ril_kharid_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ril_kharid")})
        '
        'tedad_frosh_satr
        '
        Me.tedad_frosh_satr.LocationFloat = New DevExpress.Utils.PointFloat(192.0!, 0.0!)
        Me.tedad_frosh_satr.Name = "tedad_frosh_satr"
        Me.tedad_frosh_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.tedad_frosh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.tedad_frosh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tedad_frosh")})
        '
        'ril_frosh_satr
        '
        Me.ril_frosh_satr.LocationFloat = New DevExpress.Utils.PointFloat(99.0!, 0.0!)
        Me.ril_frosh_satr.Name = "ril_frosh_satr"
        Me.ril_frosh_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.ril_frosh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.ril_frosh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ril_frosh")})
        '
        'mandeh_satr
        '
        Me.mandeh_satr.LocationFloat = New DevExpress.Utils.PointFloat(6.0!, 0.0!)
        Me.mandeh_satr.Name = "mandeh_satr"
        Me.mandeh_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.mandeh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.mandeh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "mandeh")})
        '
        'jam_ril_kharid
        '
        Me.jam_ril_kharid.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.jam_ril_kharid.Name = "jam_ril_kharid"
        Me.jam_ril_kharid.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_ril_kharid.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'jam_ril_frosh
        '
        Me.jam_ril_frosh.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.jam_ril_frosh.Name = "jam_ril_frosh"
        Me.jam_ril_frosh.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_ril_frosh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.name_sherkat, Me.tarikh, Me.anbar, Me.gorouh})
        Me.ReportHeader.HeightF = 50.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.kod_kala_satr, Me.name_satr, Me.groh_kala_name_satr, Me.tedad_kharid_satr, Me.ril_kharid_satr, Me.tedad_frosh_satr, Me.ril_frosh_satr, Me.mandeh_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.jam_ril_kharid, Me.jam_ril_frosh})
        Me.ReportFooter.HeightF = 25.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_traz_kharid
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
    Friend WithEvents anbar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents gorouh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents kod_kala_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents groh_kala_name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tedad_kharid_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ril_kharid_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tedad_frosh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ril_frosh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents mandeh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_ril_kharid As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_ril_frosh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
