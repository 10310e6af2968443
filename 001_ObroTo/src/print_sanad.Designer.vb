<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_sanad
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
        Me.shomareh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.tarikh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.moi_id_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.moi_title_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.tafzil_1_name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.sharh_jadid_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.debit_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.credit_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_debit = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_credit = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'name_sherkat
        '
        Me.name_sherkat.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.name_sherkat.Name = "name_sherkat"
        Me.name_sherkat.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.name_sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'shomareh_satr
        '
        Me.shomareh_satr.LocationFloat = New DevExpress.Utils.PointFloat(657.0!, 0.0!)
        Me.shomareh_satr.Name = "shomareh_satr"
        Me.shomareh_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.shomareh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.shomareh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "shomareh")})
        '
        'tarikh_satr
        '
        Me.tarikh_satr.LocationFloat = New DevExpress.Utils.PointFloat(564.0!, 0.0!)
        Me.tarikh_satr.Name = "tarikh_satr"
        Me.tarikh_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.tarikh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.tarikh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tarikh")})
        '
        'moi_id_satr
        '
        Me.moi_id_satr.LocationFloat = New DevExpress.Utils.PointFloat(471.0!, 0.0!)
        Me.moi_id_satr.Name = "moi_id_satr"
        Me.moi_id_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.moi_id_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.moi_id_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "moi_id")})
        '
        'moi_title_satr
        '
        Me.moi_title_satr.LocationFloat = New DevExpress.Utils.PointFloat(378.0!, 0.0!)
        Me.moi_title_satr.Name = "moi_title_satr"
        Me.moi_title_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.moi_title_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.moi_title_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "moi_title")})
        '
        'tafzil_1_name_satr
        '
        Me.tafzil_1_name_satr.LocationFloat = New DevExpress.Utils.PointFloat(285.0!, 0.0!)
        Me.tafzil_1_name_satr.Name = "tafzil_1_name_satr"
        Me.tafzil_1_name_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.tafzil_1_name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.tafzil_1_name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tafzil_1_name")})
        '
        'sharh_jadid_satr
        '
        Me.sharh_jadid_satr.LocationFloat = New DevExpress.Utils.PointFloat(192.0!, 0.0!)
        Me.sharh_jadid_satr.Name = "sharh_jadid_satr"
        Me.sharh_jadid_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.sharh_jadid_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.sharh_jadid_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "sharh_jadid")})
        '
        'debit_satr
        '
        Me.debit_satr.LocationFloat = New DevExpress.Utils.PointFloat(99.0!, 0.0!)
        Me.debit_satr.Name = "debit_satr"
        Me.debit_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.debit_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.debit_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "debit")})
        '
        'credit_satr
        '
        Me.credit_satr.LocationFloat = New DevExpress.Utils.PointFloat(6.0!, 0.0!)
        Me.credit_satr.Name = "credit_satr"
        Me.credit_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.credit_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.credit_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "credit")})
        '
        'jam_debit
        '
        Me.jam_debit.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.jam_debit.Name = "jam_debit"
        Me.jam_debit.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_debit.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_debit.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "debit")})
        Me.jam_debit.Summary = New DevExpress.XtraReports.UI.XRSummary(DevExpress.XtraReports.UI.SummaryRunning.Report, DevExpress.XtraReports.UI.SummaryFunc.Sum, "{0:N0}")
        '
        'jam_credit
        '
        Me.jam_credit.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.jam_credit.Name = "jam_credit"
        Me.jam_credit.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_credit.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_credit.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "credit")})
        Me.jam_credit.Summary = New DevExpress.XtraReports.UI.XRSummary(DevExpress.XtraReports.UI.SummaryRunning.Report, DevExpress.XtraReports.UI.SummaryFunc.Sum, "{0:N0}")
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.name_sherkat})
        Me.ReportHeader.HeightF = 25.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.shomareh_satr, Me.tarikh_satr, Me.moi_id_satr, Me.moi_title_satr, Me.tafzil_1_name_satr, Me.sharh_jadid_satr, Me.debit_satr, Me.credit_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.jam_debit, Me.jam_credit})
        Me.ReportFooter.HeightF = 25.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_sanad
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
    Friend WithEvents shomareh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tarikh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents moi_id_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents moi_title_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tafzil_1_name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sharh_jadid_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents debit_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents credit_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_debit As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_credit As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
