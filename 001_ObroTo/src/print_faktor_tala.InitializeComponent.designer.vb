Partial Class print_faktor_tala
    Inherits DevExpress.XtraReports.UI.XtraReport

    'NOTE: The following procedure is required by the Report Designer
    'It can be modified using the Report Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim XrSummary1 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary2 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary3 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary4 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary5 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary6 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Me.OddStyle = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.EvenStyle = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.TableHeader = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.FooterLine = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.Lines = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.row_text = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel26 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel25 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel24 = New DevExpress.XtraReports.UI.XRLabel()
        Me.fi = New DevExpress.XtraReports.UI.XRLabel()
        Me.x_khales = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel10 = New DevExpress.XtraReports.UI.XRLabel()
        Me.x_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.x_jam_nahaei = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel2 = New DevExpress.XtraReports.UI.XRLabel()
        Me.Header = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.PageHeaderBand1 = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.XrPanel3 = New DevExpress.XtraReports.UI.XRPanel()
        Me.XrTable2 = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow4 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell8 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell10 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell16 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell17 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell18 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell20 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell21 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell22 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell23 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrLabel65 = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_eghtesadi = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_tel = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_shahr = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel32 = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_kod_posti = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel34 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel29 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel36 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel37 = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_adres = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel39 = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_meli = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel62 = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_ostan = New DevExpress.XtraReports.UI.XRLabel()
        Me.nam_froshandeh = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel66 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel41 = New DevExpress.XtraReports.UI.XRLabel()
        Me.kod_posti = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel58 = New DevExpress.XtraReports.UI.XRLabel()
        Me.tel_kharidar = New DevExpress.XtraReports.UI.XRLabel()
        Me.shahr = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel57 = New DevExpress.XtraReports.UI.XRLabel()
        Me.address = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel55 = New DevExpress.XtraReports.UI.XRLabel()
        Me.sh_eghtesadi = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel53 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel50 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel48 = New DevExpress.XtraReports.UI.XRLabel()
        Me.sh_sabt_meli = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel43 = New DevExpress.XtraReports.UI.XRLabel()
        Me.ostan = New DevExpress.XtraReports.UI.XRLabel()
        Me.nam_kharidar = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel47 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPanel1 = New DevExpress.XtraReports.UI.XRPanel()
        Me.arm = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.fi_tala = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel8 = New DevExpress.XtraReports.UI.XRLabel()
        Me.saat = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel3 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel5 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel4 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel16 = New DevExpress.XtraReports.UI.XRLabel()
        Me.name_sherkat = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel12 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrTableRow1 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell1 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell2 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell3 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableRow2 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell4 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell5 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell6 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.Title = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.FieldCaption = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.PageInfo = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.DataField = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.TopMarginBand1 = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.BottomMarginBand1 = New DevExpress.XtraReports.UI.BottomMarginBand()
        Me.ReportFooter = New DevExpress.XtraReports.UI.ReportFooterBand()
        Me.XrPanel2 = New DevExpress.XtraReports.UI.XRPanel()
        Me.XrLabel6 = New DevExpress.XtraReports.UI.XRLabel()
        Me.tozihat = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_horof = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel18 = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_khales = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel15 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel13 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel7 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel14 = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel20 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPanel4 = New DevExpress.XtraReports.UI.XRPanel()
        Me.sharayet = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel23 = New DevExpress.XtraReports.UI.XRLabel()
        Me.naghdi = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel22 = New DevExpress.XtraReports.UI.XRLabel()
        Me.naghdi_not = New DevExpress.XtraReports.UI.XRLabel()
        Me.FormattingRule1 = New DevExpress.XtraReports.UI.FormattingRule()
        Me.PageFooter = New DevExpress.XtraReports.UI.PageFooterBand()
        Me.CalculatedField1 = New DevExpress.XtraReports.UI.CalculatedField()
        Me.CalculatedField2 = New DevExpress.XtraReports.UI.CalculatedField()
        CType(Me.XrTable2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'OddStyle
        '
        Me.OddStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.OddStyle.Font = New System.Drawing.Font("Calibri", 9.75!)
        Me.OddStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.OddStyle.Name = "OddStyle"
        Me.OddStyle.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.OddStyle.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'EvenStyle
        '
        Me.EvenStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EvenStyle.Font = New System.Drawing.Font("Calibri", 9.75!)
        Me.EvenStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.EvenStyle.Name = "EvenStyle"
        Me.EvenStyle.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.EvenStyle.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'TableHeader
        '
        Me.TableHeader.BackColor = System.Drawing.Color.White
        Me.TableHeader.Font = New System.Drawing.Font("Californian FB", 18.0!, System.Drawing.FontStyle.Bold)
        Me.TableHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.TableHeader.Name = "TableHeader"
        Me.TableHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.TableHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'FooterLine
        '
        Me.FooterLine.ForeColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.FooterLine.Name = "FooterLine"
        Me.FooterLine.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        '
        'Lines
        '
        Me.Lines.ForeColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(99, Byte), Integer))
        Me.Lines.Name = "Lines"
        Me.Lines.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        '
        'Detail
        '
        Me.Detail.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.row_text, Me.XrLabel26, Me.XrLabel25, Me.XrLabel24, Me.fi, Me.x_khales, Me.XrLabel10, Me.x_kol, Me.x_jam_nahaei, Me.XrLabel2})
        Me.Detail.Font = New System.Drawing.Font("B Compset", 14.0!)
        Me.Detail.HeightF = 40.25003!
        Me.Detail.KeepTogether = True
        Me.Detail.KeepTogetherWithDetailReports = True
        Me.Detail.MultiColumn.Mode = DevExpress.XtraReports.UI.MultiColumnMode.UseColumnCount
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.StylePriority.UseBorders = False
        Me.Detail.StylePriority.UseFont = False
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'row_text
        '
        Me.row_text.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.row_text.BorderWidth = 1
        Me.row_text.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.row")})
        Me.row_text.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.row_text.KeepTogether = True
        Me.row_text.LocationFloat = New DevExpress.Utils.PointFloat(1092.999!, 0!)
        Me.row_text.Multiline = True
        Me.row_text.Name = "row_text"
        Me.row_text.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.row_text.SizeF = New System.Drawing.SizeF(38.68127!, 40.0!)
        Me.row_text.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.row_text.StylePriority.UseBackColor = False
        Me.row_text.StylePriority.UseBorderColor = False
        Me.row_text.StylePriority.UseBorders = False
        Me.row_text.StylePriority.UseBorderWidth = False
        Me.row_text.StylePriority.UseFont = False
        Me.row_text.StylePriority.UseForeColor = False
        Me.row_text.StylePriority.UsePadding = False
        Me.row_text.StylePriority.UseTextAlignment = False
        Me.row_text.Text = "40" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.row_text.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel26
        '
        Me.XrLabel26.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel26.BorderWidth = 1
        Me.XrLabel26.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.name")})
        Me.XrLabel26.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel26.KeepTogether = True
        Me.XrLabel26.LocationFloat = New DevExpress.Utils.PointFloat(692.6025!, 0!)
        Me.XrLabel26.Name = "XrLabel26"
        Me.XrLabel26.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel26.SizeF = New System.Drawing.SizeF(399.7166!, 40.0!)
        Me.XrLabel26.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.XrLabel26.StylePriority.UseBackColor = False
        Me.XrLabel26.StylePriority.UseBorderColor = False
        Me.XrLabel26.StylePriority.UseBorders = False
        Me.XrLabel26.StylePriority.UseBorderWidth = False
        Me.XrLabel26.StylePriority.UseFont = False
        Me.XrLabel26.StylePriority.UseForeColor = False
        Me.XrLabel26.StylePriority.UsePadding = False
        Me.XrLabel26.StylePriority.UseTextAlignment = False
        Me.XrLabel26.Text = "XrLabel26"
        Me.XrLabel26.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel25
        '
        Me.XrLabel25.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel25.BorderWidth = 1
        Me.XrLabel25.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.ayar", "{0:#,#}")})
        Me.XrLabel25.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel25.KeepTogether = True
        Me.XrLabel25.LocationFloat = New DevExpress.Utils.PointFloat(643.5587!, 0!)
        Me.XrLabel25.Name = "XrLabel25"
        Me.XrLabel25.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel25.SizeF = New System.Drawing.SizeF(49.04382!, 40.0!)
        Me.XrLabel25.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.XrLabel25.StylePriority.UseBackColor = False
        Me.XrLabel25.StylePriority.UseBorderColor = False
        Me.XrLabel25.StylePriority.UseBorders = False
        Me.XrLabel25.StylePriority.UseBorderWidth = False
        Me.XrLabel25.StylePriority.UseFont = False
        Me.XrLabel25.StylePriority.UseForeColor = False
        Me.XrLabel25.StylePriority.UsePadding = False
        Me.XrLabel25.StylePriority.UseTextAlignment = False
        Me.XrLabel25.Text = "XrLabel25"
        Me.XrLabel25.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel24
        '
        Me.XrLabel24.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel24.BorderWidth = 1
        Me.XrLabel24.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.vazn_sot", "{0:#,#}")})
        Me.XrLabel24.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel24.KeepTogether = True
        Me.XrLabel24.LocationFloat = New DevExpress.Utils.PointFloat(585.3172!, 0!)
        Me.XrLabel24.Name = "XrLabel24"
        Me.XrLabel24.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel24.SizeF = New System.Drawing.SizeF(58.24152!, 40.0!)
        Me.XrLabel24.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.XrLabel24.StylePriority.UseBackColor = False
        Me.XrLabel24.StylePriority.UseBorderColor = False
        Me.XrLabel24.StylePriority.UseBorders = False
        Me.XrLabel24.StylePriority.UseBorderWidth = False
        Me.XrLabel24.StylePriority.UseFont = False
        Me.XrLabel24.StylePriority.UseForeColor = False
        Me.XrLabel24.StylePriority.UsePadding = False
        Me.XrLabel24.StylePriority.UseTextAlignment = False
        Me.XrLabel24.Text = "XrLabel24"
        Me.XrLabel24.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'fi
        '
        Me.fi.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fi.BorderWidth = 1
        Me.fi.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.vazn", "{0:#,#}")})
        Me.fi.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.fi.KeepTogether = True
        Me.fi.LocationFloat = New DevExpress.Utils.PointFloat(523.2865!, 0!)
        Me.fi.Name = "fi"
        Me.fi.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.fi.SizeF = New System.Drawing.SizeF(62.0307!, 40.0!)
        Me.fi.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.fi.StylePriority.UseBackColor = False
        Me.fi.StylePriority.UseBorderColor = False
        Me.fi.StylePriority.UseBorders = False
        Me.fi.StylePriority.UseBorderWidth = False
        Me.fi.StylePriority.UseFont = False
        Me.fi.StylePriority.UseForeColor = False
        Me.fi.StylePriority.UsePadding = False
        Me.fi.StylePriority.UseTextAlignment = False
        Me.fi.Text = "fi"
        Me.fi.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'x_khales
        '
        Me.x_khales.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.x_khales.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.x_khales.BorderWidth = 1
        Me.x_khales.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.ril_sang", "{0:#,#}")})
        Me.x_khales.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.x_khales.ForeColor = System.Drawing.Color.Black
        Me.x_khales.LocationFloat = New DevExpress.Utils.PointFloat(236.6474!, 0!)
        Me.x_khales.Name = "x_khales"
        Me.x_khales.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.x_khales.SizeF = New System.Drawing.SizeF(98.62334!, 40.0!)
        Me.x_khales.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.x_khales.StylePriority.UseBackColor = False
        Me.x_khales.StylePriority.UseBorderColor = False
        Me.x_khales.StylePriority.UseBorderDashStyle = False
        Me.x_khales.StylePriority.UseBorders = False
        Me.x_khales.StylePriority.UseBorderWidth = False
        Me.x_khales.StylePriority.UseFont = False
        Me.x_khales.StylePriority.UseForeColor = False
        Me.x_khales.StylePriority.UsePadding = False
        Me.x_khales.StylePriority.UseTextAlignment = False
        Me.x_khales.Text = "x_khales"
        Me.x_khales.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel10
        '
        Me.XrLabel10.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel10.BorderWidth = 1
        Me.XrLabel10.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.vazn_sang", "{0:#,#}")})
        Me.XrLabel10.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel10.ForeColor = System.Drawing.Color.Black
        Me.XrLabel10.LocationFloat = New DevExpress.Utils.PointFloat(335.2707!, 0!)
        Me.XrLabel10.Name = "XrLabel10"
        Me.XrLabel10.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel10.SizeF = New System.Drawing.SizeF(71.76874!, 40.0!)
        Me.XrLabel10.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.XrLabel10.StylePriority.UseBackColor = False
        Me.XrLabel10.StylePriority.UseBorderColor = False
        Me.XrLabel10.StylePriority.UseBorders = False
        Me.XrLabel10.StylePriority.UseBorderWidth = False
        Me.XrLabel10.StylePriority.UseFont = False
        Me.XrLabel10.StylePriority.UseForeColor = False
        Me.XrLabel10.StylePriority.UsePadding = False
        Me.XrLabel10.StylePriority.UseTextAlignment = False
        Me.XrLabel10.Text = "XrLabel10"
        Me.XrLabel10.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'x_kol
        '
        Me.x_kol.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.x_kol.BorderWidth = 1
        Me.x_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.arzesh_tala", "{0:#,#}")})
        Me.x_kol.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.x_kol.KeepTogether = True
        Me.x_kol.LocationFloat = New DevExpress.Utils.PointFloat(407.0394!, 0!)
        Me.x_kol.Name = "x_kol"
        Me.x_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.x_kol.SizeF = New System.Drawing.SizeF(116.2471!, 40.0!)
        Me.x_kol.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.x_kol.StylePriority.UseBackColor = False
        Me.x_kol.StylePriority.UseBorderColor = False
        Me.x_kol.StylePriority.UseBorders = False
        Me.x_kol.StylePriority.UseBorderWidth = False
        Me.x_kol.StylePriority.UseFont = False
        Me.x_kol.StylePriority.UseForeColor = False
        Me.x_kol.StylePriority.UsePadding = False
        Me.x_kol.StylePriority.UseTextAlignment = False
        Me.x_kol.Text = "x_kol"
        Me.x_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'x_jam_nahaei
        '
        Me.x_jam_nahaei.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.x_jam_nahaei.BorderWidth = 1
        Me.x_jam_nahaei.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.jam_kol", "{0:#,#}")})
        Me.x_jam_nahaei.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.x_jam_nahaei.ForeColor = System.Drawing.Color.Black
        Me.x_jam_nahaei.LocationFloat = New DevExpress.Utils.PointFloat(0.4999796!, 0!)
        Me.x_jam_nahaei.Name = "x_jam_nahaei"
        Me.x_jam_nahaei.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.x_jam_nahaei.SizeF = New System.Drawing.SizeF(125.0806!, 40.0!)
        Me.x_jam_nahaei.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.x_jam_nahaei.StylePriority.UseBackColor = False
        Me.x_jam_nahaei.StylePriority.UseBorderColor = False
        Me.x_jam_nahaei.StylePriority.UseBorders = False
        Me.x_jam_nahaei.StylePriority.UseBorderWidth = False
        Me.x_jam_nahaei.StylePriority.UseFont = False
        Me.x_jam_nahaei.StylePriority.UseForeColor = False
        Me.x_jam_nahaei.StylePriority.UsePadding = False
        Me.x_jam_nahaei.StylePriority.UseTextAlignment = False
        Me.x_jam_nahaei.Text = "x_jam_nahaei"
        Me.x_jam_nahaei.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel2
        '
        Me.XrLabel2.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel2.BorderWidth = 1
        Me.XrLabel2.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.ojrat_khales", "{0:#,#}")})
        Me.XrLabel2.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel2.ForeColor = System.Drawing.Color.Black
        Me.XrLabel2.LocationFloat = New DevExpress.Utils.PointFloat(125.5806!, 0!)
        Me.XrLabel2.Name = "XrLabel2"
        Me.XrLabel2.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel2.SizeF = New System.Drawing.SizeF(111.0668!, 40.0!)
        Me.XrLabel2.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.XrLabel2.StylePriority.UseBackColor = False
        Me.XrLabel2.StylePriority.UseBorderColor = False
        Me.XrLabel2.StylePriority.UseBorders = False
        Me.XrLabel2.StylePriority.UseBorderWidth = False
        Me.XrLabel2.StylePriority.UseFont = False
        Me.XrLabel2.StylePriority.UseForeColor = False
        Me.XrLabel2.StylePriority.UsePadding = False
        Me.XrLabel2.StylePriority.UseTextAlignment = False
        Me.XrLabel2.Text = "XrLabel2"
        Me.XrLabel2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'Header
        '
        Me.Header.Font = New System.Drawing.Font("Poor Richard", 48.0!)
        Me.Header.ForeColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(59, Byte), Integer))
        Me.Header.Name = "Header"
        Me.Header.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Header.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'PageHeaderBand1
        '
        Me.PageHeaderBand1.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.PageHeaderBand1.BorderWidth = 1
        Me.PageHeaderBand1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPanel3, Me.XrPanel1})
        Me.PageHeaderBand1.HeightF = 392.6667!
        Me.PageHeaderBand1.Name = "PageHeaderBand1"
        Me.PageHeaderBand1.StylePriority.UseBorders = False
        Me.PageHeaderBand1.StylePriority.UseBorderWidth = False
        '
        'XrPanel3
        '
        Me.XrPanel3.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTable2, Me.XrLabel65, Me.froshandeh_eghtesadi, Me.froshandeh_tel, Me.froshandeh_shahr, Me.XrLabel32, Me.froshandeh_kod_posti, Me.XrLabel34, Me.XrLabel29, Me.XrLabel36, Me.XrLabel37, Me.froshandeh_adres, Me.XrLabel39, Me.froshandeh_meli, Me.XrLabel62, Me.froshandeh_ostan, Me.nam_froshandeh, Me.XrLabel66, Me.XrLabel41, Me.kod_posti, Me.XrLabel58, Me.tel_kharidar, Me.shahr, Me.XrLabel57, Me.address, Me.XrLabel55, Me.sh_eghtesadi, Me.XrLabel53, Me.XrLabel50, Me.XrLabel48, Me.sh_sabt_meli, Me.XrLabel43, Me.ostan, Me.nam_kharidar, Me.XrLabel47, Me.XrLabel1})
        Me.XrPanel3.LocationFloat = New DevExpress.Utils.PointFloat(1.999974!, 69.75!)
        Me.XrPanel3.Name = "XrPanel3"
        Me.XrPanel3.SizeF = New System.Drawing.SizeF(1134.0!, 322.9167!)
        '
        'XrTable2
        '
        Me.XrTable2.AnchorVertical = DevExpress.XtraReports.UI.VerticalAnchorStyles.Bottom
        Me.XrTable2.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Double
        Me.XrTable2.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTable2.BorderWidth = 3
        Me.XrTable2.Font = New System.Drawing.Font("B Compset", 18.0!, System.Drawing.FontStyle.Bold)
        Me.XrTable2.LocationFloat = New DevExpress.Utils.PointFloat(0!, 276.875!)
        Me.XrTable2.Name = "XrTable2"
        Me.XrTable2.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow4})
        Me.XrTable2.SizeF = New System.Drawing.SizeF(1134.5!, 47.08472!)
        Me.XrTable2.StylePriority.UseBackColor = False
        Me.XrTable2.StylePriority.UseBorderColor = False
        Me.XrTable2.StylePriority.UseBorderDashStyle = False
        Me.XrTable2.StylePriority.UseBorders = False
        Me.XrTable2.StylePriority.UseBorderWidth = False
        Me.XrTable2.StylePriority.UseFont = False
        Me.XrTable2.StylePriority.UseTextAlignment = False
        '
        'XrTableRow4
        '
        Me.XrTableRow4.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell8, Me.XrTableCell10, Me.XrTableCell16, Me.XrTableCell17, Me.XrTableCell18, Me.XrTableCell20, Me.XrTableCell21, Me.XrTableCell22, Me.XrTableCell23})
        Me.XrTableRow4.Name = "XrTableRow4"
        Me.XrTableRow4.Weight = 1.0R
        '
        'XrTableCell8
        '
        Me.XrTableCell8.CanGrow = False
        Me.XrTableCell8.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell8.Multiline = True
        Me.XrTableCell8.Name = "XrTableCell8"
        Me.XrTableCell8.StylePriority.UseFont = False
        Me.XrTableCell8.StylePriority.UseTextAlignment = False
        Me.XrTableCell8.Text = "جمع به ریال"
        Me.XrTableCell8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell8.Weight = 9.476021944691126R
        '
        'XrTableCell10
        '
        Me.XrTableCell10.CanGrow = False
        Me.XrTableCell10.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell10.Multiline = True
        Me.XrTableCell10.Name = "XrTableCell10"
        Me.XrTableCell10.StylePriority.UseFont = False
        Me.XrTableCell10.StylePriority.UseTextAlignment = False
        Me.XrTableCell10.Text = "اجرت"
        Me.XrTableCell10.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell10.Weight = 8.516478066543762R
        '
        'XrTableCell16
        '
        Me.XrTableCell16.CanGrow = False
        Me.XrTableCell16.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell16.Multiline = True
        Me.XrTableCell16.Name = "XrTableCell16"
        Me.XrTableCell16.StylePriority.UseFont = False
        Me.XrTableCell16.StylePriority.UseTextAlignment = False
        Me.XrTableCell16.Text = "قیمت سنگ"
        Me.XrTableCell16.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell16.Weight = 7.562324462565175R
        '
        'XrTableCell17
        '
        Me.XrTableCell17.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell17.BorderWidth = 3
        Me.XrTableCell17.CanGrow = False
        Me.XrTableCell17.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell17.ForeColor = System.Drawing.Color.Black
        Me.XrTableCell17.Multiline = True
        Me.XrTableCell17.Name = "XrTableCell17"
        Me.XrTableCell17.StyleName = "FieldCaption"
        Me.XrTableCell17.StylePriority.UseBackColor = False
        Me.XrTableCell17.StylePriority.UseBorderColor = False
        Me.XrTableCell17.StylePriority.UseBorders = False
        Me.XrTableCell17.StylePriority.UseBorderWidth = False
        Me.XrTableCell17.StylePriority.UseFont = False
        Me.XrTableCell17.StylePriority.UseForeColor = False
        Me.XrTableCell17.StylePriority.UseTextAlignment = False
        Me.XrTableCell17.Text = "وزن سنگ"
        Me.XrTableCell17.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell17.Weight = 5.503148677050151R
        Me.XrTableCell17.WordWrap = False
        '
        'XrTableCell18
        '
        Me.XrTableCell18.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell18.CanGrow = False
        Me.XrTableCell18.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell18.Multiline = True
        Me.XrTableCell18.Name = "XrTableCell18"
        Me.XrTableCell18.StylePriority.UseBackColor = False
        Me.XrTableCell18.StylePriority.UseBorderColor = False
        Me.XrTableCell18.StylePriority.UseBorders = False
        Me.XrTableCell18.StylePriority.UseFont = False
        Me.XrTableCell18.StylePriority.UseTextAlignment = False
        Me.XrTableCell18.Text = "ارزش طلا"
        Me.XrTableCell18.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell18.Weight = 8.91369294417982R
        '
        'XrTableCell20
        '
        Me.XrTableCell20.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell20.CanGrow = False
        Me.XrTableCell20.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell20.Multiline = True
        Me.XrTableCell20.Name = "XrTableCell20"
        Me.XrTableCell20.StylePriority.UseBackColor = False
        Me.XrTableCell20.StylePriority.UseBorderColor = False
        Me.XrTableCell20.StylePriority.UseBorders = False
        Me.XrTableCell20.StylePriority.UseFont = False
        Me.XrTableCell20.StylePriority.UseTextAlignment = False
        Me.XrTableCell20.Text = "وزن طلا"
        Me.XrTableCell20.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell20.Weight = 9.22233775612198R
        '
        'XrTableCell21
        '
        Me.XrTableCell21.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell21.CanGrow = False
        Me.XrTableCell21.Font = New System.Drawing.Font("B Titr", 14.0!)
        Me.XrTableCell21.Multiline = True
        Me.XrTableCell21.Name = "XrTableCell21"
        Me.XrTableCell21.StylePriority.UseBackColor = False
        Me.XrTableCell21.StylePriority.UseBorderColor = False
        Me.XrTableCell21.StylePriority.UseBorders = False
        Me.XrTableCell21.StylePriority.UseFont = False
        Me.XrTableCell21.StylePriority.UseTextAlignment = False
        Me.XrTableCell21.Text = "عیار"
        Me.XrTableCell21.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell21.Weight = 3.7606252160925804R
        '
        'XrTableCell22
        '
        Me.XrTableCell22.CanGrow = False
        Me.XrTableCell22.Font = New System.Drawing.Font("B Titr", 16.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell22.Multiline = True
        Me.XrTableCell22.Name = "XrTableCell22"
        Me.XrTableCell22.StylePriority.UseFont = False
        Me.XrTableCell22.StylePriority.UseTextAlignment = False
        Me.XrTableCell22.Text = "شرح"
        Me.XrTableCell22.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell22.Weight = 30.930770092491684R
        '
        'XrTableCell23
        '
        Me.XrTableCell23.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell23.CanGrow = False
        Me.XrTableCell23.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell23.Name = "XrTableCell23"
        Me.XrTableCell23.StylePriority.UseBackColor = False
        Me.XrTableCell23.StylePriority.UseBorderColor = False
        Me.XrTableCell23.StylePriority.UseBorders = False
        Me.XrTableCell23.StylePriority.UseFont = False
        Me.XrTableCell23.StylePriority.UseTextAlignment = False
        Me.XrTableCell23.Text = "ردیف"
        Me.XrTableCell23.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell23.Weight = 3.106790508032055R
        '
        'XrLabel65
        '
        Me.XrLabel65.BackColor = System.Drawing.Color.Silver
        Me.XrLabel65.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrLabel65.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.XrLabel65.BorderWidth = 2
        Me.XrLabel65.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel65.ForeColor = System.Drawing.Color.Black
        Me.XrLabel65.LocationFloat = New DevExpress.Utils.PointFloat(2.000189!, 0!)
        Me.XrLabel65.Name = "XrLabel65"
        Me.XrLabel65.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel65.SizeF = New System.Drawing.SizeF(1131.0!, 30.00003!)
        Me.XrLabel65.StyleName = "Title"
        Me.XrLabel65.StylePriority.UseBackColor = False
        Me.XrLabel65.StylePriority.UseBorderColor = False
        Me.XrLabel65.StylePriority.UseBorderDashStyle = False
        Me.XrLabel65.StylePriority.UseBorders = False
        Me.XrLabel65.StylePriority.UseBorderWidth = False
        Me.XrLabel65.StylePriority.UseFont = False
        Me.XrLabel65.StylePriority.UseForeColor = False
        Me.XrLabel65.StylePriority.UsePadding = False
        Me.XrLabel65.StylePriority.UseTextAlignment = False
        Me.XrLabel65.Text = ":  مشخصات فروشنده        "
        Me.XrLabel65.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'froshandeh_eghtesadi
        '
        Me.froshandeh_eghtesadi.BorderColor = System.Drawing.Color.DimGray
        Me.froshandeh_eghtesadi.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.froshandeh_eghtesadi.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.froshandeh_eghtesadi.Font = New System.Drawing.Font("B Nazanin", 16.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_eghtesadi.LocationFloat = New DevExpress.Utils.PointFloat(320.244!, 30.00002!)
        Me.froshandeh_eghtesadi.Name = "froshandeh_eghtesadi"
        Me.froshandeh_eghtesadi.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_eghtesadi.SizeF = New System.Drawing.SizeF(155.9166!, 28.54165!)
        Me.froshandeh_eghtesadi.StylePriority.UseBackColor = False
        Me.froshandeh_eghtesadi.StylePriority.UseBorderColor = False
        Me.froshandeh_eghtesadi.StylePriority.UseBorderDashStyle = False
        Me.froshandeh_eghtesadi.StylePriority.UseBorders = False
        Me.froshandeh_eghtesadi.StylePriority.UseFont = False
        Me.froshandeh_eghtesadi.StylePriority.UseForeColor = False
        Me.froshandeh_eghtesadi.StylePriority.UseTextAlignment = False
        Me.froshandeh_eghtesadi.Text = "000000000000"
        Me.froshandeh_eghtesadi.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'froshandeh_tel
        '
        Me.froshandeh_tel.BorderColor = System.Drawing.Color.DimGray
        Me.froshandeh_tel.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.froshandeh_tel.Font = New System.Drawing.Font("B Nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_tel.LocationFloat = New DevExpress.Utils.PointFloat(7.209332!, 85.00009!)
        Me.froshandeh_tel.Name = "froshandeh_tel"
        Me.froshandeh_tel.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_tel.SizeF = New System.Drawing.SizeF(155.4323!, 28.54164!)
        Me.froshandeh_tel.StylePriority.UseBackColor = False
        Me.froshandeh_tel.StylePriority.UseBorderColor = False
        Me.froshandeh_tel.StylePriority.UseBorders = False
        Me.froshandeh_tel.StylePriority.UseFont = False
        Me.froshandeh_tel.StylePriority.UseForeColor = False
        Me.froshandeh_tel.StylePriority.UseTextAlignment = False
        Me.froshandeh_tel.Text = "5550100"
        Me.froshandeh_tel.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'froshandeh_shahr
        '
        Me.froshandeh_shahr.BorderColor = System.Drawing.Color.DimGray
        Me.froshandeh_shahr.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.froshandeh_shahr.Font = New System.Drawing.Font("B Nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_shahr.LocationFloat = New DevExpress.Utils.PointFloat(2.533054!, 56.0!)
        Me.froshandeh_shahr.Name = "froshandeh_shahr"
        Me.froshandeh_shahr.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_shahr.SizeF = New System.Drawing.SizeF(216.7997!, 28.54167!)
        Me.froshandeh_shahr.StylePriority.UseBackColor = False
        Me.froshandeh_shahr.StylePriority.UseBorderColor = False
        Me.froshandeh_shahr.StylePriority.UseBorders = False
        Me.froshandeh_shahr.StylePriority.UseFont = False
        Me.froshandeh_shahr.StylePriority.UseForeColor = False
        Me.froshandeh_shahr.StylePriority.UseTextAlignment = False
        Me.froshandeh_shahr.Text = "تربت جام تایباد"
        Me.froshandeh_shahr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel32
        '
        Me.XrLabel32.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel32.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel32.Font = New System.Drawing.Font("B Titr", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel32.LocationFloat = New DevExpress.Utils.PointFloat(219.3327!, 55.50598!)
        Me.XrLabel32.Name = "XrLabel32"
        Me.XrLabel32.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel32.SizeF = New System.Drawing.SizeF(75.44424!, 28.54166!)
        Me.XrLabel32.StylePriority.UseBackColor = False
        Me.XrLabel32.StylePriority.UseBorderColor = False
        Me.XrLabel32.StylePriority.UseBorders = False
        Me.XrLabel32.StylePriority.UseFont = False
        Me.XrLabel32.StylePriority.UseForeColor = False
        Me.XrLabel32.StylePriority.UseTextAlignment = False
        Me.XrLabel32.Text = ": شهر"
        Me.XrLabel32.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'froshandeh_kod_posti
        '
        Me.froshandeh_kod_posti.BorderColor = System.Drawing.Color.DimGray
        Me.froshandeh_kod_posti.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.froshandeh_kod_posti.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.froshandeh_kod_posti.Font = New System.Drawing.Font("B Nazanin", 16.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_kod_posti.LocationFloat = New DevExpress.Utils.PointFloat(306.244!, 57.00005!)
        Me.froshandeh_kod_posti.Name = "froshandeh_kod_posti"
        Me.froshandeh_kod_posti.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_kod_posti.SizeF = New System.Drawing.SizeF(170.1111!, 28.54169!)
        Me.froshandeh_kod_posti.StylePriority.UseBackColor = False
        Me.froshandeh_kod_posti.StylePriority.UseBorderColor = False
        Me.froshandeh_kod_posti.StylePriority.UseBorderDashStyle = False
        Me.froshandeh_kod_posti.StylePriority.UseBorders = False
        Me.froshandeh_kod_posti.StylePriority.UseFont = False
        Me.froshandeh_kod_posti.StylePriority.UseForeColor = False
        Me.froshandeh_kod_posti.StylePriority.UseTextAlignment = False
        Me.froshandeh_kod_posti.Text = "1234567890"
        Me.froshandeh_kod_posti.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel34
        '
        Me.XrLabel34.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel34.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel34.Font = New System.Drawing.Font("B Titr", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel34.LocationFloat = New DevExpress.Utils.PointFloat(463.0773!, 57.50594!)
        Me.XrLabel34.Name = "XrLabel34"
        Me.XrLabel34.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel34.SizeF = New System.Drawing.SizeF(97.0806!, 28.54166!)
        Me.XrLabel34.StylePriority.UseBackColor = False
        Me.XrLabel34.StylePriority.UseBorderColor = False
        Me.XrLabel34.StylePriority.UseBorders = False
        Me.XrLabel34.StylePriority.UseFont = False
        Me.XrLabel34.StylePriority.UseForeColor = False
        Me.XrLabel34.StylePriority.UseTextAlignment = False
        Me.XrLabel34.Text = ": کد پستی"
        Me.XrLabel34.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel29
        '
        Me.XrLabel29.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel29.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel29.Font = New System.Drawing.Font("B Titr", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel29.LocationFloat = New DevExpress.Utils.PointFloat(162.6416!, 85.50601!)
        Me.XrLabel29.Name = "XrLabel29"
        Me.XrLabel29.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel29.SizeF = New System.Drawing.SizeF(133.6025!, 28.54167!)
        Me.XrLabel29.StylePriority.UseBackColor = False
        Me.XrLabel29.StylePriority.UseBorderColor = False
        Me.XrLabel29.StylePriority.UseBorders = False
        Me.XrLabel29.StylePriority.UseFont = False
        Me.XrLabel29.StylePriority.UseForeColor = False
        Me.XrLabel29.StylePriority.UseTextAlignment = False
        Me.XrLabel29.Text = ": شماره تلفن / نمابر"
        Me.XrLabel29.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel36
        '
        Me.XrLabel36.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel36.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel36.Font = New System.Drawing.Font("B Titr", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel36.LocationFloat = New DevExpress.Utils.PointFloat(451.0774!, 29.50595!)
        Me.XrLabel36.Name = "XrLabel36"
        Me.XrLabel36.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel36.SizeF = New System.Drawing.SizeF(149.8027!, 28.54166!)
        Me.XrLabel36.StylePriority.UseBackColor = False
        Me.XrLabel36.StylePriority.UseBorderColor = False
        Me.XrLabel36.StylePriority.UseBorders = False
        Me.XrLabel36.StylePriority.UseFont = False
        Me.XrLabel36.StylePriority.UseForeColor = False
        Me.XrLabel36.StylePriority.UseTextAlignment = False
        Me.XrLabel36.Text = ": شماره اقتصادی"
        Me.XrLabel36.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel37
        '
        Me.XrLabel37.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel37.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel37.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel37.LocationFloat = New DevExpress.Utils.PointFloat(1036.004!, 87.32803!)
        Me.XrLabel37.Name = "XrLabel37"
        Me.XrLabel37.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel37.SizeF = New System.Drawing.SizeF(88.55151!, 28.54163!)
        Me.XrLabel37.StylePriority.UseBackColor = False
        Me.XrLabel37.StylePriority.UseBorderColor = False
        Me.XrLabel37.StylePriority.UseBorders = False
        Me.XrLabel37.StylePriority.UseFont = False
        Me.XrLabel37.StylePriority.UseForeColor = False
        Me.XrLabel37.StylePriority.UseTextAlignment = False
        Me.XrLabel37.Text = ": نشانی"
        Me.XrLabel37.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'froshandeh_adres
        '
        Me.froshandeh_adres.BorderColor = System.Drawing.Color.DimGray
        Me.froshandeh_adres.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.froshandeh_adres.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_adres.LocationFloat = New DevExpress.Utils.PointFloat(296.244!, 87.82208!)
        Me.froshandeh_adres.Name = "froshandeh_adres"
        Me.froshandeh_adres.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_adres.SizeF = New System.Drawing.SizeF(739.7599!, 28.54166!)
        Me.froshandeh_adres.StylePriority.UseBackColor = False
        Me.froshandeh_adres.StylePriority.UseBorderColor = False
        Me.froshandeh_adres.StylePriority.UseBorders = False
        Me.froshandeh_adres.StylePriority.UseFont = False
        Me.froshandeh_adres.StylePriority.UseForeColor = False
        Me.froshandeh_adres.StylePriority.UseTextAlignment = False
        Me.froshandeh_adres.Text = "خیابان"
        Me.froshandeh_adres.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel39
        '
        Me.XrLabel39.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel39.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel39.Font = New System.Drawing.Font("B Titr", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel39.LocationFloat = New DevExpress.Utils.PointFloat(163.2889!, 29.32806!)
        Me.XrLabel39.Name = "XrLabel39"
        Me.XrLabel39.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel39.SizeF = New System.Drawing.SizeF(132.9551!, 28.54166!)
        Me.XrLabel39.StylePriority.UseBackColor = False
        Me.XrLabel39.StylePriority.UseBorderColor = False
        Me.XrLabel39.StylePriority.UseBorders = False
        Me.XrLabel39.StylePriority.UseFont = False
        Me.XrLabel39.StylePriority.UseForeColor = False
        Me.XrLabel39.StylePriority.UseTextAlignment = False
        Me.XrLabel39.Text = ": شماره ثبت / ملی"
        Me.XrLabel39.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'froshandeh_meli
        '
        Me.froshandeh_meli.BorderColor = System.Drawing.Color.DimGray
        Me.froshandeh_meli.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.froshandeh_meli.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.froshandeh_meli.Font = New System.Drawing.Font("B Nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_meli.LocationFloat = New DevExpress.Utils.PointFloat(7.209333!, 29.82206!)
        Me.froshandeh_meli.Name = "froshandeh_meli"
        Me.froshandeh_meli.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_meli.SizeF = New System.Drawing.SizeF(159.2375!, 28.54169!)
        Me.froshandeh_meli.StylePriority.UseBackColor = False
        Me.froshandeh_meli.StylePriority.UseBorderColor = False
        Me.froshandeh_meli.StylePriority.UseBorderDashStyle = False
        Me.froshandeh_meli.StylePriority.UseBorders = False
        Me.froshandeh_meli.StylePriority.UseFont = False
        Me.froshandeh_meli.StylePriority.UseForeColor = False
        Me.froshandeh_meli.StylePriority.UseTextAlignment = False
        Me.froshandeh_meli.Text = "12345678901"
        Me.froshandeh_meli.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel62
        '
        Me.XrLabel62.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel62.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel62.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel62.LocationFloat = New DevExpress.Utils.PointFloat(988.8665!, 58.32803!)
        Me.XrLabel62.Name = "XrLabel62"
        Me.XrLabel62.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel62.SizeF = New System.Drawing.SizeF(137.2117!, 28.54166!)
        Me.XrLabel62.StylePriority.UseBackColor = False
        Me.XrLabel62.StylePriority.UseBorderColor = False
        Me.XrLabel62.StylePriority.UseBorders = False
        Me.XrLabel62.StylePriority.UseFont = False
        Me.XrLabel62.StylePriority.UseForeColor = False
        Me.XrLabel62.StylePriority.UseTextAlignment = False
        Me.XrLabel62.Text = ": نشانی کامل"
        Me.XrLabel62.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'froshandeh_ostan
        '
        Me.froshandeh_ostan.BorderColor = System.Drawing.Color.DimGray
        Me.froshandeh_ostan.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.froshandeh_ostan.Font = New System.Drawing.Font("B Nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_ostan.LocationFloat = New DevExpress.Utils.PointFloat(639.8801!, 58.82203!)
        Me.froshandeh_ostan.Name = "froshandeh_ostan"
        Me.froshandeh_ostan.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_ostan.SizeF = New System.Drawing.SizeF(372.7014!, 28.54166!)
        Me.froshandeh_ostan.StylePriority.UseBackColor = False
        Me.froshandeh_ostan.StylePriority.UseBorderColor = False
        Me.froshandeh_ostan.StylePriority.UseBorders = False
        Me.froshandeh_ostan.StylePriority.UseFont = False
        Me.froshandeh_ostan.StylePriority.UseForeColor = False
        Me.froshandeh_ostan.StylePriority.UseTextAlignment = False
        Me.froshandeh_ostan.Text = "خراسان رضوی"
        Me.froshandeh_ostan.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'nam_froshandeh
        '
        Me.nam_froshandeh.BorderColor = System.Drawing.Color.DimGray
        Me.nam_froshandeh.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.nam_froshandeh.Font = New System.Drawing.Font("B Nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.nam_froshandeh.LocationFloat = New DevExpress.Utils.PointFloat(604.182!, 31.41294!)
        Me.nam_froshandeh.Multiline = True
        Me.nam_froshandeh.Name = "nam_froshandeh"
        Me.nam_froshandeh.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.nam_froshandeh.SizeF = New System.Drawing.SizeF(320.6494!, 28.54165!)
        Me.nam_froshandeh.StylePriority.UseBackColor = False
        Me.nam_froshandeh.StylePriority.UseBorderColor = False
        Me.nam_froshandeh.StylePriority.UseBorders = False
        Me.nam_froshandeh.StylePriority.UseFont = False
        Me.nam_froshandeh.StylePriority.UseForeColor = False
        Me.nam_froshandeh.StylePriority.UseTextAlignment = False
        Me.nam_froshandeh.Text = "نام فروشنده"
        Me.nam_froshandeh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel66
        '
        Me.XrLabel66.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel66.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel66.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel66.LocationFloat = New DevExpress.Utils.PointFloat(872.4384!, 29.91887!)
        Me.XrLabel66.Name = "XrLabel66"
        Me.XrLabel66.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel66.SizeF = New System.Drawing.SizeF(254.6846!, 28.54166!)
        Me.XrLabel66.StylePriority.UseBackColor = False
        Me.XrLabel66.StylePriority.UseBorderColor = False
        Me.XrLabel66.StylePriority.UseBorders = False
        Me.XrLabel66.StylePriority.UseFont = False
        Me.XrLabel66.StylePriority.UseForeColor = False
        Me.XrLabel66.StylePriority.UseTextAlignment = False
        Me.XrLabel66.Text = ": نام شخص حقیقی /حقوقی"
        Me.XrLabel66.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel41
        '
        Me.XrLabel41.BackColor = System.Drawing.Color.Silver
        Me.XrLabel41.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrLabel41.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.XrLabel41.BorderWidth = 2
        Me.XrLabel41.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel41.ForeColor = System.Drawing.Color.Black
        Me.XrLabel41.LocationFloat = New DevExpress.Utils.PointFloat(2.000475!, 115.8697!)
        Me.XrLabel41.Name = "XrLabel41"
        Me.XrLabel41.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel41.SizeF = New System.Drawing.SizeF(1131.0!, 32.24251!)
        Me.XrLabel41.StyleName = "Title"
        Me.XrLabel41.StylePriority.UseBackColor = False
        Me.XrLabel41.StylePriority.UseBorderColor = False
        Me.XrLabel41.StylePriority.UseBorderDashStyle = False
        Me.XrLabel41.StylePriority.UseBorders = False
        Me.XrLabel41.StylePriority.UseBorderWidth = False
        Me.XrLabel41.StylePriority.UseFont = False
        Me.XrLabel41.StylePriority.UseForeColor = False
        Me.XrLabel41.StylePriority.UsePadding = False
        Me.XrLabel41.StylePriority.UseTextAlignment = False
        Me.XrLabel41.Text = " :   مشخصات خریدار "
        Me.XrLabel41.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'kod_posti
        '
        Me.kod_posti.BorderColor = System.Drawing.Color.DimGray
        Me.kod_posti.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.kod_posti.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.kod_posti.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.kod_posti")})
        Me.kod_posti.Font = New System.Drawing.Font("B Nazanin", 16.0!, System.Drawing.FontStyle.Bold)
        Me.kod_posti.LocationFloat = New DevExpress.Utils.PointFloat(306.244!, 178.7182!)
        Me.kod_posti.Name = "kod_posti"
        Me.kod_posti.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.kod_posti.SizeF = New System.Drawing.SizeF(169.2693!, 37.9129!)
        Me.kod_posti.StylePriority.UseBackColor = False
        Me.kod_posti.StylePriority.UseBorderColor = False
        Me.kod_posti.StylePriority.UseBorderDashStyle = False
        Me.kod_posti.StylePriority.UseBorders = False
        Me.kod_posti.StylePriority.UseFont = False
        Me.kod_posti.StylePriority.UseForeColor = False
        Me.kod_posti.StylePriority.UseTextAlignment = False
        Me.kod_posti.Text = "kod_posti"
        Me.kod_posti.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel58
        '
        Me.XrLabel58.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel58.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel58.Font = New System.Drawing.Font("B Titr", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel58.LocationFloat = New DevExpress.Utils.PointFloat(162.6416!, 211.2242!)
        Me.XrLabel58.Name = "XrLabel58"
        Me.XrLabel58.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel58.SizeF = New System.Drawing.SizeF(132.9551!, 35.36365!)
        Me.XrLabel58.StylePriority.UseBackColor = False
        Me.XrLabel58.StylePriority.UseBorderColor = False
        Me.XrLabel58.StylePriority.UseBorders = False
        Me.XrLabel58.StylePriority.UseFont = False
        Me.XrLabel58.StylePriority.UseForeColor = False
        Me.XrLabel58.StylePriority.UseTextAlignment = False
        Me.XrLabel58.Text = ": شماره تلفن / نمابر"
        Me.XrLabel58.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'tel_kharidar
        '
        Me.tel_kharidar.BorderColor = System.Drawing.Color.DimGray
        Me.tel_kharidar.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.tel_kharidar.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.tel")})
        Me.tel_kharidar.Font = New System.Drawing.Font("B Nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.tel_kharidar.LocationFloat = New DevExpress.Utils.PointFloat(6.562042!, 210.2242!)
        Me.tel_kharidar.Name = "tel_kharidar"
        Me.tel_kharidar.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.tel_kharidar.SizeF = New System.Drawing.SizeF(156.0796!, 40.44861!)
        Me.tel_kharidar.StylePriority.UseBackColor = False
        Me.tel_kharidar.StylePriority.UseBorderColor = False
        Me.tel_kharidar.StylePriority.UseBorders = False
        Me.tel_kharidar.StylePriority.UseFont = False
        Me.tel_kharidar.StylePriority.UseForeColor = False
        Me.tel_kharidar.StylePriority.UseTextAlignment = False
        Me.tel_kharidar.Text = "tel_kharidar"
        Me.tel_kharidar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'shahr
        '
        Me.shahr.BorderColor = System.Drawing.Color.DimGray
        Me.shahr.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.shahr.Font = New System.Drawing.Font("B Nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.shahr.LocationFloat = New DevExpress.Utils.PointFloat(8.385722!, 178.2242!)
        Me.shahr.Name = "shahr"
        Me.shahr.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.shahr.SizeF = New System.Drawing.SizeF(210.2997!, 41.39944!)
        Me.shahr.StylePriority.UseBackColor = False
        Me.shahr.StylePriority.UseBorderColor = False
        Me.shahr.StylePriority.UseBorders = False
        Me.shahr.StylePriority.UseFont = False
        Me.shahr.StylePriority.UseForeColor = False
        Me.shahr.StylePriority.UseTextAlignment = False
        Me.shahr.Text = "shahr"
        Me.shahr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel57
        '
        Me.XrLabel57.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel57.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel57.Font = New System.Drawing.Font("B Titr", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel57.LocationFloat = New DevExpress.Utils.PointFloat(230.1854!, 186.2242!)
        Me.XrLabel57.Name = "XrLabel57"
        Me.XrLabel57.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel57.SizeF = New System.Drawing.SizeF(65.4113!, 28.54166!)
        Me.XrLabel57.StylePriority.UseBackColor = False
        Me.XrLabel57.StylePriority.UseBorderColor = False
        Me.XrLabel57.StylePriority.UseBorders = False
        Me.XrLabel57.StylePriority.UseFont = False
        Me.XrLabel57.StylePriority.UseForeColor = False
        Me.XrLabel57.StylePriority.UseTextAlignment = False
        Me.XrLabel57.Text = ": شهر"
        Me.XrLabel57.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'address
        '
        Me.address.BorderColor = System.Drawing.Color.DimGray
        Me.address.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.address.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.address")})
        Me.address.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.address.LocationFloat = New DevExpress.Utils.PointFloat(295.5968!, 212.6311!)
        Me.address.Multiline = True
        Me.address.Name = "address"
        Me.address.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.address.SizeF = New System.Drawing.SizeF(750.0099!, 36.04175!)
        Me.address.StylePriority.UseBackColor = False
        Me.address.StylePriority.UseBorderColor = False
        Me.address.StylePriority.UseBorders = False
        Me.address.StylePriority.UseFont = False
        Me.address.StylePriority.UseForeColor = False
        Me.address.StylePriority.UseTextAlignment = False
        Me.address.Text = "address"
        Me.address.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel55
        '
        Me.XrLabel55.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel55.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel55.Font = New System.Drawing.Font("B Titr", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel55.LocationFloat = New DevExpress.Utils.PointFloat(455.43!, 178.2242!)
        Me.XrLabel55.Name = "XrLabel55"
        Me.XrLabel55.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel55.SizeF = New System.Drawing.SizeF(102.0805!, 28.54163!)
        Me.XrLabel55.StylePriority.UseBackColor = False
        Me.XrLabel55.StylePriority.UseBorderColor = False
        Me.XrLabel55.StylePriority.UseBorders = False
        Me.XrLabel55.StylePriority.UseFont = False
        Me.XrLabel55.StylePriority.UseForeColor = False
        Me.XrLabel55.StylePriority.UseTextAlignment = False
        Me.XrLabel55.Text = ": کد پستی"
        Me.XrLabel55.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'sh_eghtesadi
        '
        Me.sh_eghtesadi.BorderColor = System.Drawing.Color.DimGray
        Me.sh_eghtesadi.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.sh_eghtesadi.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.sh_eghtesadi.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.sh_eghtesadi")})
        Me.sh_eghtesadi.Font = New System.Drawing.Font("B Nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.sh_eghtesadi.LocationFloat = New DevExpress.Utils.PointFloat(317.5967!, 147.7182!)
        Me.sh_eghtesadi.Name = "sh_eghtesadi"
        Me.sh_eghtesadi.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.sh_eghtesadi.SizeF = New System.Drawing.SizeF(158.1111!, 39.41293!)
        Me.sh_eghtesadi.StylePriority.UseBackColor = False
        Me.sh_eghtesadi.StylePriority.UseBorderColor = False
        Me.sh_eghtesadi.StylePriority.UseBorderDashStyle = False
        Me.sh_eghtesadi.StylePriority.UseBorders = False
        Me.sh_eghtesadi.StylePriority.UseFont = False
        Me.sh_eghtesadi.StylePriority.UseForeColor = False
        Me.sh_eghtesadi.StylePriority.UseTextAlignment = False
        Me.sh_eghtesadi.Text = "sh_eghtesadi"
        Me.sh_eghtesadi.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel53
        '
        Me.XrLabel53.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel53.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel53.Font = New System.Drawing.Font("B Titr", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel53.LocationFloat = New DevExpress.Utils.PointFloat(442.4301!, 148.2242!)
        Me.XrLabel53.Name = "XrLabel53"
        Me.XrLabel53.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel53.SizeF = New System.Drawing.SizeF(157.1046!, 28.54166!)
        Me.XrLabel53.StylePriority.UseBackColor = False
        Me.XrLabel53.StylePriority.UseBorderColor = False
        Me.XrLabel53.StylePriority.UseBorders = False
        Me.XrLabel53.StylePriority.UseFont = False
        Me.XrLabel53.StylePriority.UseForeColor = False
        Me.XrLabel53.StylePriority.UseTextAlignment = False
        Me.XrLabel53.Text = ": شماره اقتصادی"
        Me.XrLabel53.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel50
        '
        Me.XrLabel50.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel50.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel50.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel50.LocationFloat = New DevExpress.Utils.PointFloat(1045.607!, 213.0462!)
        Me.XrLabel50.Name = "XrLabel50"
        Me.XrLabel50.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel50.SizeF = New System.Drawing.SizeF(82.30151!, 28.54163!)
        Me.XrLabel50.StylePriority.UseBackColor = False
        Me.XrLabel50.StylePriority.UseBorderColor = False
        Me.XrLabel50.StylePriority.UseBorders = False
        Me.XrLabel50.StylePriority.UseFont = False
        Me.XrLabel50.StylePriority.UseForeColor = False
        Me.XrLabel50.StylePriority.UseTextAlignment = False
        Me.XrLabel50.Text = ": نشانی"
        Me.XrLabel50.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel48
        '
        Me.XrLabel48.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel48.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel48.Font = New System.Drawing.Font("B Titr", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel48.LocationFloat = New DevExpress.Utils.PointFloat(162.6416!, 148.9987!)
        Me.XrLabel48.Name = "XrLabel48"
        Me.XrLabel48.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel48.SizeF = New System.Drawing.SizeF(132.9551!, 36.58922!)
        Me.XrLabel48.StylePriority.UseBackColor = False
        Me.XrLabel48.StylePriority.UseBorderColor = False
        Me.XrLabel48.StylePriority.UseBorders = False
        Me.XrLabel48.StylePriority.UseFont = False
        Me.XrLabel48.StylePriority.UseForeColor = False
        Me.XrLabel48.StylePriority.UseTextAlignment = False
        Me.XrLabel48.Text = ": شماره ثبت / ملی"
        Me.XrLabel48.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'sh_sabt_meli
        '
        Me.sh_sabt_meli.BorderColor = System.Drawing.Color.DimGray
        Me.sh_sabt_meli.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.sh_sabt_meli.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.sh_sabt_meli.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.sh_sabt_meli")})
        Me.sh_sabt_meli.Font = New System.Drawing.Font("B Nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.sh_sabt_meli.LocationFloat = New DevExpress.Utils.PointFloat(6.885751!, 148.5403!)
        Me.sh_sabt_meli.Name = "sh_sabt_meli"
        Me.sh_sabt_meli.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.sh_sabt_meli.SizeF = New System.Drawing.SizeF(158.9138!, 36.17796!)
        Me.sh_sabt_meli.StylePriority.UseBackColor = False
        Me.sh_sabt_meli.StylePriority.UseBorderColor = False
        Me.sh_sabt_meli.StylePriority.UseBorderDashStyle = False
        Me.sh_sabt_meli.StylePriority.UseBorders = False
        Me.sh_sabt_meli.StylePriority.UseFont = False
        Me.sh_sabt_meli.StylePriority.UseForeColor = False
        Me.sh_sabt_meli.StylePriority.UseTextAlignment = False
        Me.sh_sabt_meli.Text = "sh_sabt_meli"
        Me.sh_sabt_meli.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel43
        '
        Me.XrLabel43.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel43.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel43.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel43.LocationFloat = New DevExpress.Utils.PointFloat(1011.934!, 181.0462!)
        Me.XrLabel43.Name = "XrLabel43"
        Me.XrLabel43.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel43.SizeF = New System.Drawing.SizeF(116.4966!, 28.54164!)
        Me.XrLabel43.StylePriority.UseBackColor = False
        Me.XrLabel43.StylePriority.UseBorderColor = False
        Me.XrLabel43.StylePriority.UseBorders = False
        Me.XrLabel43.StylePriority.UseFont = False
        Me.XrLabel43.StylePriority.UseForeColor = False
        Me.XrLabel43.StylePriority.UseTextAlignment = False
        Me.XrLabel43.Text = ": نشانی کامل"
        Me.XrLabel43.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'ostan
        '
        Me.ostan.BorderColor = System.Drawing.Color.DimGray
        Me.ostan.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.ostan.Font = New System.Drawing.Font("B Nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.ostan.LocationFloat = New DevExpress.Utils.PointFloat(573.5106!, 177.5404!)
        Me.ostan.Name = "ostan"
        Me.ostan.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.ostan.SizeF = New System.Drawing.SizeF(438.4235!, 42.08337!)
        Me.ostan.StylePriority.UseBackColor = False
        Me.ostan.StylePriority.UseBorderColor = False
        Me.ostan.StylePriority.UseBorders = False
        Me.ostan.StylePriority.UseFont = False
        Me.ostan.StylePriority.UseForeColor = False
        Me.ostan.StylePriority.UseTextAlignment = False
        Me.ostan.Text = "ostan"
        Me.ostan.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'nam_kharidar
        '
        Me.nam_kharidar.BorderColor = System.Drawing.Color.DimGray
        Me.nam_kharidar.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.nam_kharidar.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.name_kharidar")})
        Me.nam_kharidar.Font = New System.Drawing.Font("B Nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.nam_kharidar.LocationFloat = New DevExpress.Utils.PointFloat(603.5346!, 149.1312!)
        Me.nam_kharidar.Multiline = True
        Me.nam_kharidar.Name = "nam_kharidar"
        Me.nam_kharidar.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.nam_kharidar.SizeF = New System.Drawing.SizeF(320.6495!, 40.00003!)
        Me.nam_kharidar.StylePriority.UseBackColor = False
        Me.nam_kharidar.StylePriority.UseBorderColor = False
        Me.nam_kharidar.StylePriority.UseBorders = False
        Me.nam_kharidar.StylePriority.UseFont = False
        Me.nam_kharidar.StylePriority.UseForeColor = False
        Me.nam_kharidar.StylePriority.UseTextAlignment = False
        Me.nam_kharidar.Text = "nam_kharidar"
        Me.nam_kharidar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel47
        '
        Me.XrLabel47.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel47.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel47.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel47.LocationFloat = New DevExpress.Utils.PointFloat(924.1841!, 148.9987!)
        Me.XrLabel47.Name = "XrLabel47"
        Me.XrLabel47.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel47.SizeF = New System.Drawing.SizeF(205.2917!, 28.54169!)
        Me.XrLabel47.StylePriority.UseBackColor = False
        Me.XrLabel47.StylePriority.UseBorderColor = False
        Me.XrLabel47.StylePriority.UseBorders = False
        Me.XrLabel47.StylePriority.UseFont = False
        Me.XrLabel47.StylePriority.UseForeColor = False
        Me.XrLabel47.StylePriority.UseTextAlignment = False
        Me.XrLabel47.Text = ": نام شخص حقیقی /حقوقی"
        Me.XrLabel47.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel1
        '
        Me.XrLabel1.BackColor = System.Drawing.Color.Silver
        Me.XrLabel1.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrLabel1.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel1.BorderWidth = 2
        Me.XrLabel1.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel1.ForeColor = System.Drawing.Color.Black
        Me.XrLabel1.LocationFloat = New DevExpress.Utils.PointFloat(2.000189!, 247.6728!)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel1.SizeF = New System.Drawing.SizeF(1131.0!, 31.07867!)
        Me.XrLabel1.StyleName = "Title"
        Me.XrLabel1.StylePriority.UseBackColor = False
        Me.XrLabel1.StylePriority.UseBorderColor = False
        Me.XrLabel1.StylePriority.UseBorderDashStyle = False
        Me.XrLabel1.StylePriority.UseBorders = False
        Me.XrLabel1.StylePriority.UseBorderWidth = False
        Me.XrLabel1.StylePriority.UseFont = False
        Me.XrLabel1.StylePriority.UseForeColor = False
        Me.XrLabel1.StylePriority.UsePadding = False
        Me.XrLabel1.StylePriority.UseTextAlignment = False
        Me.XrLabel1.Text = "مشخصات کالا یا خدمات مورد معامله"
        Me.XrLabel1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomCenter
        '
        'XrPanel1
        '
        Me.XrPanel1.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Double
        Me.XrPanel1.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel1.BorderWidth = 3
        Me.XrPanel1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.arm, Me.fi_tala, Me.XrLabel8, Me.saat, Me.XrLabel3, Me.XrLabel5, Me.XrLabel4, Me.XrLabel16, Me.name_sherkat, Me.XrLabel12})
        Me.XrPanel1.LocationFloat = New DevExpress.Utils.PointFloat(0!, 7.999991!)
        Me.XrPanel1.Name = "XrPanel1"
        Me.XrPanel1.SizeF = New System.Drawing.SizeF(1135.0!, 62.28815!)
        Me.XrPanel1.StylePriority.UseBorderDashStyle = False
        Me.XrPanel1.StylePriority.UseBorders = False
        Me.XrPanel1.StylePriority.UseBorderWidth = False
        '
        'arm
        '
        Me.arm.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.arm.LocationFloat = New DevExpress.Utils.PointFloat(1053.105!, 1.204828!)
        Me.arm.Name = "arm"
        Me.arm.SizeF = New System.Drawing.SizeF(76.66663!, 60.08332!)
        Me.arm.Sizing = DevExpress.XtraPrinting.ImageSizeMode.StretchImage
        Me.arm.StylePriority.UseBorders = False
        '
        'fi_tala
        '
        Me.fi_tala.BorderColor = System.Drawing.Color.Black
        Me.fi_tala.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.fi_tala.BorderWidth = 2
        Me.fi_tala.CanGrow = False
        Me.fi_tala.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.fi_tala.ForeColor = System.Drawing.Color.Black
        Me.fi_tala.LocationFloat = New DevExpress.Utils.PointFloat(841.6971!, 31.74652!)
        Me.fi_tala.Name = "fi_tala"
        Me.fi_tala.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.fi_tala.SizeF = New System.Drawing.SizeF(146.6363!, 30.54166!)
        Me.fi_tala.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.fi_tala.StylePriority.UseBackColor = False
        Me.fi_tala.StylePriority.UseBorderColor = False
        Me.fi_tala.StylePriority.UseBorders = False
        Me.fi_tala.StylePriority.UseBorderWidth = False
        Me.fi_tala.StylePriority.UseFont = False
        Me.fi_tala.StylePriority.UseForeColor = False
        Me.fi_tala.StylePriority.UsePadding = False
        Me.fi_tala.StylePriority.UseTextAlignment = False
        Me.fi_tala.Text = "1/000/000"
        Me.fi_tala.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'XrLabel8
        '
        Me.XrLabel8.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel8.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel8.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel8.LocationFloat = New DevExpress.Utils.PointFloat(759.4601!, 4.541666!)
        Me.XrLabel8.Name = "XrLabel8"
        Me.XrLabel8.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel8.SizeF = New System.Drawing.SizeF(277.3112!, 28.54167!)
        Me.XrLabel8.StylePriority.UseBackColor = False
        Me.XrLabel8.StylePriority.UseBorderColor = False
        Me.XrLabel8.StylePriority.UseBorders = False
        Me.XrLabel8.StylePriority.UseFont = False
        Me.XrLabel8.StylePriority.UseForeColor = False
        Me.XrLabel8.StylePriority.UseTextAlignment = False
        Me.XrLabel8.Text = "  قیمت هر گرم طلای خام با عیار 18"
        Me.XrLabel8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'saat
        '
        Me.saat.BorderColor = System.Drawing.Color.Black
        Me.saat.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.saat.BorderWidth = 2
        Me.saat.CanGrow = False
        Me.saat.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.saat")})
        Me.saat.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.saat.ForeColor = System.Drawing.Color.Black
        Me.saat.LocationFloat = New DevExpress.Utils.PointFloat(205.2915!, 31.74652!)
        Me.saat.Name = "saat"
        Me.saat.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.saat.SizeF = New System.Drawing.SizeF(114.9525!, 37.29164!)
        Me.saat.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.saat.StylePriority.UseBackColor = False
        Me.saat.StylePriority.UseBorderColor = False
        Me.saat.StylePriority.UseBorders = False
        Me.saat.StylePriority.UseBorderWidth = False
        Me.saat.StylePriority.UseFont = False
        Me.saat.StylePriority.UseForeColor = False
        Me.saat.StylePriority.UsePadding = False
        Me.saat.StylePriority.UseTextAlignment = False
        Me.saat.Text = "saat"
        Me.saat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'XrLabel3
        '
        Me.XrLabel3.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel3.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel3.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel3.LocationFloat = New DevExpress.Utils.PointFloat(322.244!, 31.54167!)
        Me.XrLabel3.Name = "XrLabel3"
        Me.XrLabel3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel3.SizeF = New System.Drawing.SizeF(70.96967!, 28.54167!)
        Me.XrLabel3.StylePriority.UseBackColor = False
        Me.XrLabel3.StylePriority.UseBorderColor = False
        Me.XrLabel3.StylePriority.UseBorders = False
        Me.XrLabel3.StylePriority.UseFont = False
        Me.XrLabel3.StylePriority.UseForeColor = False
        Me.XrLabel3.StylePriority.UseTextAlignment = False
        Me.XrLabel3.Text = " : ساعت"
        Me.XrLabel3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel5
        '
        Me.XrLabel5.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel5.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel5.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel5.LocationFloat = New DevExpress.Utils.PointFloat(142.5805!, 30.54167!)
        Me.XrLabel5.Name = "XrLabel5"
        Me.XrLabel5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel5.SizeF = New System.Drawing.SizeF(61.71922!, 28.54167!)
        Me.XrLabel5.StylePriority.UseBackColor = False
        Me.XrLabel5.StylePriority.UseBorderColor = False
        Me.XrLabel5.StylePriority.UseBorders = False
        Me.XrLabel5.StylePriority.UseFont = False
        Me.XrLabel5.StylePriority.UseForeColor = False
        Me.XrLabel5.StylePriority.UseTextAlignment = False
        Me.XrLabel5.Text = " : تاریخ "
        Me.XrLabel5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel4
        '
        Me.XrLabel4.BorderColor = System.Drawing.Color.Black
        Me.XrLabel4.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel4.BorderWidth = 2
        Me.XrLabel4.CanGrow = False
        Me.XrLabel4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.tarikh_frosh")})
        Me.XrLabel4.Font = New System.Drawing.Font("B Compset", 15.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel4.ForeColor = System.Drawing.Color.Black
        Me.XrLabel4.LocationFloat = New DevExpress.Utils.PointFloat(11.99987!, 31.54166!)
        Me.XrLabel4.Name = "XrLabel4"
        Me.XrLabel4.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel4.SizeF = New System.Drawing.SizeF(135.4557!, 37.4965!)
        Me.XrLabel4.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.XrLabel4.StylePriority.UseBackColor = False
        Me.XrLabel4.StylePriority.UseBorderColor = False
        Me.XrLabel4.StylePriority.UseBorders = False
        Me.XrLabel4.StylePriority.UseBorderWidth = False
        Me.XrLabel4.StylePriority.UseFont = False
        Me.XrLabel4.StylePriority.UseForeColor = False
        Me.XrLabel4.StylePriority.UsePadding = False
        Me.XrLabel4.StylePriority.UseTextAlignment = False
        Me.XrLabel4.Text = "XrLabel4"
        Me.XrLabel4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'XrLabel16
        '
        Me.XrLabel16.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel16.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel16.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel16.LocationFloat = New DevExpress.Utils.PointFloat(149.4556!, 3.999996!)
        Me.XrLabel16.Name = "XrLabel16"
        Me.XrLabel16.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel16.SizeF = New System.Drawing.SizeF(111.0965!, 28.54166!)
        Me.XrLabel16.StylePriority.UseBackColor = False
        Me.XrLabel16.StylePriority.UseBorderColor = False
        Me.XrLabel16.StylePriority.UseBorders = False
        Me.XrLabel16.StylePriority.UseFont = False
        Me.XrLabel16.StylePriority.UseForeColor = False
        Me.XrLabel16.StylePriority.UseTextAlignment = False
        Me.XrLabel16.Text = ": شماره سریال"
        Me.XrLabel16.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'name_sherkat
        '
        Me.name_sherkat.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.name_sherkat.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.name_sherkat.BorderWidth = 2
        Me.name_sherkat.Font = New System.Drawing.Font("B Titr", 20.0!, System.Drawing.FontStyle.Bold)
        Me.name_sherkat.ForeColor = System.Drawing.Color.Black
        Me.name_sherkat.LocationFloat = New DevExpress.Utils.PointFloat(393.0443!, 6.999996!)
        Me.name_sherkat.Name = "name_sherkat"
        Me.name_sherkat.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.name_sherkat.SizeF = New System.Drawing.SizeF(345.839!, 37.0!)
        Me.name_sherkat.StyleName = "Title"
        Me.name_sherkat.StylePriority.UseBackColor = False
        Me.name_sherkat.StylePriority.UseBorderColor = False
        Me.name_sherkat.StylePriority.UseBorderDashStyle = False
        Me.name_sherkat.StylePriority.UseBorders = False
        Me.name_sherkat.StylePriority.UseBorderWidth = False
        Me.name_sherkat.StylePriority.UseFont = False
        Me.name_sherkat.StylePriority.UseForeColor = False
        Me.name_sherkat.StylePriority.UsePadding = False
        Me.name_sherkat.StylePriority.UseTextAlignment = False
        Me.name_sherkat.Text = "فاکتور فروش"
        Me.name_sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomCenter
        '
        'XrLabel12
        '
        Me.XrLabel12.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel12.BorderWidth = 2
        Me.XrLabel12.CanGrow = False
        Me.XrLabel12.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.frosh_shomareh_factor")})
        Me.XrLabel12.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel12.ForeColor = System.Drawing.Color.Black
        Me.XrLabel12.LocationFloat = New DevExpress.Utils.PointFloat(12.0!, 2.000014!)
        Me.XrLabel12.Name = "XrLabel12"
        Me.XrLabel12.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel12.SizeF = New System.Drawing.SizeF(135.4556!, 41.99999!)
        Me.XrLabel12.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.XrLabel12.StylePriority.UseBackColor = False
        Me.XrLabel12.StylePriority.UseBorderColor = False
        Me.XrLabel12.StylePriority.UseBorders = False
        Me.XrLabel12.StylePriority.UseBorderWidth = False
        Me.XrLabel12.StylePriority.UseFont = False
        Me.XrLabel12.StylePriority.UseForeColor = False
        Me.XrLabel12.StylePriority.UsePadding = False
        Me.XrLabel12.StylePriority.UseTextAlignment = False
        Me.XrLabel12.Text = "XrLabel12"
        Me.XrLabel12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'XrTableRow1
        '
        Me.XrTableRow1.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell1, Me.XrTableCell2, Me.XrTableCell3})
        Me.XrTableRow1.Name = "XrTableRow1"
        Me.XrTableRow1.Weight = 1.0R
        '
        'XrTableCell1
        '
        Me.XrTableCell1.Name = "XrTableCell1"
        Me.XrTableCell1.Text = "XrTableCell1"
        Me.XrTableCell1.Weight = 1.0R
        '
        'XrTableCell2
        '
        Me.XrTableCell2.Name = "XrTableCell2"
        Me.XrTableCell2.Text = "XrTableCell2"
        Me.XrTableCell2.Weight = 1.0R
        '
        'XrTableCell3
        '
        Me.XrTableCell3.Name = "XrTableCell3"
        Me.XrTableCell3.Text = "XrTableCell3"
        Me.XrTableCell3.Weight = 1.0R
        '
        'XrTableRow2
        '
        Me.XrTableRow2.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell4, Me.XrTableCell5, Me.XrTableCell6})
        Me.XrTableRow2.Name = "XrTableRow2"
        Me.XrTableRow2.Weight = 1.0R
        '
        'XrTableCell4
        '
        Me.XrTableCell4.Name = "XrTableCell4"
        Me.XrTableCell4.Text = "XrTableCell4"
        Me.XrTableCell4.Weight = 1.0R
        '
        'XrTableCell5
        '
        Me.XrTableCell5.Name = "XrTableCell5"
        Me.XrTableCell5.Text = "XrTableCell5"
        Me.XrTableCell5.Weight = 1.0R
        '
        'XrTableCell6
        '
        Me.XrTableCell6.Name = "XrTableCell6"
        Me.XrTableCell6.Text = "XrTableCell6"
        Me.XrTableCell6.Weight = 1.0R
        '
        'Title
        '
        Me.Title.BackColor = System.Drawing.Color.Transparent
        Me.Title.BorderColor = System.Drawing.Color.Black
        Me.Title.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.Title.BorderWidth = 1
        Me.Title.Font = New System.Drawing.Font("Times New Roman", 20.0!, System.Drawing.FontStyle.Bold)
        Me.Title.ForeColor = System.Drawing.Color.Maroon
        Me.Title.Name = "Title"
        '
        'FieldCaption
        '
        Me.FieldCaption.BackColor = System.Drawing.Color.Transparent
        Me.FieldCaption.BorderColor = System.Drawing.Color.Black
        Me.FieldCaption.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.FieldCaption.BorderWidth = 1
        Me.FieldCaption.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.FieldCaption.ForeColor = System.Drawing.Color.Maroon
        Me.FieldCaption.Name = "FieldCaption"
        '
        'PageInfo
        '
        Me.PageInfo.BackColor = System.Drawing.Color.Transparent
        Me.PageInfo.BorderColor = System.Drawing.Color.Black
        Me.PageInfo.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.PageInfo.BorderWidth = 1
        Me.PageInfo.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Bold)
        Me.PageInfo.ForeColor = System.Drawing.Color.Black
        Me.PageInfo.Name = "PageInfo"
        '
        'DataField
        '
        Me.DataField.BackColor = System.Drawing.Color.Transparent
        Me.DataField.BorderColor = System.Drawing.Color.Black
        Me.DataField.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.DataField.BorderWidth = 1
        Me.DataField.Font = New System.Drawing.Font("Times New Roman", 10.0!)
        Me.DataField.ForeColor = System.Drawing.Color.Black
        Me.DataField.Name = "DataField"
        Me.DataField.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        '
        'TopMarginBand1
        '
        Me.TopMarginBand1.HeightF = 15.29166!
        Me.TopMarginBand1.Name = "TopMarginBand1"
        '
        'BottomMarginBand1
        '
        Me.BottomMarginBand1.HeightF = 0.0!
        Me.BottomMarginBand1.Name = "BottomMarginBand1"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPanel2, Me.XrPanel4})
        Me.ReportFooter.HeightF = 185.0085!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'XrPanel2
        '
        Me.XrPanel2.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel2.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel6, Me.tozihat, Me.jam_horof, Me.XrLabel18, Me.jam_khales, Me.XrLabel15, Me.XrLabel13, Me.XrLabel7, Me.XrLabel14, Me.jam_kol, Me.jam, Me.XrLabel20})
        Me.XrPanel2.LocationFloat = New DevExpress.Utils.PointFloat(0!, 0!)
        Me.XrPanel2.Name = "XrPanel2"
        Me.XrPanel2.SizeF = New System.Drawing.SizeF(1135.0!, 184.9363!)
        Me.XrPanel2.StylePriority.UseBorders = False
        '
        'XrLabel6
        '
        Me.XrLabel6.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel6.BorderWidth = 2
        Me.XrLabel6.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.vazn_asli")})
        Me.XrLabel6.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel6.LocationFloat = New DevExpress.Utils.PointFloat(523.2865!, 0!)
        Me.XrLabel6.Name = "XrLabel6"
        Me.XrLabel6.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel6.SizeF = New System.Drawing.SizeF(121.1288!, 49.45831!)
        Me.XrLabel6.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.XrLabel6.StylePriority.UseBackColor = False
        Me.XrLabel6.StylePriority.UseBorderColor = False
        Me.XrLabel6.StylePriority.UseBorderWidth = False
        Me.XrLabel6.StylePriority.UseFont = False
        Me.XrLabel6.StylePriority.UseTextAlignment = False
        XrSummary1.FormatString = "{0:n2}"
        XrSummary1.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.XrLabel6.Summary = XrSummary1
        Me.XrLabel6.Text = "jam"
        Me.XrLabel6.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrLabel6.WordWrap = False
        Me.XrLabel6.XlsxFormatString = "#,##0.00"
        '
        'tozihat
        '
        Me.tozihat.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.tozihat.BorderWidth = 2
        Me.tozihat.CanGrow = False
        Me.tozihat.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.tozihat.ForeColor = System.Drawing.Color.Black
        Me.tozihat.LocationFloat = New DevExpress.Utils.PointFloat(0!, 83.50004!)
        Me.tozihat.Name = "tozihat"
        Me.tozihat.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.tozihat.SizeF = New System.Drawing.SizeF(1049.105!, 34.41663!)
        Me.tozihat.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.tozihat.StylePriority.UseBackColor = False
        Me.tozihat.StylePriority.UseBorderColor = False
        Me.tozihat.StylePriority.UseBorders = False
        Me.tozihat.StylePriority.UseBorderWidth = False
        Me.tozihat.StylePriority.UseFont = False
        Me.tozihat.StylePriority.UseForeColor = False
        Me.tozihat.StylePriority.UsePadding = False
        Me.tozihat.StylePriority.UseTextAlignment = False
        Me.tozihat.Text = "شماره کارت  000000000000000   شماره جاری 00000000   بانک ملی"
        Me.tozihat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'jam_horof
        '
        Me.jam_horof.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_horof.BorderWidth = 2
        Me.jam_horof.CanGrow = False
        Me.jam_horof.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.jam_horof.ForeColor = System.Drawing.Color.Black
        Me.jam_horof.LocationFloat = New DevExpress.Utils.PointFloat(0.999999!, 47.50004!)
        Me.jam_horof.Name = "jam_horof"
        Me.jam_horof.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_horof.SizeF = New System.Drawing.SizeF(644.723!, 36.95831!)
        Me.jam_horof.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.jam_horof.StylePriority.UseBackColor = False
        Me.jam_horof.StylePriority.UseBorderColor = False
        Me.jam_horof.StylePriority.UseBorders = False
        Me.jam_horof.StylePriority.UseBorderWidth = False
        Me.jam_horof.StylePriority.UseFont = False
        Me.jam_horof.StylePriority.UseForeColor = False
        Me.jam_horof.StylePriority.UsePadding = False
        Me.jam_horof.StylePriority.UseTextAlignment = False
        Me.jam_horof.Text = "یک میلیارد و پانصد میلیون و"
        Me.jam_horof.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'XrLabel18
        '
        Me.XrLabel18.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel18.BorderWidth = 2
        Me.XrLabel18.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.vazn_sang")})
        Me.XrLabel18.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel18.LocationFloat = New DevExpress.Utils.PointFloat(335.2707!, 0!)
        Me.XrLabel18.Name = "XrLabel18"
        Me.XrLabel18.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel18.SizeF = New System.Drawing.SizeF(71.76874!, 49.45825!)
        Me.XrLabel18.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.XrLabel18.StylePriority.UseBackColor = False
        Me.XrLabel18.StylePriority.UseBorderColor = False
        Me.XrLabel18.StylePriority.UseBorderWidth = False
        Me.XrLabel18.StylePriority.UseFont = False
        Me.XrLabel18.StylePriority.UseTextAlignment = False
        XrSummary2.FormatString = "{0:#,#}"
        XrSummary2.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.XrLabel18.Summary = XrSummary2
        Me.XrLabel18.Text = "XrLabel18"
        Me.XrLabel18.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.XrLabel18.WordWrap = False
        Me.XrLabel18.XlsxFormatString = "#,##0"
        '
        'jam_khales
        '
        Me.jam_khales.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_khales.BorderWidth = 2
        Me.jam_khales.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.ril_sang")})
        Me.jam_khales.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.jam_khales.LocationFloat = New DevExpress.Utils.PointFloat(236.6474!, 0!)
        Me.jam_khales.Name = "jam_khales"
        Me.jam_khales.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_khales.SizeF = New System.Drawing.SizeF(98.62334!, 49.45825!)
        Me.jam_khales.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.jam_khales.StylePriority.UseBackColor = False
        Me.jam_khales.StylePriority.UseBorderColor = False
        Me.jam_khales.StylePriority.UseBorderWidth = False
        Me.jam_khales.StylePriority.UseFont = False
        Me.jam_khales.StylePriority.UseTextAlignment = False
        XrSummary3.FormatString = "{0:#,#}"
        XrSummary3.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_khales.Summary = XrSummary3
        Me.jam_khales.Text = "jam_khales"
        Me.jam_khales.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_khales.WordWrap = False
        Me.jam_khales.XlsxFormatString = "#,##0"
        '
        'XrLabel15
        '
        Me.XrLabel15.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel15.BorderWidth = 2
        Me.XrLabel15.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.ojrat_khales")})
        Me.XrLabel15.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel15.LocationFloat = New DevExpress.Utils.PointFloat(125.5806!, 0!)
        Me.XrLabel15.Name = "XrLabel15"
        Me.XrLabel15.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel15.SizeF = New System.Drawing.SizeF(111.0668!, 49.49996!)
        Me.XrLabel15.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.XrLabel15.StylePriority.UseBackColor = False
        Me.XrLabel15.StylePriority.UseBorderColor = False
        Me.XrLabel15.StylePriority.UseBorderWidth = False
        Me.XrLabel15.StylePriority.UseFont = False
        Me.XrLabel15.StylePriority.UseTextAlignment = False
        XrSummary4.FormatString = "{0:#,#}"
        XrSummary4.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.XrLabel15.Summary = XrSummary4
        Me.XrLabel15.Text = "XrLabel15"
        Me.XrLabel15.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.XrLabel15.WordWrap = False
        Me.XrLabel15.XlsxFormatString = "#,##0"
        '
        'XrLabel13
        '
        Me.XrLabel13.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel13.BorderWidth = 2
        Me.XrLabel13.CanGrow = False
        Me.XrLabel13.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel13.ForeColor = System.Drawing.Color.Black
        Me.XrLabel13.LocationFloat = New DevExpress.Utils.PointFloat(1047.607!, 84.45835!)
        Me.XrLabel13.Name = "XrLabel13"
        Me.XrLabel13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel13.SizeF = New System.Drawing.SizeF(85.39307!, 33.45834!)
        Me.XrLabel13.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.XrLabel13.StylePriority.UseBackColor = False
        Me.XrLabel13.StylePriority.UseBorderColor = False
        Me.XrLabel13.StylePriority.UseBorders = False
        Me.XrLabel13.StylePriority.UseBorderWidth = False
        Me.XrLabel13.StylePriority.UseFont = False
        Me.XrLabel13.StylePriority.UseForeColor = False
        Me.XrLabel13.StylePriority.UsePadding = False
        Me.XrLabel13.StylePriority.UseTextAlignment = False
        Me.XrLabel13.Text = ": توضیحات"
        Me.XrLabel13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'XrLabel7
        '
        Me.XrLabel7.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel7.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel7.Font = New System.Drawing.Font("B Compset", 16.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel7.LocationFloat = New DevExpress.Utils.PointFloat(550.9679!, 117.9584!)
        Me.XrLabel7.Name = "XrLabel7"
        Me.XrLabel7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel7.SizeF = New System.Drawing.SizeF(584.0322!, 63.37486!)
        Me.XrLabel7.StylePriority.UseBackColor = False
        Me.XrLabel7.StylePriority.UseBorderColor = False
        Me.XrLabel7.StylePriority.UseBorders = False
        Me.XrLabel7.StylePriority.UseFont = False
        Me.XrLabel7.StylePriority.UseForeColor = False
        Me.XrLabel7.StylePriority.UseTextAlignment = False
        Me.XrLabel7.Text = "مهر و امضاء  فروشنده"
        Me.XrLabel7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel14
        '
        Me.XrLabel14.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel14.BorderWidth = 2
        Me.XrLabel14.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel14.LocationFloat = New DevExpress.Utils.PointFloat(643.5587!, 1.999982!)
        Me.XrLabel14.Name = "XrLabel14"
        Me.XrLabel14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel14.SizeF = New System.Drawing.SizeF(489.4417!, 48.11926!)
        Me.XrLabel14.StylePriority.UseBackColor = False
        Me.XrLabel14.StylePriority.UseBorderColor = False
        Me.XrLabel14.StylePriority.UseBorders = False
        Me.XrLabel14.StylePriority.UseBorderWidth = False
        Me.XrLabel14.StylePriority.UseFont = False
        Me.XrLabel14.StylePriority.UseForeColor = False
        Me.XrLabel14.StylePriority.UseTextAlignment = False
        Me.XrLabel14.Text = "   جمع کل"
        Me.XrLabel14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'jam_kol
        '
        Me.jam_kol.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_kol.BorderWidth = 2
        Me.jam_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.jam_kol")})
        Me.jam_kol.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.jam_kol.LocationFloat = New DevExpress.Utils.PointFloat(0.4999796!, 0!)
        Me.jam_kol.Name = "jam_kol"
        Me.jam_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_kol.SizeF = New System.Drawing.SizeF(125.0806!, 49.45825!)
        Me.jam_kol.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.jam_kol.StylePriority.UseBackColor = False
        Me.jam_kol.StylePriority.UseBorderColor = False
        Me.jam_kol.StylePriority.UseBorderWidth = False
        Me.jam_kol.StylePriority.UseFont = False
        Me.jam_kol.StylePriority.UseTextAlignment = False
        XrSummary5.FormatString = "{0:#,#}"
        XrSummary5.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_kol.Summary = XrSummary5
        Me.jam_kol.Text = "jam_kol"
        Me.jam_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_kol.WordWrap = False
        Me.jam_kol.XlsxFormatString = "#,##0"
        '
        'jam
        '
        Me.jam.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam.BorderWidth = 2
        Me.jam.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "print_factor_tala.arzesh_tala")})
        Me.jam.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.jam.LocationFloat = New DevExpress.Utils.PointFloat(407.0394!, 0!)
        Me.jam.Name = "jam"
        Me.jam.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam.Scripts.OnTextChanged = "jam_TextChanged"
        Me.jam.SizeF = New System.Drawing.SizeF(116.2471!, 49.45831!)
        Me.jam.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 0, 0, 1, 100.0!)
        Me.jam.StylePriority.UseBackColor = False
        Me.jam.StylePriority.UseBorderColor = False
        Me.jam.StylePriority.UseBorderWidth = False
        Me.jam.StylePriority.UseFont = False
        Me.jam.StylePriority.UseTextAlignment = False
        XrSummary6.FormatString = "{0:#,#}"
        XrSummary6.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam.Summary = XrSummary6
        Me.jam.Text = "jam"
        Me.jam.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.jam.WordWrap = False
        Me.jam.XlsxFormatString = "#,##0"
        '
        'XrLabel20
        '
        Me.XrLabel20.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel20.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel20.Font = New System.Drawing.Font("B Compset", 16.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel20.LocationFloat = New DevExpress.Utils.PointFloat(0!, 117.9584!)
        Me.XrLabel20.Name = "XrLabel20"
        Me.XrLabel20.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel20.SizeF = New System.Drawing.SizeF(550.968!, 63.37486!)
        Me.XrLabel20.StylePriority.UseBackColor = False
        Me.XrLabel20.StylePriority.UseBorderColor = False
        Me.XrLabel20.StylePriority.UseBorders = False
        Me.XrLabel20.StylePriority.UseFont = False
        Me.XrLabel20.StylePriority.UseForeColor = False
        Me.XrLabel20.StylePriority.UseTextAlignment = False
        Me.XrLabel20.Text = "مهر و امضاء خریدار"
        Me.XrLabel20.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrPanel4
        '
        Me.XrPanel4.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.sharayet, Me.XrLabel23, Me.naghdi, Me.XrLabel22, Me.naghdi_not})
        Me.XrPanel4.LocationFloat = New DevExpress.Utils.PointFloat(645.723!, 51.00001!)
        Me.XrPanel4.Name = "XrPanel4"
        Me.XrPanel4.SizeF = New System.Drawing.SizeF(487.2774!, 37.04369!)
        '
        'sharayet
        '
        Me.sharayet.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.sharayet.BorderWidth = 2
        Me.sharayet.CanGrow = False
        Me.sharayet.Font = New System.Drawing.Font("B Titr", 14.0!, System.Drawing.FontStyle.Bold)
        Me.sharayet.ForeColor = System.Drawing.Color.Black
        Me.sharayet.LocationFloat = New DevExpress.Utils.PointFloat(226.1824!, 0!)
        Me.sharayet.Name = "sharayet"
        Me.sharayet.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.sharayet.SizeF = New System.Drawing.SizeF(220.4137!, 36.95837!)
        Me.sharayet.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.sharayet.StylePriority.UseBackColor = False
        Me.sharayet.StylePriority.UseBorderColor = False
        Me.sharayet.StylePriority.UseBorders = False
        Me.sharayet.StylePriority.UseBorderWidth = False
        Me.sharayet.StylePriority.UseFont = False
        Me.sharayet.StylePriority.UseForeColor = False
        Me.sharayet.StylePriority.UsePadding = False
        Me.sharayet.StylePriority.UseTextAlignment = False
        Me.sharayet.Text = "شرایط و نحوه فروش "
        Me.sharayet.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel23
        '
        Me.XrLabel23.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel23.BorderWidth = 2
        Me.XrLabel23.CanGrow = False
        Me.XrLabel23.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel23.ForeColor = System.Drawing.Color.Black
        Me.XrLabel23.LocationFloat = New DevExpress.Utils.PointFloat(56.08215!, 1.119232!)
        Me.XrLabel23.Name = "XrLabel23"
        Me.XrLabel23.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel23.SizeF = New System.Drawing.SizeF(82.20209!, 33.45836!)
        Me.XrLabel23.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.XrLabel23.StylePriority.UseBackColor = False
        Me.XrLabel23.StylePriority.UseBorderColor = False
        Me.XrLabel23.StylePriority.UseBorders = False
        Me.XrLabel23.StylePriority.UseBorderWidth = False
        Me.XrLabel23.StylePriority.UseFont = False
        Me.XrLabel23.StylePriority.UseForeColor = False
        Me.XrLabel23.StylePriority.UsePadding = False
        Me.XrLabel23.StylePriority.UseTextAlignment = False
        Me.XrLabel23.Text = "غیر نقدی"
        Me.XrLabel23.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'naghdi
        '
        Me.naghdi.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.naghdi.BorderWidth = 2
        Me.naghdi.CanGrow = False
        Me.naghdi.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.naghdi.ForeColor = System.Drawing.Color.Black
        Me.naghdi.LocationFloat = New DevExpress.Utils.PointFloat(142.2842!, 3.119278!)
        Me.naghdi.Name = "naghdi"
        Me.naghdi.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.naghdi.SizeF = New System.Drawing.SizeF(23.03613!, 29.38072!)
        Me.naghdi.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.naghdi.StylePriority.UseBackColor = False
        Me.naghdi.StylePriority.UseBorderColor = False
        Me.naghdi.StylePriority.UseBorders = False
        Me.naghdi.StylePriority.UseBorderWidth = False
        Me.naghdi.StylePriority.UseFont = False
        Me.naghdi.StylePriority.UseForeColor = False
        Me.naghdi.StylePriority.UsePadding = False
        Me.naghdi.StylePriority.UseTextAlignment = False
        Me.naghdi.Text = "X"
        Me.naghdi.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'XrLabel22
        '
        Me.XrLabel22.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel22.BorderWidth = 2
        Me.XrLabel22.CanGrow = False
        Me.XrLabel22.Font = New System.Drawing.Font("B Compset", 16.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel22.ForeColor = System.Drawing.Color.Black
        Me.XrLabel22.LocationFloat = New DevExpress.Utils.PointFloat(169.3204!, 0!)
        Me.XrLabel22.Name = "XrLabel22"
        Me.XrLabel22.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel22.SizeF = New System.Drawing.SizeF(52.86212!, 33.45835!)
        Me.XrLabel22.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.XrLabel22.StylePriority.UseBackColor = False
        Me.XrLabel22.StylePriority.UseBorderColor = False
        Me.XrLabel22.StylePriority.UseBorders = False
        Me.XrLabel22.StylePriority.UseBorderWidth = False
        Me.XrLabel22.StylePriority.UseFont = False
        Me.XrLabel22.StylePriority.UseForeColor = False
        Me.XrLabel22.StylePriority.UsePadding = False
        Me.XrLabel22.StylePriority.UseTextAlignment = False
        Me.XrLabel22.Text = "نقدی"
        Me.XrLabel22.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'naghdi_not
        '
        Me.naghdi_not.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.naghdi_not.BorderWidth = 2
        Me.naghdi_not.CanGrow = False
        Me.naghdi_not.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.naghdi_not.ForeColor = System.Drawing.Color.Black
        Me.naghdi_not.LocationFloat = New DevExpress.Utils.PointFloat(27.34259!, 4.119236!)
        Me.naghdi_not.Name = "naghdi_not"
        Me.naghdi_not.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.naghdi_not.SizeF = New System.Drawing.SizeF(24.73956!, 28.38073!)
        Me.naghdi_not.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.naghdi_not.StylePriority.UseBackColor = False
        Me.naghdi_not.StylePriority.UseBorderColor = False
        Me.naghdi_not.StylePriority.UseBorders = False
        Me.naghdi_not.StylePriority.UseBorderWidth = False
        Me.naghdi_not.StylePriority.UseFont = False
        Me.naghdi_not.StylePriority.UseForeColor = False
        Me.naghdi_not.StylePriority.UsePadding = False
        Me.naghdi_not.StylePriority.UseTextAlignment = False
        Me.naghdi_not.Text = "X"
        Me.naghdi_not.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'FormattingRule1
        '
        Me.FormattingRule1.Name = "FormattingRule1"
        '
        'PageFooter
        '
        Me.PageFooter.HeightF = 0.0!
        Me.PageFooter.Name = "PageFooter"
        '
        'CalculatedField1
        '
        Me.CalculatedField1.Expression = "sum([debit])-sum([credit])"
        Me.CalculatedField1.Name = "CalculatedField1"
        '
        'CalculatedField2
        '
        Me.CalculatedField2.Expression = "[XrLabel8]-[XrLabel11]"
        Me.CalculatedField2.Name = "CalculatedField2"
        '
        'print_faktor_tala
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.PageHeaderBand1, Me.TopMarginBand1, Me.BottomMarginBand1, Me.ReportFooter, Me.PageFooter})
        Me.CalculatedFields.AddRange(New DevExpress.XtraReports.UI.CalculatedField() {Me.CalculatedField1, Me.CalculatedField2})
        Me.FormattingRuleSheet.AddRange(New DevExpress.XtraReports.UI.FormattingRule() {Me.FormattingRule1})
        Me.Landscape = True
        Me.Margins = New System.Drawing.Printing.Margins(14, 19, 15, 0)
        Me.PageHeight = 827
        Me.PageWidth = 1169
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.ReportPrintOptions.DetailCountAtDesignTime = 1
        Me.StyleSheet.AddRange(New DevExpress.XtraReports.UI.XRControlStyle() {Me.Header, Me.TableHeader, Me.OddStyle, Me.EvenStyle, Me.Lines, Me.FooterLine, Me.Title, Me.FieldCaption, Me.PageInfo, Me.DataField})
        Me.Version = "13.1"
        CType(Me.XrTable2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
