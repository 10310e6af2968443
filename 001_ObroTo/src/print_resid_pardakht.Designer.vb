<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_resid_pardakht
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
        Me.sharh_faaliat = New DevExpress.XtraReports.UI.XRLabel()
        Me.adres = New DevExpress.XtraReports.UI.XRLabel()
        Me.row_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.tarikh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.shomareh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.sharh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.bank_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jari_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.shomareh_chek_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.ril_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.sandoghdar_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_ril = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_horof = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'name_sherkat
        '
        Me.name_sherkat.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.name_sherkat.Name = "name_sherkat"
        Me.name_sherkat.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.name_sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'sharh_faaliat
        '
        Me.sharh_faaliat.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.sharh_faaliat.Name = "sharh_faaliat"
        Me.sharh_faaliat.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.sharh_faaliat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'adres
        '
        Me.adres.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.adres.Name = "adres"
        Me.adres.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.adres.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'row_satr
        '
        Me.row_satr.LocationFloat = New DevExpress.Utils.PointFloat(675.0!, 0.0!)
        Me.row_satr.Name = "row_satr"
        Me.row_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.row_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.row_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "row")})
        '
        'tarikh_satr
        '
        Me.tarikh_satr.LocationFloat = New DevExpress.Utils.PointFloat(600.0!, 0.0!)
        Me.tarikh_satr.Name = "tarikh_satr"
        Me.tarikh_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.tarikh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.tarikh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tarikh")})
        '
        'shomareh_satr
        '
        Me.shomareh_satr.LocationFloat = New DevExpress.Utils.PointFloat(525.0!, 0.0!)
        Me.shomareh_satr.Name = "shomareh_satr"
        Me.shomareh_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.shomareh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.shomareh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "shomareh")})
        '
        'name_satr
        '
        Me.name_satr.LocationFloat = New DevExpress.Utils.PointFloat(450.0!, 0.0!)
        Me.name_satr.Name = "name_satr"
        Me.name_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "name")})
        '
        'sharh_satr
        '
        Me.sharh_satr.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.sharh_satr.Name = "sharh_satr"
        Me.sharh_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.sharh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.sharh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "sharh")})
        '
        'bank_satr
        '
        Me.bank_satr.LocationFloat = New DevExpress.Utils.PointFloat(300.0!, 0.0!)
        Me.bank_satr.Name = "bank_satr"
        Me.bank_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.bank_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.bank_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "bank")})
        '
        'jari_satr
        '
        Me.jari_satr.LocationFloat = New DevExpress.Utils.PointFloat(225.0!, 0.0!)
        Me.jari_satr.Name = "jari_satr"
        Me.jari_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.jari_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jari_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "jari")})
        '
        'shomareh_chek_satr
        '
        Me.shomareh_chek_satr.LocationFloat = New DevExpress.Utils.PointFloat(150.0!, 0.0!)
        Me.shomareh_chek_satr.Name = "shomareh_chek_satr"
        Me.shomareh_chek_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.shomareh_chek_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.shomareh_chek_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "shomareh_chek")})
        '
        'ril_satr
        '
        Me.ril_satr.LocationFloat = New DevExpress.Utils.PointFloat(75.0!, 0.0!)
        Me.ril_satr.Name = "ril_satr"
        Me.ril_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.ril_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.ril_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ril")})
        '
        'sandoghdar_satr
        '
        Me.sandoghdar_satr.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.sandoghdar_satr.Name = "sandoghdar_satr"
        Me.sandoghdar_satr.SizeF = New System.Drawing.SizeF(75.0!, 23.0!)
        Me.sandoghdar_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.sandoghdar_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "sandoghdar")})
        '
        'jam_ril
        '
        Me.jam_ril.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.jam_ril.Name = "jam_ril"
        Me.jam_ril.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_ril.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_ril.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ril")})
        Me.jam_ril.Summary = New DevExpress.XtraReports.UI.XRSummary(DevExpress.XtraReports.UI.SummaryRunning.Report, DevExpress.XtraReports.UI.SummaryFunc.Sum, "{0:N0}")
        '
        'jam_horof
        '
        Me.jam_horof.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.jam_horof.Name = "jam_horof"
        Me.jam_horof.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_horof.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.name_sherkat, Me.sharh_faaliat, Me.adres})
        Me.ReportHeader.HeightF = 50.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.row_satr, Me.tarikh_satr, Me.shomareh_satr, Me.name_satr, Me.sharh_satr, Me.bank_satr, Me.jari_satr, Me.shomareh_chek_satr, Me.ril_satr, Me.sandoghdar_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.jam_ril, Me.jam_horof})
        Me.ReportFooter.HeightF = 50.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_resid_pardakht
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
    Friend WithEvents sharh_faaliat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents adres As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents row_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tarikh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents shomareh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sharh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents bank_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jari_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents shomareh_chek_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ril_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sandoghdar_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_ril As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_horof As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
