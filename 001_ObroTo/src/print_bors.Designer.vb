<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_bors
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
        Me.t_gozaresh = New DevExpress.XtraReports.UI.XRLabel()
        Me.pic = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.sharh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.tarikh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.variz_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.bardasht_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.sood_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.mandeh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.tedad_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.min_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.darsad_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_variz = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_bardasht = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_sood = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        't_gozaresh
        '
        Me.t_gozaresh.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.t_gozaresh.Name = "t_gozaresh"
        Me.t_gozaresh.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.t_gozaresh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'pic
        '
        Me.pic.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 25.0!)
        Me.pic.Name = "pic"
        Me.pic.SizeF = New System.Drawing.SizeF(100.0!, 75.0!)
        Me.pic.Sizing = DevExpress.XtraPrinting.ImageSizeMode.ZoomImage
        '
        'name_satr
        '
        Me.name_satr.LocationFloat = New DevExpress.Utils.PointFloat(675.0!, 0.0!)
        Me.name_satr.Name = "name_satr"
        Me.name_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "name")})
        '
        'sharh_satr
        '
        Me.sharh_satr.LocationFloat = New DevExpress.Utils.PointFloat(600.0!, 0.0!)
        Me.sharh_satr.Name = "sharh_satr"
        Me.sharh_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.sharh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.sharh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "sharh")})
        '
        'tarikh_satr
        '
        Me.tarikh_satr.LocationFloat = New DevExpress.Utils.PointFloat(525.0!, 0.0!)
        Me.tarikh_satr.Name = "tarikh_satr"
        Me.tarikh_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.tarikh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.tarikh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tarikh")})
        '
        'variz_satr
        '
        Me.variz_satr.LocationFloat = New DevExpress.Utils.PointFloat(450.0!, 0.0!)
        Me.variz_satr.Name = "variz_satr"
        Me.variz_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.variz_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.variz_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "variz")})
        '
        'bardasht_satr
        '
        Me.bardasht_satr.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.bardasht_satr.Name = "bardasht_satr"
        Me.bardasht_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.bardasht_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.bardasht_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "bardasht")})
        '
        'sood_satr
        '
        Me.sood_satr.LocationFloat = New DevExpress.Utils.PointFloat(300.0!, 0.0!)
        Me.sood_satr.Name = "sood_satr"
        Me.sood_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.sood_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.sood_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "sood")})
        '
        'mandeh_satr
        '
        Me.mandeh_satr.LocationFloat = New DevExpress.Utils.PointFloat(225.0!, 0.0!)
        Me.mandeh_satr.Name = "mandeh_satr"
        Me.mandeh_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.mandeh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.mandeh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "mandeh")})
        '
        'tedad_satr
        '
        Me.tedad_satr.LocationFloat = New DevExpress.Utils.PointFloat(150.0!, 0.0!)
        Me.tedad_satr.Name = "tedad_satr"
        Me.tedad_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.tedad_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.tedad_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tedad")})
        '
        'min_satr
        '
        Me.min_satr.LocationFloat = New DevExpress.Utils.PointFloat(75.0!, 0.0!)
        Me.min_satr.Name = "min_satr"
        Me.min_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.min_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.min_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "min")})
        '
        'darsad_satr
        '
        Me.darsad_satr.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.darsad_satr.Name = "darsad_satr"
        Me.darsad_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.darsad_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.darsad_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "darsad")})
        '
        'jam_variz
        '
        Me.jam_variz.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.jam_variz.Name = "jam_variz"
        Me.jam_variz.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_variz.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_variz.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "variz")})
        Me.jam_variz.Summary = New DevExpress.XtraReports.UI.XRSummary(DevExpress.XtraReports.UI.SummaryRunning.Report, DevExpress.XtraReports.UI.SummaryFunc.Sum, "{0:N0}")
        '
        'jam_bardasht
        '
        Me.jam_bardasht.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.jam_bardasht.Name = "jam_bardasht"
        Me.jam_bardasht.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_bardasht.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_bardasht.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "bardasht")})
        Me.jam_bardasht.Summary = New DevExpress.XtraReports.UI.XRSummary(DevExpress.XtraReports.UI.SummaryRunning.Report, DevExpress.XtraReports.UI.SummaryFunc.Sum, "{0:N0}")
        '
        'jam_sood
        '
        Me.jam_sood.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.jam_sood.Name = "jam_sood"
        Me.jam_sood.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_sood.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_sood.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "sood")})
        Me.jam_sood.Summary = New DevExpress.XtraReports.UI.XRSummary(DevExpress.XtraReports.UI.SummaryRunning.Report, DevExpress.XtraReports.UI.SummaryFunc.Sum, "{0:N0}")
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.t_gozaresh, Me.pic})
        Me.ReportHeader.HeightF = 105.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.name_satr, Me.sharh_satr, Me.tarikh_satr, Me.variz_satr, Me.bardasht_satr, Me.sood_satr, Me.mandeh_satr, Me.tedad_satr, Me.min_satr, Me.darsad_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.jam_variz, Me.jam_bardasht, Me.jam_sood})
        Me.ReportFooter.HeightF = 50.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_bors
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.TopMargin, Me.ReportHeader, Me.Detail, Me.ReportFooter, Me.BottomMargin})
        Me.Margins = New System.Drawing.Printing.Margins(50, 50, 30, 30)
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Version = "13.1"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents t_gozaresh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents pic As DevExpress.XtraReports.UI.XRPictureBox
    Friend WithEvents name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sharh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tarikh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents variz_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents bardasht_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sood_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents mandeh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tedad_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents min_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents darsad_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_variz As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_bardasht As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_sood As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
