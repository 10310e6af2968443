<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_barcode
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
        Me.name_sherkat_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.full_kod_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.barcode_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.sharh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.ril_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.vazn_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.ayar_tala_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.ojrat_ril_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.ojrat_darsad_tala_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.barcode_froshandeh_satr = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'name_sherkat_satr
        '
        Me.name_sherkat_satr.LocationFloat = New DevExpress.Utils.PointFloat(682.0!, 0.0!)
        Me.name_sherkat_satr.Name = "name_sherkat_satr"
        Me.name_sherkat_satr.SizeF = New System.Drawing.SizeF(68.0!, 23.0!)
        Me.name_sherkat_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.name_sherkat_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "name_sherkat")})
        '
        'name_satr
        '
        Me.name_satr.LocationFloat = New DevExpress.Utils.PointFloat(614.0!, 0.0!)
        Me.name_satr.Name = "name_satr"
        Me.name_satr.SizeF = New System.Drawing.SizeF(68.0!, 23.0!)
        Me.name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "name")})
        '
        'full_kod_satr
        '
        Me.full_kod_satr.LocationFloat = New DevExpress.Utils.PointFloat(546.0!, 0.0!)
        Me.full_kod_satr.Name = "full_kod_satr"
        Me.full_kod_satr.SizeF = New System.Drawing.SizeF(68.0!, 23.0!)
        Me.full_kod_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.full_kod_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "full_kod")})
        '
        'barcode_satr
        '
        Me.barcode_satr.LocationFloat = New DevExpress.Utils.PointFloat(478.0!, 0.0!)
        Me.barcode_satr.Name = "barcode_satr"
        Me.barcode_satr.SizeF = New System.Drawing.SizeF(68.0!, 23.0!)
        Me.barcode_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.barcode_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "barcode")})
        '
        'sharh_satr
        '
        Me.sharh_satr.LocationFloat = New DevExpress.Utils.PointFloat(410.0!, 0.0!)
        Me.sharh_satr.Name = "sharh_satr"
        Me.sharh_satr.SizeF = New System.Drawing.SizeF(68.0!, 23.0!)
        Me.sharh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.sharh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "sharh")})
        '
        'ril_satr
        '
        Me.ril_satr.LocationFloat = New DevExpress.Utils.PointFloat(342.0!, 0.0!)
        Me.ril_satr.Name = "ril_satr"
        Me.ril_satr.SizeF = New System.Drawing.SizeF(68.0!, 23.0!)
        Me.ril_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.ril_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ril")})
        '
        'vazn_satr
        '
        Me.vazn_satr.LocationFloat = New DevExpress.Utils.PointFloat(274.0!, 0.0!)
        Me.vazn_satr.Name = "vazn_satr"
        Me.vazn_satr.SizeF = New System.Drawing.SizeF(68.0!, 23.0!)
        Me.vazn_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.vazn_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "vazn")})
        '
        'ayar_tala_satr
        '
        Me.ayar_tala_satr.LocationFloat = New DevExpress.Utils.PointFloat(206.0!, 0.0!)
        Me.ayar_tala_satr.Name = "ayar_tala_satr"
        Me.ayar_tala_satr.SizeF = New System.Drawing.SizeF(68.0!, 23.0!)
        Me.ayar_tala_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.ayar_tala_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ayar_tala")})
        '
        'ojrat_ril_satr
        '
        Me.ojrat_ril_satr.LocationFloat = New DevExpress.Utils.PointFloat(138.0!, 0.0!)
        Me.ojrat_ril_satr.Name = "ojrat_ril_satr"
        Me.ojrat_ril_satr.SizeF = New System.Drawing.SizeF(68.0!, 23.0!)
        Me.ojrat_ril_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.ojrat_ril_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ojrat_ril")})
        '
        'ojrat_darsad_tala_satr
        '
        Me.ojrat_darsad_tala_satr.LocationFloat = New DevExpress.Utils.PointFloat(70.0!, 0.0!)
        Me.ojrat_darsad_tala_satr.Name = "ojrat_darsad_tala_satr"
        Me.ojrat_darsad_tala_satr.SizeF = New System.Drawing.SizeF(68.0!, 23.0!)
        Me.ojrat_darsad_tala_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.ojrat_darsad_tala_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ojrat_darsad_tala")})
        '
        'barcode_froshandeh_satr
        '
        Me.barcode_froshandeh_satr.LocationFloat = New DevExpress.Utils.PointFloat(2.0!, 0.0!)
        Me.barcode_froshandeh_satr.Name = "barcode_froshandeh_satr"
        Me.barcode_froshandeh_satr.SizeF = New System.Drawing.SizeF(68.0!, 23.0!)
        Me.barcode_froshandeh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.barcode_froshandeh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "barcode_froshandeh")})
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'ReportHeader
        '
        Me.ReportHeader.HeightF = 25.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.name_sherkat_satr, Me.name_satr, Me.full_kod_satr, Me.barcode_satr, Me.sharh_satr, Me.ril_satr, Me.vazn_satr, Me.ayar_tala_satr, Me.ojrat_ril_satr, Me.ojrat_darsad_tala_satr, Me.barcode_froshandeh_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.HeightF = 25.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_barcode
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.TopMargin, Me.ReportHeader, Me.Detail, Me.ReportFooter, Me.BottomMargin})
        Me.Margins = New System.Drawing.Printing.Margins(50, 50, 30, 30)
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Version = "13.1"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents name_sherkat_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents full_kod_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents barcode_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sharh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ril_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents vazn_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ayar_tala_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ojrat_ril_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ojrat_darsad_tala_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents barcode_froshandeh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
