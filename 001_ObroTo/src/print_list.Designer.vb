<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_list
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
        Me.name_groh = New DevExpress.XtraReports.UI.XRLabel()
        Me.radif_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.id_ashkhas_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.mah_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.tedad_roz_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_hoghogh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_kosorat_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_pardakht_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_hoghogh_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_kosorat_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_pardakht_kol = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'name_sherkat
        '
        Me.name_sherkat.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.name_sherkat.Name = "name_sherkat"
        Me.name_sherkat.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.name_sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'name_groh
        '
        Me.name_groh.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.name_groh.Name = "name_groh"
        Me.name_groh.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.name_groh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'radif_satr
        '
        Me.radif_satr.LocationFloat = New DevExpress.Utils.PointFloat(657.0!, 0.0!)
        Me.radif_satr.Name = "radif_satr"
        Me.radif_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.radif_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.radif_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "radif")})
        '
        'id_ashkhas_satr
        '
        Me.id_ashkhas_satr.LocationFloat = New DevExpress.Utils.PointFloat(564.0!, 0.0!)
        Me.id_ashkhas_satr.Name = "id_ashkhas_satr"
        Me.id_ashkhas_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.id_ashkhas_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.id_ashkhas_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "id_ashkhas")})
        '
        'name_satr
        '
        Me.name_satr.LocationFloat = New DevExpress.Utils.PointFloat(471.0!, 0.0!)
        Me.name_satr.Name = "name_satr"
        Me.name_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "name")})
        '
        'mah_satr
        '
        Me.mah_satr.LocationFloat = New DevExpress.Utils.PointFloat(378.0!, 0.0!)
        Me.mah_satr.Name = "mah_satr"
        Me.mah_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.mah_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.mah_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "mah")})
        '
        'tedad_roz_satr
        '
        Me.tedad_roz_satr.LocationFloat = New DevExpress.Utils.PointFloat(285.0!, 0.0!)
        Me.tedad_roz_satr.Name = "tedad_roz_satr"
        Me.tedad_roz_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.tedad_roz_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.tedad_roz_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tedad_roz")})
        '
        'jam_hoghogh_satr
        '
        Me.jam_hoghogh_satr.LocationFloat = New DevExpress.Utils.PointFloat(192.0!, 0.0!)
        Me.jam_hoghogh_satr.Name = "jam_hoghogh_satr"
        Me.jam_hoghogh_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.jam_hoghogh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_hoghogh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "jam_hoghogh")})
        '
        'jam_kosorat_satr
        '
        Me.jam_kosorat_satr.LocationFloat = New DevExpress.Utils.PointFloat(99.0!, 0.0!)
        Me.jam_kosorat_satr.Name = "jam_kosorat_satr"
        Me.jam_kosorat_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.jam_kosorat_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_kosorat_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "jam_kosorat")})
        '
        'jam_pardakht_satr
        '
        Me.jam_pardakht_satr.LocationFloat = New DevExpress.Utils.PointFloat(6.0!, 0.0!)
        Me.jam_pardakht_satr.Name = "jam_pardakht_satr"
        Me.jam_pardakht_satr.SizeF = New System.Drawing.SizeF(93.0!, 23.0!)
        Me.jam_pardakht_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_pardakht_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "jam_pardakht")})
        '
        'jam_hoghogh_kol
        '
        Me.jam_hoghogh_kol.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.jam_hoghogh_kol.Name = "jam_hoghogh_kol"
        Me.jam_hoghogh_kol.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_hoghogh_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'jam_kosorat_kol
        '
        Me.jam_kosorat_kol.LocationFloat = New DevExpress.Utils.PointFloat(25.0!, 0.0!)
        Me.jam_kosorat_kol.Name = "jam_kosorat_kol"
        Me.jam_kosorat_kol.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_kosorat_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'jam_pardakht_kol
        '
        Me.jam_pardakht_kol.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 25.0!)
        Me.jam_pardakht_kol.Name = "jam_pardakht_kol"
        Me.jam_pardakht_kol.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.jam_pardakht_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.name_sherkat, Me.name_groh})
        Me.ReportHeader.HeightF = 25.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.radif_satr, Me.id_ashkhas_satr, Me.name_satr, Me.mah_satr, Me.tedad_roz_satr, Me.jam_hoghogh_satr, Me.jam_kosorat_satr, Me.jam_pardakht_satr})
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.jam_hoghogh_kol, Me.jam_kosorat_kol, Me.jam_pardakht_kol})
        Me.ReportFooter.HeightF = 50.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_list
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
    Friend WithEvents name_groh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents radif_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents id_ashkhas_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents mah_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tedad_roz_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_hoghogh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_kosorat_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_pardakht_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_hoghogh_kol As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_kosorat_kol As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_pardakht_kol As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
End Class
