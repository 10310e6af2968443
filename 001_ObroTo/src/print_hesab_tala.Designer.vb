<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_hesab_tala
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
        Me.XrLabel4 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel23 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel24 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPictureBox1 = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.tarikh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.shomareh_sanad_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.sharh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.debit_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.credit_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.mandeh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel8 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel11 = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_vared = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_sader = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'XrLabel4
        '
        Me.XrLabel4.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.XrLabel4.Name = "XrLabel4"
        Me.XrLabel4.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.XrLabel4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel23
        '
        Me.XrLabel23.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.XrLabel23.Name = "XrLabel23"
        Me.XrLabel23.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.XrLabel23.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel24
        '
        Me.XrLabel24.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.XrLabel24.Name = "XrLabel24"
        Me.XrLabel24.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.XrLabel24.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrPictureBox1
        '
        Me.XrPictureBox1.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 50.0!)
        Me.XrPictureBox1.Name = "XrPictureBox1"
        Me.XrPictureBox1.SizeF = New System.Drawing.SizeF(100.0!, 75.0!)
        Me.XrPictureBox1.Sizing = DevExpress.XtraPrinting.ImageSizeMode.ZoomImage
        '
        'tarikh_satr
        '
        Me.tarikh_satr.LocationFloat = New DevExpress.Utils.PointFloat(625.0!, 0.0!)
        Me.tarikh_satr.Name = "tarikh_satr"
        Me.tarikh_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.tarikh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.tarikh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tarikh")})
        '
        'shomareh_sanad_satr
        '
        Me.shomareh_sanad_satr.LocationFloat = New DevExpress.Utils.PointFloat(500.0!, 0.0!)
        Me.shomareh_sanad_satr.Name = "shomareh_sanad_satr"
        Me.shomareh_sanad_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.shomareh_sanad_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.shomareh_sanad_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "shomareh_sanad")})
        '
        'sharh_satr
        '
        Me.sharh_satr.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.sharh_satr.Name = "sharh_satr"
        Me.sharh_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.sharh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.sharh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "sharhsorat")})
        '
        'debit_satr
        '
        Me.debit_satr.LocationFloat = New DevExpress.Utils.PointFloat(250.0!, 0.0!)
        Me.debit_satr.Name = "debit_satr"
        Me.debit_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.debit_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.debit_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "bedehi_ril")})
        '
        'credit_satr
        '
        Me.credit_satr.LocationFloat = New DevExpress.Utils.PointFloat(125.0!, 0.0!)
        Me.credit_satr.Name = "credit_satr"
        Me.credit_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.credit_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.credit_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "talab_ril")})
        '
        'mandeh_satr
        '
        Me.mandeh_satr.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.mandeh_satr.Name = "mandeh_satr"
        Me.mandeh_satr.SizeF = New System.Drawing.SizeF(125.0!, 23.0!)
        Me.mandeh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.mandeh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "mandeh")})
        '
        'XrLabel8
        '
        Me.XrLabel8.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.XrLabel8.Name = "XrLabel8"
        Me.XrLabel8.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.XrLabel8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel11
        '
        Me.XrLabel11.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.XrLabel11.Name = "XrLabel11"
        Me.XrLabel11.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.XrLabel11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'jam_vared
        '
        Me.jam_vared.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.jam_vared.Name = "jam_vared"
        Me.jam_vared.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_vared.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'jam_sader
        '
        Me.jam_sader.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 25.0!)
        Me.jam_sader.Name = "jam_sader"
        Me.jam_sader.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_sader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel4, Me.XrLabel23, Me.XrLabel24, Me.XrPictureBox1})
        Me.ReportHeader.HeightF = 130.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.tarikh_satr, Me.shomareh_sanad_satr, Me.sharh_satr, Me.debit_satr, Me.credit_satr, Me.mandeh_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel8, Me.XrLabel11, Me.jam_vared, Me.jam_sader})
        Me.ReportFooter.HeightF = 50.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_hesab_tala
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.TopMargin, Me.ReportHeader, Me.Detail, Me.ReportFooter, Me.BottomMargin})
        Me.Margins = New System.Drawing.Printing.Margins(50, 50, 30, 30)
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Version = "13.1"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents XrLabel4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel23 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel24 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPictureBox1 As DevExpress.XtraReports.UI.XRPictureBox
    Friend WithEvents tarikh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents shomareh_sanad_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sharh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents debit_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents credit_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents mandeh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel8 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_vared As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_sader As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
