<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_faktor_rol_tala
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
        Me.adres = New DevExpress.XtraReports.UI.XRLabel()
        Me.row_text = New DevExpress.XtraReports.UI.XRLabel()
        Me.kala_name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.vazn_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.ayar_tala_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.ojrat_ril_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.arzesh_roz_tala_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.arzesh_kol_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_arzesh_kol = New DevExpress.XtraReports.UI.XRLabel()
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
        'adres
        '
        Me.adres.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.adres.Name = "adres"
        Me.adres.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.adres.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'row_text
        '
        Me.row_text.LocationFloat = New DevExpress.Utils.PointFloat(643.0!, 0.0!)
        Me.row_text.Name = "row_text"
        Me.row_text.SizeF = New System.Drawing.SizeF(107.0!, 23.0!)
        Me.row_text.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.row_text.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "row")})
        '
        'kala_name_satr
        '
        Me.kala_name_satr.LocationFloat = New DevExpress.Utils.PointFloat(536.0!, 0.0!)
        Me.kala_name_satr.Name = "kala_name_satr"
        Me.kala_name_satr.SizeF = New System.Drawing.SizeF(107.0!, 23.0!)
        Me.kala_name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.kala_name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "kala_name")})
        '
        'vazn_satr
        '
        Me.vazn_satr.LocationFloat = New DevExpress.Utils.PointFloat(429.0!, 0.0!)
        Me.vazn_satr.Name = "vazn_satr"
        Me.vazn_satr.SizeF = New System.Drawing.SizeF(107.0!, 23.0!)
        Me.vazn_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.vazn_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "vazn")})
        '
        'ayar_tala_satr
        '
        Me.ayar_tala_satr.LocationFloat = New DevExpress.Utils.PointFloat(322.0!, 0.0!)
        Me.ayar_tala_satr.Name = "ayar_tala_satr"
        Me.ayar_tala_satr.SizeF = New System.Drawing.SizeF(107.0!, 23.0!)
        Me.ayar_tala_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.ayar_tala_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ayar_tala")})
        '
        'ojrat_ril_satr
        '
        Me.ojrat_ril_satr.LocationFloat = New DevExpress.Utils.PointFloat(215.0!, 0.0!)
        Me.ojrat_ril_satr.Name = "ojrat_ril_satr"
        Me.ojrat_ril_satr.SizeF = New System.Drawing.SizeF(107.0!, 23.0!)
        Me.ojrat_ril_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.ojrat_ril_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ojrat_ril")})
        '
        'arzesh_roz_tala_satr
        '
        Me.arzesh_roz_tala_satr.LocationFloat = New DevExpress.Utils.PointFloat(108.0!, 0.0!)
        Me.arzesh_roz_tala_satr.Name = "arzesh_roz_tala_satr"
        Me.arzesh_roz_tala_satr.SizeF = New System.Drawing.SizeF(107.0!, 23.0!)
        Me.arzesh_roz_tala_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.arzesh_roz_tala_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "arzesh_roz_tala")})
        '
        'arzesh_kol_satr
        '
        Me.arzesh_kol_satr.LocationFloat = New DevExpress.Utils.PointFloat(1.0!, 0.0!)
        Me.arzesh_kol_satr.Name = "arzesh_kol_satr"
        Me.arzesh_kol_satr.SizeF = New System.Drawing.SizeF(107.0!, 23.0!)
        Me.arzesh_kol_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.arzesh_kol_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "arzesh_kol")})
        '
        'jam_arzesh_kol
        '
        Me.jam_arzesh_kol.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.jam_arzesh_kol.Name = "jam_arzesh_kol"
        Me.jam_arzesh_kol.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_arzesh_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_arzesh_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "arzesh_kol")})
        Me.jam_arzesh_kol.Summary = New DevExpress.XtraReports.UI.XRSummary(DevExpress.XtraReports.UI.SummaryRunning.Report, DevExpress.XtraReports.UI.SummaryFunc.Sum, "{0:N0}")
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
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.name_sherkat, Me.adres})
        Me.ReportHeader.HeightF = 25.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.row_text, Me.kala_name_satr, Me.vazn_satr, Me.ayar_tala_satr, Me.ojrat_ril_satr, Me.arzesh_roz_tala_satr, Me.arzesh_kol_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.jam_arzesh_kol, Me.jam_horof})
        Me.ReportFooter.HeightF = 50.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_faktor_rol_tala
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
    Friend WithEvents adres As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents row_text As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents kala_name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents vazn_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ayar_tala_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ojrat_ril_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents arzesh_roz_tala_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents arzesh_kol_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_arzesh_kol As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_horof As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
