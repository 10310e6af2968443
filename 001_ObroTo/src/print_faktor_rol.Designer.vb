<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_faktor_rol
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
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel12 = New DevExpress.XtraReports.UI.XRLabel()
        Me.arm = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.row_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.kala_name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.tedad_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.fi_frosh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.arzesh_kol_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_arzesh_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel8 = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_horof = New DevExpress.XtraReports.UI.XRLabel()
        Me.sood = New DevExpress.XtraReports.UI.XRLabel()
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
        'XrLabel1
        '
        Me.XrLabel1.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.XrLabel1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel12
        '
        Me.XrLabel12.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 25.0!)
        Me.XrLabel12.Name = "XrLabel12"
        Me.XrLabel12.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.XrLabel12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'arm
        '
        Me.arm.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 50.0!)
        Me.arm.Name = "arm"
        Me.arm.SizeF = New System.Drawing.SizeF(100.0!, 75.0!)
        Me.arm.Sizing = DevExpress.XtraPrinting.ImageSizeMode.ZoomImage
        '
        'row_satr
        '
        Me.row_satr.LocationFloat = New DevExpress.Utils.PointFloat(600.0!, 0.0!)
        Me.row_satr.Name = "row_satr"
        Me.row_satr.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
        Me.row_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.row_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "row")})
        '
        'kala_name_satr
        '
        Me.kala_name_satr.LocationFloat = New DevExpress.Utils.PointFloat(450.0!, 0.0!)
        Me.kala_name_satr.Name = "kala_name_satr"
        Me.kala_name_satr.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
        Me.kala_name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.kala_name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "kala_name")})
        '
        'tedad_satr
        '
        Me.tedad_satr.LocationFloat = New DevExpress.Utils.PointFloat(300.0!, 0.0!)
        Me.tedad_satr.Name = "tedad_satr"
        Me.tedad_satr.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
        Me.tedad_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.tedad_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tedad")})
        '
        'fi_frosh_satr
        '
        Me.fi_frosh_satr.LocationFloat = New DevExpress.Utils.PointFloat(150.0!, 0.0!)
        Me.fi_frosh_satr.Name = "fi_frosh_satr"
        Me.fi_frosh_satr.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
        Me.fi_frosh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fi_frosh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fi_frosh")})
        '
        'arzesh_kol_satr
        '
        Me.arzesh_kol_satr.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.arzesh_kol_satr.Name = "arzesh_kol_satr"
        Me.arzesh_kol_satr.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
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
        'XrLabel8
        '
        Me.XrLabel8.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.XrLabel8.Name = "XrLabel8"
        Me.XrLabel8.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.XrLabel8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'jam_horof
        '
        Me.jam_horof.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 25.0!)
        Me.jam_horof.Name = "jam_horof"
        Me.jam_horof.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_horof.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'sood
        '
        Me.sood.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 50.0!)
        Me.sood.Name = "sood"
        Me.sood.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.sood.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.name_sherkat, Me.adres, Me.XrLabel1, Me.XrLabel12, Me.arm})
        Me.ReportHeader.HeightF = 130.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.row_satr, Me.kala_name_satr, Me.tedad_satr, Me.fi_frosh_satr, Me.arzesh_kol_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.jam_arzesh_kol, Me.XrLabel8, Me.jam_horof, Me.sood})
        Me.ReportFooter.HeightF = 75.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_faktor_rol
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
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel12 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents arm As DevExpress.XtraReports.UI.XRPictureBox
    Friend WithEvents row_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents kala_name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tedad_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fi_frosh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents arzesh_kol_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_arzesh_kol As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel8 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_horof As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sood As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
