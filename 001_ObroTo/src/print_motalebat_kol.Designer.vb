<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_motalebat_kol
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
        Me.titl = New DevExpress.XtraReports.UI.XRLabel()
        Me.tarikh = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrTable1 = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow1 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell17 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell18 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell19 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell20 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.kod_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.debit_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.addres_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_debit = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'name_sherkat
        '
        Me.name_sherkat.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.name_sherkat.Name = "name_sherkat"
        Me.name_sherkat.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.name_sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'titl
        '
        Me.titl.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.titl.Name = "titl"
        Me.titl.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.titl.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'tarikh
        '
        Me.tarikh.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.tarikh.Name = "tarikh"
        Me.tarikh.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.tarikh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrTableCell17
        '
        Me.XrTableCell17.Name = "XrTableCell17"
        Me.XrTableCell17.Text = "کد"
        Me.XrTableCell17.Weight = 1.0R
        '
        'XrTableCell18
        '
        Me.XrTableCell18.Name = "XrTableCell18"
        Me.XrTableCell18.Text = "نام"
        Me.XrTableCell18.Weight = 1.0R
        '
        'XrTableCell19
        '
        Me.XrTableCell19.Name = "XrTableCell19"
        Me.XrTableCell19.Text = "مانده"
        Me.XrTableCell19.Weight = 1.0R
        '
        'XrTableCell20
        '
        Me.XrTableCell20.Name = "XrTableCell20"
        Me.XrTableCell20.Text = "آدرس"
        Me.XrTableCell20.Weight = 1.0R
        '
        'XrTableRow1
        '
        Me.XrTableRow1.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell17, Me.XrTableCell18, Me.XrTableCell19, Me.XrTableCell20})
        Me.XrTableRow1.Name = "XrTableRow1"
        Me.XrTableRow1.Weight = 1.0R
        '
        'XrTable1
        '
        Me.XrTable1.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrTable1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 50.0!)
        Me.XrTable1.Name = "XrTable1"
        Me.XrTable1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow1})
        Me.XrTable1.SizeF = New System.Drawing.SizeF(750.0!, 25.0!)
        '
        'kod_satr
        '
        Me.kod_satr.LocationFloat = New DevExpress.Utils.PointFloat(563.0!, 0.0!)
        Me.kod_satr.Name = "kod_satr"
        Me.kod_satr.SizeF = New System.Drawing.SizeF(187.0!, 23.0!)
        Me.kod_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.kod_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "kod")})
        '
        'name_satr
        '
        Me.name_satr.LocationFloat = New DevExpress.Utils.PointFloat(376.0!, 0.0!)
        Me.name_satr.Name = "name_satr"
        Me.name_satr.SizeF = New System.Drawing.SizeF(187.0!, 23.0!)
        Me.name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "name")})
        '
        'debit_satr
        '
        Me.debit_satr.LocationFloat = New DevExpress.Utils.PointFloat(189.0!, 0.0!)
        Me.debit_satr.Name = "debit_satr"
        Me.debit_satr.SizeF = New System.Drawing.SizeF(187.0!, 23.0!)
        Me.debit_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.debit_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "debit")})
        '
        'addres_satr
        '
        Me.addres_satr.LocationFloat = New DevExpress.Utils.PointFloat(2.0!, 0.0!)
        Me.addres_satr.Name = "addres_satr"
        Me.addres_satr.SizeF = New System.Drawing.SizeF(187.0!, 23.0!)
        Me.addres_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.addres_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "addres")})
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
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.name_sherkat, Me.titl, Me.tarikh, Me.XrTable1})
        Me.ReportHeader.HeightF = 75.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.kod_satr, Me.name_satr, Me.debit_satr, Me.addres_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.jam_debit})
        Me.ReportFooter.HeightF = 25.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_motalebat_kol
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.TopMargin, Me.ReportHeader, Me.Detail, Me.ReportFooter, Me.BottomMargin})
        Me.Margins = New System.Drawing.Printing.Margins(50, 50, 30, 30)
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Version = "13.1"
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents name_sherkat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents titl As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tarikh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTable1 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell17 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell18 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell19 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell20 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents kod_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents debit_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents addres_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_debit As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
