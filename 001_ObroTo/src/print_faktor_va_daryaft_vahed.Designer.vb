<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_faktor_va_daryaft_vahed
    Inherits DevExpress.XtraReports.UI.XtraReport

    ''' <summary>
    ''' Sales invoice by unit price with the buyer's balance (Class_chap, print model 14): the
    ''' company and buyer in the header, one line per item, the discount and the amount due below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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
        Me.TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.ReportFooter = New DevExpress.XtraReports.UI.ReportFooterBand()
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        Me.XrPanel4 = New DevExpress.XtraReports.UI.XRPanel()
        Me.XrTable1 = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow1 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell7 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell_kala_name = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell_tedad = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell_weight_name = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell_fi_frosh = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell_takhfif = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell_arzesh_kol = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.name_sherkat = New DevExpress.XtraReports.UI.XRLabel()
        Me.sharh_faaliat = New DevExpress.XtraReports.UI.XRLabel()
        Me.adres = New DevExpress.XtraReports.UI.XRLabel()
        Me.arm = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.XrLabel15 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel11 = New DevExpress.XtraReports.UI.XRLabel()
        Me.label_tarikh = New DevExpress.XtraReports.UI.XRLabel()
        Me.tarikh_faktor = New DevExpress.XtraReports.UI.XRLabel()
        Me.saat = New DevExpress.XtraReports.UI.XRLabel()
        Me.kharidar = New DevExpress.XtraReports.UI.XRLabel()
        Me.hamrah = New DevExpress.XtraReports.UI.XRLabel()
        Me.adres_kharidar = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel24 = New DevExpress.XtraReports.UI.XRLabel()
        Me.sh_eghtesadi = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel26 = New DevExpress.XtraReports.UI.XRLabel()
        Me.sh_sabt_meli = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel27 = New DevExpress.XtraReports.UI.XRLabel()
        Me.kod_posti = New DevExpress.XtraReports.UI.XRLabel()
        Me.row_text = New DevExpress.XtraReports.UI.XRLabel()
        Me.kala_name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.tedad_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.weight_name_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.fi_frosh_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.takhfif_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.arzesh_kol_satr = New DevExpress.XtraReports.UI.XRLabel()
        Me.label_takhfif = New DevExpress.XtraReports.UI.XRLabel()
        Me.takhfif1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.label_mandeh = New DevExpress.XtraReports.UI.XRLabel()
        Me.mandeh1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.tozihat = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_horof = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'XrLabel1
        '
        Me.XrLabel1.LocationFloat = New DevExpress.Utils.PointFloat(250.0!, 0.0!)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.SizeF = New System.Drawing.SizeF(250.0!, 30.0!)
        Me.XrLabel1.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel1.Text = "فاکتور فروش"
        Me.XrLabel1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'name_sherkat
        '
        Me.name_sherkat.LocationFloat = New DevExpress.Utils.PointFloat(500.0!, 0.0!)
        Me.name_sherkat.Name = "name_sherkat"
        Me.name_sherkat.SizeF = New System.Drawing.SizeF(250.0!, 30.0!)
        Me.name_sherkat.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.name_sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'sharh_faaliat
        '
        Me.sharh_faaliat.LocationFloat = New DevExpress.Utils.PointFloat(500.0!, 30.0!)
        Me.sharh_faaliat.Name = "sharh_faaliat"
        Me.sharh_faaliat.SizeF = New System.Drawing.SizeF(250.0!, 23.0!)
        Me.sharh_faaliat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'adres
        '
        Me.adres.LocationFloat = New DevExpress.Utils.PointFloat(500.0!, 55.0!)
        Me.adres.Name = "adres"
        Me.adres.SizeF = New System.Drawing.SizeF(250.0!, 23.0!)
        Me.adres.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'arm
        '
        Me.arm.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.arm.Name = "arm"
        Me.arm.SizeF = New System.Drawing.SizeF(100.0!, 75.0!)
        Me.arm.Sizing = DevExpress.XtraPrinting.ImageSizeMode.ZoomImage
        '
        'XrLabel15
        '
        Me.XrLabel15.LocationFloat = New DevExpress.Utils.PointFloat(110.0!, 30.0!)
        Me.XrLabel15.Name = "XrLabel15"
        Me.XrLabel15.SizeF = New System.Drawing.SizeF(80.0!, 23.0!)
        Me.XrLabel15.Text = "شماره فاکتور :"
        Me.XrLabel15.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel11
        '
        Me.XrLabel11.LocationFloat = New DevExpress.Utils.PointFloat(10.0!, 30.0!)
        Me.XrLabel11.Name = "XrLabel11"
        Me.XrLabel11.SizeF = New System.Drawing.SizeF(100.0!, 23.0!)
        Me.XrLabel11.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_shomareh_factor")})
        Me.XrLabel11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'label_tarikh
        '
        Me.label_tarikh.LocationFloat = New DevExpress.Utils.PointFloat(110.0!, 55.0!)
        Me.label_tarikh.Name = "label_tarikh"
        Me.label_tarikh.SizeF = New System.Drawing.SizeF(80.0!, 23.0!)
        Me.label_tarikh.Text = "تاریخ :"
        Me.label_tarikh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'tarikh_faktor
        '
        Me.tarikh_faktor.LocationFloat = New DevExpress.Utils.PointFloat(10.0!, 55.0!)
        Me.tarikh_faktor.Name = "tarikh_faktor"
        Me.tarikh_faktor.SizeF = New System.Drawing.SizeF(100.0!, 23.0!)
        Me.tarikh_faktor.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tarikh_frosh")})
        Me.tarikh_faktor.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'saat
        '
        Me.saat.LocationFloat = New DevExpress.Utils.PointFloat(10.0!, 80.0!)
        Me.saat.Name = "saat"
        Me.saat.SizeF = New System.Drawing.SizeF(180.0!, 23.0!)
        Me.saat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'kharidar
        '
        Me.kharidar.LocationFloat = New DevExpress.Utils.PointFloat(400.0!, 110.0!)
        Me.kharidar.Name = "kharidar"
        Me.kharidar.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.kharidar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hamrah
        '
        Me.hamrah.LocationFloat = New DevExpress.Utils.PointFloat(10.0!, 110.0!)
        Me.hamrah.Name = "hamrah"
        Me.hamrah.SizeF = New System.Drawing.SizeF(250.0!, 23.0!)
        Me.hamrah.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'adres_kharidar
        '
        Me.adres_kharidar.LocationFloat = New DevExpress.Utils.PointFloat(400.0!, 135.0!)
        Me.adres_kharidar.Name = "adres_kharidar"
        Me.adres_kharidar.SizeF = New System.Drawing.SizeF(350.0!, 23.0!)
        Me.adres_kharidar.Multiline = True
        Me.adres_kharidar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel24
        '
        Me.XrLabel24.LocationFloat = New DevExpress.Utils.PointFloat(650.0!, 0.0!)
        Me.XrLabel24.Name = "XrLabel24"
        Me.XrLabel24.SizeF = New System.Drawing.SizeF(100.0!, 23.0!)
        Me.XrLabel24.Text = "شماره اقتصادی :"
        Me.XrLabel24.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'sh_eghtesadi
        '
        Me.sh_eghtesadi.LocationFloat = New DevExpress.Utils.PointFloat(500.0!, 0.0!)
        Me.sh_eghtesadi.Name = "sh_eghtesadi"
        Me.sh_eghtesadi.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
        Me.sh_eghtesadi.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel26
        '
        Me.XrLabel26.LocationFloat = New DevExpress.Utils.PointFloat(350.0!, 0.0!)
        Me.XrLabel26.Name = "XrLabel26"
        Me.XrLabel26.SizeF = New System.Drawing.SizeF(100.0!, 23.0!)
        Me.XrLabel26.Text = "شناسه ملی :"
        Me.XrLabel26.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'sh_sabt_meli
        '
        Me.sh_sabt_meli.LocationFloat = New DevExpress.Utils.PointFloat(200.0!, 0.0!)
        Me.sh_sabt_meli.Name = "sh_sabt_meli"
        Me.sh_sabt_meli.SizeF = New System.Drawing.SizeF(150.0!, 23.0!)
        Me.sh_sabt_meli.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel27
        '
        Me.XrLabel27.LocationFloat = New DevExpress.Utils.PointFloat(100.0!, 0.0!)
        Me.XrLabel27.Name = "XrLabel27"
        Me.XrLabel27.SizeF = New System.Drawing.SizeF(100.0!, 23.0!)
        Me.XrLabel27.Text = "کد پستی :"
        Me.XrLabel27.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'kod_posti
        '
        Me.kod_posti.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.kod_posti.Name = "kod_posti"
        Me.kod_posti.SizeF = New System.Drawing.SizeF(100.0!, 23.0!)
        Me.kod_posti.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'row_text
        '
        Me.row_text.LocationFloat = New DevExpress.Utils.PointFloat(700.0!, 0.0!)
        Me.row_text.Name = "row_text"
        Me.row_text.SizeF = New System.Drawing.SizeF(50.0!, 23.0!)
        Me.row_text.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.row_text.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'kala_name_satr
        '
        Me.kala_name_satr.LocationFloat = New DevExpress.Utils.PointFloat(450.0!, 0.0!)
        Me.kala_name_satr.Name = "kala_name_satr"
        Me.kala_name_satr.SizeF = New System.Drawing.SizeF(250.0!, 23.0!)
        Me.kala_name_satr.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.kala_name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "kala_name")})
        Me.kala_name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'tedad_satr
        '
        Me.tedad_satr.LocationFloat = New DevExpress.Utils.PointFloat(380.0!, 0.0!)
        Me.tedad_satr.Name = "tedad_satr"
        Me.tedad_satr.SizeF = New System.Drawing.SizeF(70.0!, 23.0!)
        Me.tedad_satr.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.tedad_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "tedad")})
        Me.tedad_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'weight_name_satr
        '
        Me.weight_name_satr.LocationFloat = New DevExpress.Utils.PointFloat(310.0!, 0.0!)
        Me.weight_name_satr.Name = "weight_name_satr"
        Me.weight_name_satr.SizeF = New System.Drawing.SizeF(70.0!, 23.0!)
        Me.weight_name_satr.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.weight_name_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "weight_name")})
        Me.weight_name_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'fi_frosh_satr
        '
        Me.fi_frosh_satr.LocationFloat = New DevExpress.Utils.PointFloat(210.0!, 0.0!)
        Me.fi_frosh_satr.Name = "fi_frosh_satr"
        Me.fi_frosh_satr.SizeF = New System.Drawing.SizeF(100.0!, 23.0!)
        Me.fi_frosh_satr.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.fi_frosh_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fi_frosh", "{0:N0}")})
        Me.fi_frosh_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'takhfif_satr
        '
        Me.takhfif_satr.LocationFloat = New DevExpress.Utils.PointFloat(110.0!, 0.0!)
        Me.takhfif_satr.Name = "takhfif_satr"
        Me.takhfif_satr.SizeF = New System.Drawing.SizeF(100.0!, 23.0!)
        Me.takhfif_satr.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.takhfif_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "takhfif", "{0:N0}")})
        Me.takhfif_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'arzesh_kol_satr
        '
        Me.arzesh_kol_satr.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.arzesh_kol_satr.Name = "arzesh_kol_satr"
        Me.arzesh_kol_satr.SizeF = New System.Drawing.SizeF(110.0!, 23.0!)
        Me.arzesh_kol_satr.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.arzesh_kol_satr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "mandeh", "{0:N0}")})
        Me.arzesh_kol_satr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'label_takhfif
        '
        Me.label_takhfif.LocationFloat = New DevExpress.Utils.PointFloat(250.0!, 0.0!)
        Me.label_takhfif.Name = "label_takhfif"
        Me.label_takhfif.SizeF = New System.Drawing.SizeF(120.0!, 23.0!)
        Me.label_takhfif.Text = "جمع تخفیف :"
        Me.label_takhfif.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'takhfif1
        '
        Me.takhfif1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.takhfif1.Name = "takhfif1"
        Me.takhfif1.SizeF = New System.Drawing.SizeF(250.0!, 23.0!)
        Me.takhfif1.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.takhfif1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'label_mandeh
        '
        Me.label_mandeh.LocationFloat = New DevExpress.Utils.PointFloat(250.0!, 25.0!)
        Me.label_mandeh.Name = "label_mandeh"
        Me.label_mandeh.SizeF = New System.Drawing.SizeF(120.0!, 23.0!)
        Me.label_mandeh.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label_mandeh.Text = "مبلغ قابل پرداخت :"
        Me.label_mandeh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'mandeh1
        '
        Me.mandeh1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 25.0!)
        Me.mandeh1.Name = "mandeh1"
        Me.mandeh1.SizeF = New System.Drawing.SizeF(250.0!, 23.0!)
        Me.mandeh1.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.mandeh1.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.mandeh1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'tozihat
        '
        Me.tozihat.LocationFloat = New DevExpress.Utils.PointFloat(400.0!, 0.0!)
        Me.tozihat.Name = "tozihat"
        Me.tozihat.SizeF = New System.Drawing.SizeF(350.0!, 48.0!)
        Me.tozihat.Multiline = True
        Me.tozihat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'jam_horof
        '
        Me.jam_horof.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 55.0!)
        Me.jam_horof.Name = "jam_horof"
        Me.jam_horof.SizeF = New System.Drawing.SizeF(750.0!, 23.0!)
        Me.jam_horof.Multiline = True
        Me.jam_horof.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrTable1: the column captions above the lines
        '
        Me.XrTable1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 185.0!)
        Me.XrTable1.Name = "XrTable1"
        Me.XrTable1.SizeF = New System.Drawing.SizeF(750.0!, 25.0!)
        Me.XrTable1.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrTable1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow1})
        Me.XrTableRow1.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell7, Me.XrTableCell_kala_name, Me.XrTableCell_tedad, Me.XrTableCell_weight_name, Me.XrTableCell_fi_frosh, Me.XrTableCell_takhfif, Me.XrTableCell_arzesh_kol})
        Me.XrTableRow1.Name = "XrTableRow1"
        Me.XrTableRow1.Weight = 1.0R
        Me.XrTableCell7.Name = "XrTableCell7"
        Me.XrTableCell7.Text = "ردیف"
        Me.XrTableCell7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell7.Weight = 0.0667R
        Me.XrTableCell_kala_name.Name = "XrTableCell_kala_name"
        Me.XrTableCell_kala_name.Text = "شرح کالا"
        Me.XrTableCell_kala_name.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell_kala_name.Weight = 0.3333R
        Me.XrTableCell_tedad.Name = "XrTableCell_tedad"
        Me.XrTableCell_tedad.Text = "تعداد"
        Me.XrTableCell_tedad.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell_tedad.Weight = 0.0933R
        Me.XrTableCell_weight_name.Name = "XrTableCell_weight_name"
        Me.XrTableCell_weight_name.Text = "واحد"
        Me.XrTableCell_weight_name.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell_weight_name.Weight = 0.0933R
        Me.XrTableCell_fi_frosh.Name = "XrTableCell_fi_frosh"
        Me.XrTableCell_fi_frosh.Text = "فی"
        Me.XrTableCell_fi_frosh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell_fi_frosh.Weight = 0.1333R
        Me.XrTableCell_takhfif.Name = "XrTableCell_takhfif"
        Me.XrTableCell_takhfif.Text = "تخفیف"
        Me.XrTableCell_takhfif.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell_takhfif.Weight = 0.1333R
        Me.XrTableCell_arzesh_kol.Name = "XrTableCell_arzesh_kol"
        Me.XrTableCell_arzesh_kol.Text = "مبلغ"
        Me.XrTableCell_arzesh_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell_arzesh_kol.Weight = 0.1467R
        '
        'XrPanel4: the buyer's codes
        '
        Me.XrPanel4.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel24, Me.sh_eghtesadi, Me.XrLabel26, Me.sh_sabt_meli, Me.XrLabel27, Me.kod_posti})
        Me.XrPanel4.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 160.0!)
        Me.XrPanel4.Name = "XrPanel4"
        Me.XrPanel4.SizeF = New System.Drawing.SizeF(750.0!, 23.0!)
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 30.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel1, Me.name_sherkat, Me.sharh_faaliat, Me.adres, Me.arm, Me.XrLabel15, Me.XrLabel11, Me.label_tarikh, Me.tarikh_faktor, Me.saat, Me.kharidar, Me.hamrah, Me.adres_kharidar, Me.XrPanel4, Me.XrTable1})
        Me.PageHeader.HeightF = 210.0!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.row_text, Me.kala_name_satr, Me.tedad_satr, Me.weight_name_satr, Me.fi_frosh_satr, Me.takhfif_satr, Me.arzesh_kol_satr})
        Me.Detail.HeightF = 23.0!
        Me.Detail.Name = "Detail"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.label_takhfif, Me.takhfif1, Me.label_mandeh, Me.mandeh1, Me.tozihat, Me.jam_horof})
        Me.ReportFooter.HeightF = 85.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 30.0!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'print_faktor_va_daryaft_vahed
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.TopMargin, Me.PageHeader, Me.Detail, Me.ReportFooter, Me.BottomMargin})
        Me.Font = New System.Drawing.Font("B Nazanin", 11.0!)
        Me.Margins = New System.Drawing.Printing.Margins(40, 40, 30, 30)
        Me.PaperKind = System.Drawing.Printing.PaperKind.A5
        Me.Landscape = True
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Version = "13.1"
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents XrTable1 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell_kala_name As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell_tedad As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell_weight_name As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell_fi_frosh As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell_takhfif As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell_arzesh_kol As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents name_sherkat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sharh_faaliat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents adres As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents arm As DevExpress.XtraReports.UI.XRPictureBox
    Friend WithEvents label_tarikh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tarikh_faktor As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents saat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hamrah As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents row_text As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents kala_name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tedad_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents weight_name_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fi_frosh_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents takhfif_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents arzesh_kol_satr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents label_takhfif As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents label_mandeh As DevExpress.XtraReports.UI.XRLabel
End Class
