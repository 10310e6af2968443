Partial Class print_faktor_a5_ofoghi_daraei
    Inherits DevExpress.XtraReports.UI.XtraReport

    'NOTE: The following procedure is required by the report designer
    'It can be modified using the report designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim XrSummary1 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary2 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary3 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary4 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary5 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Me.OddStyle = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.EvenStyle = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.TableHeader = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.FooterLine = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.Lines = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.row_text = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel27 = New DevExpress.XtraReports.UI.XRLabel()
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
        Me.XrPanel5 = New DevExpress.XtraReports.UI.XRPanel()
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrTable1 = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow3 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell15 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell12 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell14 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell19 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell9 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.واحد = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell10 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell11 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell7 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell8 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell13 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrPanel7 = New DevExpress.XtraReports.UI.XRPanel()
        Me.address = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel58 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel59 = New DevExpress.XtraReports.UI.XRLabel()
        Me.shahr = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel57 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel54 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel55 = New DevExpress.XtraReports.UI.XRLabel()
        Me.sh_eghtesadi = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel53 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel50 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel48 = New DevExpress.XtraReports.UI.XRLabel()
        Me.sh_sabt_meli = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel43 = New DevExpress.XtraReports.UI.XRLabel()
        Me.ostan = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel42 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel41 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel47 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPanel6 = New DevExpress.XtraReports.UI.XRPanel()
        Me.XrLabel29 = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_tel = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_shahr = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel32 = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_kod_posti = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel34 = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_eghtesadi = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel36 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel37 = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_adres = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel39 = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_meli = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel62 = New DevExpress.XtraReports.UI.XRLabel()
        Me.froshandeh_ostan = New DevExpress.XtraReports.UI.XRLabel()
        Me.nam_froshandeh = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel65 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel66 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPanel1 = New DevExpress.XtraReports.UI.XRPanel()
        Me.saat = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel3 = New DevExpress.XtraReports.UI.XRLabel()
        Me.arm = New DevExpress.XtraReports.UI.XRPictureBox()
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
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Detail.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.row_text, Me.XrLabel27, Me.XrLabel26, Me.XrLabel25, Me.XrLabel24, Me.fi, Me.x_khales, Me.XrLabel10, Me.x_kol, Me.x_jam_nahaei, Me.XrLabel2})
        Me.Detail.Font = New System.Drawing.Font("Times New Roman", 11.0!)
        Me.Detail.HeightF = 34.0!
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
        Me.row_text.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.row_text.BorderWidth = 1
        Me.row_text.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.row_text.KeepTogether = True
        Me.row_text.LocationFloat = New DevExpress.Utils.PointFloat(780.7771!, 0.0!)
        Me.row_text.Name = "row_text"
        Me.row_text.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.row_text.SizeF = New System.Drawing.SizeF(27.22284!, 33.87502!)
        Me.row_text.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.row_text.StylePriority.UseBackColor = False
        Me.row_text.StylePriority.UseBorderColor = False
        Me.row_text.StylePriority.UseBorders = False
        Me.row_text.StylePriority.UseBorderWidth = False
        Me.row_text.StylePriority.UseFont = False
        Me.row_text.StylePriority.UseForeColor = False
        Me.row_text.StylePriority.UsePadding = False
        Me.row_text.StylePriority.UseTextAlignment = False
        Me.row_text.Text = "radif"
        Me.row_text.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel27
        '
        Me.XrLabel27.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel27.BorderWidth = 1
        Me.XrLabel27.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.kod_kala")})
        Me.XrLabel27.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel27.KeepTogether = True
        Me.XrLabel27.LocationFloat = New DevExpress.Utils.PointFloat(738.8005!, 0.0!)
        Me.XrLabel27.Name = "XrLabel27"
        Me.XrLabel27.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel27.SizeF = New System.Drawing.SizeF(41.97662!, 33.87502!)
        Me.XrLabel27.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel27.StylePriority.UseBackColor = False
        Me.XrLabel27.StylePriority.UseBorderColor = False
        Me.XrLabel27.StylePriority.UseBorders = False
        Me.XrLabel27.StylePriority.UseBorderWidth = False
        Me.XrLabel27.StylePriority.UseFont = False
        Me.XrLabel27.StylePriority.UseForeColor = False
        Me.XrLabel27.StylePriority.UsePadding = False
        Me.XrLabel27.StylePriority.UseTextAlignment = False
        Me.XrLabel27.Text = "XrLabel27"
        Me.XrLabel27.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel26
        '
        Me.XrLabel26.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel26.BorderWidth = 1
        Me.XrLabel26.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.nam_kala")})
        Me.XrLabel26.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel26.KeepTogether = True
        Me.XrLabel26.LocationFloat = New DevExpress.Utils.PointFloat(560.0433!, 0.0!)
        Me.XrLabel26.Name = "XrLabel26"
        Me.XrLabel26.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel26.SizeF = New System.Drawing.SizeF(178.7571!, 33.87502!)
        Me.XrLabel26.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.XrLabel25.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel25.BorderWidth = 1
        Me.XrLabel25.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.tedad", "{0:#,#}")})
        Me.XrLabel25.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel25.KeepTogether = True
        Me.XrLabel25.LocationFloat = New DevExpress.Utils.PointFloat(510.9994!, 0.0!)
        Me.XrLabel25.Name = "XrLabel25"
        Me.XrLabel25.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel25.SizeF = New System.Drawing.SizeF(49.04388!, 33.87502!)
        Me.XrLabel25.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel25.StylePriority.UseBackColor = False
        Me.XrLabel25.StylePriority.UseBorderColor = False
        Me.XrLabel25.StylePriority.UseBorders = False
        Me.XrLabel25.StylePriority.UseBorderWidth = False
        Me.XrLabel25.StylePriority.UseFont = False
        Me.XrLabel25.StylePriority.UseForeColor = False
        Me.XrLabel25.StylePriority.UsePadding = False
        Me.XrLabel25.StylePriority.UseTextAlignment = False
        Me.XrLabel25.Text = "XrLabel25"
        Me.XrLabel25.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel24
        '
        Me.XrLabel24.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel24.BorderWidth = 1
        Me.XrLabel24.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.vahed")})
        Me.XrLabel24.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel24.KeepTogether = True
        Me.XrLabel24.LocationFloat = New DevExpress.Utils.PointFloat(466.5746!, 0.0!)
        Me.XrLabel24.Name = "XrLabel24"
        Me.XrLabel24.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel24.SizeF = New System.Drawing.SizeF(44.42474!, 33.87502!)
        Me.XrLabel24.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel24.StylePriority.UseBackColor = False
        Me.XrLabel24.StylePriority.UseBorderColor = False
        Me.XrLabel24.StylePriority.UseBorders = False
        Me.XrLabel24.StylePriority.UseBorderWidth = False
        Me.XrLabel24.StylePriority.UseFont = False
        Me.XrLabel24.StylePriority.UseForeColor = False
        Me.XrLabel24.StylePriority.UsePadding = False
        Me.XrLabel24.StylePriority.UseTextAlignment = False
        Me.XrLabel24.Text = "XrLabel24"
        Me.XrLabel24.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'fi
        '
        Me.fi.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.fi.BorderWidth = 1
        Me.fi.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.fi", "{0:#,#}")})
        Me.fi.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.fi.KeepTogether = True
        Me.fi.LocationFloat = New DevExpress.Utils.PointFloat(404.9931!, 0.0!)
        Me.fi.Name = "fi"
        Me.fi.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.fi.SizeF = New System.Drawing.SizeF(61.58154!, 33.87502!)
        Me.fi.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.fi.StylePriority.UseBackColor = False
        Me.fi.StylePriority.UseBorderColor = False
        Me.fi.StylePriority.UseBorders = False
        Me.fi.StylePriority.UseBorderWidth = False
        Me.fi.StylePriority.UseFont = False
        Me.fi.StylePriority.UseForeColor = False
        Me.fi.StylePriority.UsePadding = False
        Me.fi.StylePriority.UseTextAlignment = False
        Me.fi.Text = "fi"
        Me.fi.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fi.WordWrap = False
        '
        'x_khales
        '
        Me.x_khales.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.x_khales.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.x_khales.BorderWidth = 1
        Me.x_khales.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.ril_khales", "{0:#,#}")})
        Me.x_khales.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.x_khales.ForeColor = System.Drawing.Color.Black
        Me.x_khales.LocationFloat = New DevExpress.Utils.PointFloat(163.4956!, 0.0!)
        Me.x_khales.Name = "x_khales"
        Me.x_khales.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.x_khales.SizeF = New System.Drawing.SizeF(84.04001!, 33.87502!)
        Me.x_khales.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.XrLabel10.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel10.BorderWidth = 1
        Me.XrLabel10.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.takhdif", "{0:#,#}")})
        Me.XrLabel10.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel10.ForeColor = System.Drawing.Color.Black
        Me.XrLabel10.LocationFloat = New DevExpress.Utils.PointFloat(245.0443!, 0.0!)
        Me.XrLabel10.Name = "XrLabel10"
        Me.XrLabel10.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel10.SizeF = New System.Drawing.SizeF(69.92941!, 33.87502!)
        Me.XrLabel10.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.x_kol.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.x_kol.BorderWidth = 1
        Me.x_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.arzesh_kol", "{0:#,#}")})
        Me.x_kol.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.x_kol.KeepTogether = True
        Me.x_kol.LocationFloat = New DevExpress.Utils.PointFloat(314.9737!, 0.0!)
        Me.x_kol.Name = "x_kol"
        Me.x_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.x_kol.SizeF = New System.Drawing.SizeF(90.01944!, 33.87502!)
        Me.x_kol.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.x_jam_nahaei.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.x_jam_nahaei.BorderWidth = 1
        Me.x_jam_nahaei.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.ril_kol", "{0:#,#}")})
        Me.x_jam_nahaei.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.x_jam_nahaei.ForeColor = System.Drawing.Color.Black
        Me.x_jam_nahaei.LocationFloat = New DevExpress.Utils.PointFloat(0.499984!, 0.0!)
        Me.x_jam_nahaei.Multiline = True
        Me.x_jam_nahaei.Name = "x_jam_nahaei"
        Me.x_jam_nahaei.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.x_jam_nahaei.SizeF = New System.Drawing.SizeF(86.76086!, 33.87502!)
        Me.x_jam_nahaei.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.XrLabel2.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel2.BorderWidth = 1
        Me.XrLabel2.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.maliat", "{0:#,#}")})
        Me.XrLabel2.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel2.ForeColor = System.Drawing.Color.Black
        Me.XrLabel2.LocationFloat = New DevExpress.Utils.PointFloat(87.26084!, 0.0!)
        Me.XrLabel2.Name = "XrLabel2"
        Me.XrLabel2.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.XrLabel2.SizeF = New System.Drawing.SizeF(76.23476!, 33.87502!)
        Me.XrLabel2.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.PageHeaderBand1.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.PageHeaderBand1.BorderWidth = 1
        Me.PageHeaderBand1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPanel5, Me.XrPanel1})
        Me.PageHeaderBand1.HeightF = 418.6696!
        Me.PageHeaderBand1.Name = "PageHeaderBand1"
        Me.PageHeaderBand1.StylePriority.UseBorders = False
        Me.PageHeaderBand1.StylePriority.UseBorderWidth = False
        '
        'XrPanel5
        '
        Me.XrPanel5.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel1, Me.XrTable1, Me.XrPanel7, Me.XrPanel6})
        Me.XrPanel5.LocationFloat = New DevExpress.Utils.PointFloat(1.999998!, 63.28815!)
        Me.XrPanel5.Name = "XrPanel5"
        Me.XrPanel5.SizeF = New System.Drawing.SizeF(807.0001!, 355.3815!)
        '
        'XrLabel1
        '
        Me.XrLabel1.BackColor = System.Drawing.Color.Silver
        Me.XrLabel1.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrLabel1.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel1.BorderWidth = 2
        Me.XrLabel1.Font = New System.Drawing.Font("B Zar", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel1.ForeColor = System.Drawing.Color.Black
        Me.XrLabel1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 253.7119!)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel1.SizeF = New System.Drawing.SizeF(802.7712!, 30.5849!)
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
        'XrTable1
        '
        Me.XrTable1.AnchorVertical = DevExpress.XtraReports.UI.VerticalAnchorStyles.Bottom
        Me.XrTable1.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Double
        Me.XrTable1.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrTable1.BorderWidth = 3
        Me.XrTable1.Font = New System.Drawing.Font("B Compset", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrTable1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 284.2968!)
        Me.XrTable1.Name = "XrTable1"
        Me.XrTable1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow3})
        Me.XrTable1.SizeF = New System.Drawing.SizeF(807.0001!, 68.08469!)
        Me.XrTable1.StylePriority.UseBackColor = False
        Me.XrTable1.StylePriority.UseBorderColor = False
        Me.XrTable1.StylePriority.UseBorderDashStyle = False
        Me.XrTable1.StylePriority.UseBorders = False
        Me.XrTable1.StylePriority.UseBorderWidth = False
        Me.XrTable1.StylePriority.UseFont = False
        Me.XrTable1.StylePriority.UseTextAlignment = False
        '
        'XrTableRow3
        '
        Me.XrTableRow3.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell15, Me.XrTableCell12, Me.XrTableCell14, Me.XrTableCell19, Me.XrTableCell9, Me.واحد, Me.XrTableCell10, Me.XrTableCell11, Me.XrTableCell7, Me.XrTableCell8, Me.XrTableCell13})
        Me.XrTableRow3.Name = "XrTableRow3"
        Me.XrTableRow3.Weight = 1.0R
        '
        'XrTableCell15
        '
        Me.XrTableCell15.CanGrow = False
        Me.XrTableCell15.Font = New System.Drawing.Font("B Zar", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell15.Multiline = True
        Me.XrTableCell15.Name = "XrTableCell15"
        Me.XrTableCell15.StylePriority.UseFont = False
        Me.XrTableCell15.StylePriority.UseTextAlignment = False
        Me.XrTableCell15.Text = "جمع مبلغ کل" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "و جمع مالیات" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "و عوارض (ریال)"
        Me.XrTableCell15.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell15.Weight = 9.178711224859141R
        '
        'XrTableCell12
        '
        Me.XrTableCell12.CanGrow = False
        Me.XrTableCell12.Font = New System.Drawing.Font("B Zar", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell12.Multiline = True
        Me.XrTableCell12.Name = "XrTableCell12"
        Me.XrTableCell12.StylePriority.UseFont = False
        Me.XrTableCell12.StylePriority.UseTextAlignment = False
        Me.XrTableCell12.Text = "جمع مالیات" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "و عوارض" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ریال)"
        Me.XrTableCell12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        Me.XrTableCell12.Weight = 8.20701428364931R
        '
        'XrTableCell14
        '
        Me.XrTableCell14.CanGrow = False
        Me.XrTableCell14.Font = New System.Drawing.Font("B Zar", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell14.Multiline = True
        Me.XrTableCell14.Name = "XrTableCell14"
        Me.XrTableCell14.StylePriority.UseFont = False
        Me.XrTableCell14.StylePriority.UseTextAlignment = False
        Me.XrTableCell14.Text = "مبلغ کل" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "پس از تخفیف " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ریال)"
        Me.XrTableCell14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        Me.XrTableCell14.Weight = 9.047284491948098R
        '
        'XrTableCell19
        '
        Me.XrTableCell19.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrTableCell19.BorderWidth = 3
        Me.XrTableCell19.CanGrow = False
        Me.XrTableCell19.Font = New System.Drawing.Font("B Zar", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell19.ForeColor = System.Drawing.Color.Black
        Me.XrTableCell19.Multiline = True
        Me.XrTableCell19.Name = "XrTableCell19"
        Me.XrTableCell19.StyleName = "FieldCaption"
        Me.XrTableCell19.StylePriority.UseBackColor = False
        Me.XrTableCell19.StylePriority.UseBorderColor = False
        Me.XrTableCell19.StylePriority.UseBorders = False
        Me.XrTableCell19.StylePriority.UseBorderWidth = False
        Me.XrTableCell19.StylePriority.UseFont = False
        Me.XrTableCell19.StylePriority.UseForeColor = False
        Me.XrTableCell19.StylePriority.UseTextAlignment = False
        Me.XrTableCell19.Text = "مبلغ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "تخفیف"
        Me.XrTableCell19.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell19.Weight = 7.260009406888056R
        '
        'XrTableCell9
        '
        Me.XrTableCell9.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrTableCell9.CanGrow = False
        Me.XrTableCell9.Font = New System.Drawing.Font("B Zar", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell9.Multiline = True
        Me.XrTableCell9.Name = "XrTableCell9"
        Me.XrTableCell9.StylePriority.UseBackColor = False
        Me.XrTableCell9.StylePriority.UseBorderColor = False
        Me.XrTableCell9.StylePriority.UseBorders = False
        Me.XrTableCell9.StylePriority.UseFont = False
        Me.XrTableCell9.StylePriority.UseTextAlignment = False
        Me.XrTableCell9.Text = "مبلغ کل" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ریال)"
        Me.XrTableCell9.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell9.Weight = 9.69099761212784R
        '
        'واحد
        '
        Me.واحد.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.واحد.CanGrow = False
        Me.واحد.Font = New System.Drawing.Font("B Zar", 10.0!, System.Drawing.FontStyle.Bold)
        Me.واحد.Multiline = True
        Me.واحد.Name = "واحد"
        Me.واحد.StylePriority.UseBackColor = False
        Me.واحد.StylePriority.UseBorderColor = False
        Me.واحد.StylePriority.UseBorders = False
        Me.واحد.StylePriority.UseFont = False
        Me.واحد.StylePriority.UseTextAlignment = False
        Me.واحد.Text = "مبلغ واحد" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ریال)"
        Me.واحد.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.واحد.Weight = 6.629524262260376R
        '
        'XrTableCell10
        '
        Me.XrTableCell10.Angle = 90.0!
        Me.XrTableCell10.CanGrow = False
        Me.XrTableCell10.Font = New System.Drawing.Font("B Zar", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell10.Multiline = True
        Me.XrTableCell10.Name = "XrTableCell10"
        Me.XrTableCell10.StylePriority.UseFont = False
        Me.XrTableCell10.StylePriority.UseTextAlignment = False
        Me.XrTableCell10.Text = "واحد" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "اندازه گیری"
        Me.XrTableCell10.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell10.Weight = 4.782520990203642R
        '
        'XrTableCell11
        '
        Me.XrTableCell11.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrTableCell11.CanGrow = False
        Me.XrTableCell11.Font = New System.Drawing.Font("B Zar", 10.0!)
        Me.XrTableCell11.Multiline = True
        Me.XrTableCell11.Name = "XrTableCell11"
        Me.XrTableCell11.StylePriority.UseBackColor = False
        Me.XrTableCell11.StylePriority.UseBorderColor = False
        Me.XrTableCell11.StylePriority.UseBorders = False
        Me.XrTableCell11.StylePriority.UseFont = False
        Me.XrTableCell11.StylePriority.UseTextAlignment = False
        Me.XrTableCell11.Text = "/ تعداد" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "مقدار"
        Me.XrTableCell11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell11.Weight = 5.279796314283406R
        '
        'XrTableCell7
        '
        Me.XrTableCell7.CanGrow = False
        Me.XrTableCell7.Font = New System.Drawing.Font("B Zar", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell7.Multiline = True
        Me.XrTableCell7.Name = "XrTableCell7"
        Me.XrTableCell7.StylePriority.UseFont = False
        Me.XrTableCell7.StylePriority.UseTextAlignment = False
        Me.XrTableCell7.Text = "شرح کالا / خدمات"
        Me.XrTableCell7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell7.Weight = 19.244004567083515R
        '
        'XrTableCell8
        '
        Me.XrTableCell8.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrTableCell8.CanGrow = False
        Me.XrTableCell8.Font = New System.Drawing.Font("B Zar", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell8.Multiline = True
        Me.XrTableCell8.Name = "XrTableCell8"
        Me.XrTableCell8.StylePriority.UseBackColor = False
        Me.XrTableCell8.StylePriority.UseBorderColor = False
        Me.XrTableCell8.StylePriority.UseBorders = False
        Me.XrTableCell8.StylePriority.UseFont = False
        Me.XrTableCell8.StylePriority.UseTextAlignment = False
        Me.XrTableCell8.Text = "کد" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "کالا"
        Me.XrTableCell8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell8.Weight = 4.518975349692255R
        '
        'XrTableCell13
        '
        Me.XrTableCell13.Angle = 90.0!
        Me.XrTableCell13.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrTableCell13.CanGrow = False
        Me.XrTableCell13.Font = New System.Drawing.Font("B Zar", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell13.Name = "XrTableCell13"
        Me.XrTableCell13.StylePriority.UseBackColor = False
        Me.XrTableCell13.StylePriority.UseBorderColor = False
        Me.XrTableCell13.StylePriority.UseBorders = False
        Me.XrTableCell13.StylePriority.UseFont = False
        Me.XrTableCell13.StylePriority.UseTextAlignment = False
        Me.XrTableCell13.Text = "ردیف"
        Me.XrTableCell13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell13.Weight = 3.03833342860572R
        '
        'XrPanel7
        '
        Me.XrPanel7.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Double
        Me.XrPanel7.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel7.BorderWidth = 3
        Me.XrPanel7.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.address, Me.XrLabel58, Me.XrLabel59, Me.shahr, Me.XrLabel57, Me.XrLabel54, Me.XrLabel55, Me.sh_eghtesadi, Me.XrLabel53, Me.XrLabel50, Me.XrLabel48, Me.sh_sabt_meli, Me.XrLabel43, Me.ostan, Me.XrLabel42, Me.XrLabel41, Me.XrLabel47})
        Me.XrPanel7.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 127.2119!)
        Me.XrPanel7.Name = "XrPanel7"
        Me.XrPanel7.SizeF = New System.Drawing.SizeF(805.9999!, 126.2218!)
        Me.XrPanel7.StylePriority.UseBorderDashStyle = False
        Me.XrPanel7.StylePriority.UseBorders = False
        Me.XrPanel7.StylePriority.UseBorderWidth = False
        '
        'address
        '
        Me.address.BorderColor = System.Drawing.Color.DimGray
        Me.address.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.address.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.address")})
        Me.address.Font = New System.Drawing.Font("B Nazanin", 11.0!, System.Drawing.FontStyle.Bold)
        Me.address.LocationFloat = New DevExpress.Utils.PointFloat(236.955!, 93.99995!)
        Me.address.Multiline = True
        Me.address.Name = "address"
        Me.address.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.address.SizeF = New System.Drawing.SizeF(505.1826!, 28.54166!)
        Me.address.StylePriority.UseBackColor = False
        Me.address.StylePriority.UseBorderColor = False
        Me.address.StylePriority.UseBorders = False
        Me.address.StylePriority.UseFont = False
        Me.address.StylePriority.UseForeColor = False
        Me.address.StylePriority.UseTextAlignment = False
        Me.address.Text = "address"
        Me.address.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel58
        '
        Me.XrLabel58.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel58.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel58.Font = New System.Drawing.Font("B Zar", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel58.LocationFloat = New DevExpress.Utils.PointFloat(125.5805!, 91.99995!)
        Me.XrLabel58.Name = "XrLabel58"
        Me.XrLabel58.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel58.SizeF = New System.Drawing.SizeF(110.6618!, 27.13477!)
        Me.XrLabel58.StylePriority.UseBackColor = False
        Me.XrLabel58.StylePriority.UseBorderColor = False
        Me.XrLabel58.StylePriority.UseBorders = False
        Me.XrLabel58.StylePriority.UseFont = False
        Me.XrLabel58.StylePriority.UseForeColor = False
        Me.XrLabel58.StylePriority.UseTextAlignment = False
        Me.XrLabel58.Text = ": شماره تلفن / نمابر"
        Me.XrLabel58.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel59
        '
        Me.XrLabel59.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel59.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel59.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.tel")})
        Me.XrLabel59.Font = New System.Drawing.Font("B Nazanin", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel59.LocationFloat = New DevExpress.Utils.PointFloat(4.676301!, 91.08708!)
        Me.XrLabel59.Name = "XrLabel59"
        Me.XrLabel59.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel59.SizeF = New System.Drawing.SizeF(118.9042!, 28.54166!)
        Me.XrLabel59.StylePriority.UseBackColor = False
        Me.XrLabel59.StylePriority.UseBorderColor = False
        Me.XrLabel59.StylePriority.UseBorders = False
        Me.XrLabel59.StylePriority.UseFont = False
        Me.XrLabel59.StylePriority.UseForeColor = False
        Me.XrLabel59.StylePriority.UseTextAlignment = False
        Me.XrLabel59.Text = "XrLabel59"
        Me.XrLabel59.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'shahr
        '
        Me.shahr.BorderColor = System.Drawing.Color.DimGray
        Me.shahr.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.shahr.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.shahr")})
        Me.shahr.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.shahr.LocationFloat = New DevExpress.Utils.PointFloat(6.499969!, 62.08709!)
        Me.shahr.Name = "shahr"
        Me.shahr.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.shahr.SizeF = New System.Drawing.SizeF(178.7998!, 28.54166!)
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
        Me.XrLabel57.Font = New System.Drawing.Font("B Zar", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel57.LocationFloat = New DevExpress.Utils.PointFloat(187.2997!, 61.59307!)
        Me.XrLabel57.Name = "XrLabel57"
        Me.XrLabel57.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel57.SizeF = New System.Drawing.SizeF(48.34767!, 28.54167!)
        Me.XrLabel57.StylePriority.UseBackColor = False
        Me.XrLabel57.StylePriority.UseBorderColor = False
        Me.XrLabel57.StylePriority.UseBorders = False
        Me.XrLabel57.StylePriority.UseFont = False
        Me.XrLabel57.StylePriority.UseForeColor = False
        Me.XrLabel57.StylePriority.UseTextAlignment = False
        Me.XrLabel57.Text = ": شهر"
        Me.XrLabel57.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel54
        '
        Me.XrLabel54.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel54.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrLabel54.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel54.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.kod_posti")})
        Me.XrLabel54.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel54.LocationFloat = New DevExpress.Utils.PointFloat(236.955!, 64.08707!)
        Me.XrLabel54.Name = "XrLabel54"
        Me.XrLabel54.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel54.SizeF = New System.Drawing.SizeF(134.7526!, 28.5417!)
        Me.XrLabel54.StylePriority.UseBackColor = False
        Me.XrLabel54.StylePriority.UseBorderColor = False
        Me.XrLabel54.StylePriority.UseBorderDashStyle = False
        Me.XrLabel54.StylePriority.UseBorders = False
        Me.XrLabel54.StylePriority.UseFont = False
        Me.XrLabel54.StylePriority.UseForeColor = False
        Me.XrLabel54.StylePriority.UseTextAlignment = False
        Me.XrLabel54.Text = "XrLabel54"
        Me.XrLabel54.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel55
        '
        Me.XrLabel55.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel55.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel55.Font = New System.Drawing.Font("B Zar", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel55.LocationFloat = New DevExpress.Utils.PointFloat(371.7076!, 64.59305!)
        Me.XrLabel55.Name = "XrLabel55"
        Me.XrLabel55.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel55.SizeF = New System.Drawing.SizeF(66.6394!, 28.54166!)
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
        Me.sh_eghtesadi.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.sh_eghtesadi")})
        Me.sh_eghtesadi.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.sh_eghtesadi.LocationFloat = New DevExpress.Utils.PointFloat(239.3582!, 35.08706!)
        Me.sh_eghtesadi.Name = "sh_eghtesadi"
        Me.sh_eghtesadi.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.sh_eghtesadi.SizeF = New System.Drawing.SizeF(109.8841!, 28.54169!)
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
        Me.XrLabel53.Font = New System.Drawing.Font("B Zar", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel53.LocationFloat = New DevExpress.Utils.PointFloat(350.5443!, 34.59305!)
        Me.XrLabel53.Name = "XrLabel53"
        Me.XrLabel53.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel53.SizeF = New System.Drawing.SizeF(91.10458!, 28.54166!)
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
        Me.XrLabel50.Font = New System.Drawing.Font("B Zar", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel50.LocationFloat = New DevExpress.Utils.PointFloat(748.1376!, 91.99995!)
        Me.XrLabel50.Name = "XrLabel50"
        Me.XrLabel50.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel50.SizeF = New System.Drawing.SizeF(46.88489!, 24.95676!)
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
        Me.XrLabel48.Font = New System.Drawing.Font("B Zar", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel48.LocationFloat = New DevExpress.Utils.PointFloat(118.5805!, 34.41508!)
        Me.XrLabel48.Name = "XrLabel48"
        Me.XrLabel48.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel48.SizeF = New System.Drawing.SizeF(119.0669!, 27.17799!)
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
        Me.sh_sabt_meli.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.sh_sabt_meli")})
        Me.sh_sabt_meli.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.sh_sabt_meli.LocationFloat = New DevExpress.Utils.PointFloat(5.000001!, 34.90915!)
        Me.sh_sabt_meli.Name = "sh_sabt_meli"
        Me.sh_sabt_meli.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.sh_sabt_meli.SizeF = New System.Drawing.SizeF(109.5805!, 26.68394!)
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
        Me.XrLabel43.Font = New System.Drawing.Font("B Zar", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel43.LocationFloat = New DevExpress.Utils.PointFloat(716.8788!, 63.4151!)
        Me.XrLabel43.Name = "XrLabel43"
        Me.XrLabel43.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel43.SizeF = New System.Drawing.SizeF(79.6662!, 26.71968!)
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
        Me.ostan.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.ostan")})
        Me.ostan.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ostan.LocationFloat = New DevExpress.Utils.PointFloat(438.347!, 63.90918!)
        Me.ostan.Name = "ostan"
        Me.ostan.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.ostan.SizeF = New System.Drawing.SizeF(270.5318!, 28.54167!)
        Me.ostan.StylePriority.UseBackColor = False
        Me.ostan.StylePriority.UseBorderColor = False
        Me.ostan.StylePriority.UseBorders = False
        Me.ostan.StylePriority.UseFont = False
        Me.ostan.StylePriority.UseForeColor = False
        Me.ostan.StylePriority.UseTextAlignment = False
        Me.ostan.Text = "ostan"
        Me.ostan.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel42
        '
        Me.XrLabel42.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel42.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel42.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.nam_kharidar")})
        Me.XrLabel42.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel42.LocationFloat = New DevExpress.Utils.PointFloat(441.6489!, 34.50001!)
        Me.XrLabel42.Multiline = True
        Me.XrLabel42.Name = "XrLabel42"
        Me.XrLabel42.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel42.SizeF = New System.Drawing.SizeF(197.6494!, 28.54166!)
        Me.XrLabel42.StylePriority.UseBackColor = False
        Me.XrLabel42.StylePriority.UseBorderColor = False
        Me.XrLabel42.StylePriority.UseBorders = False
        Me.XrLabel42.StylePriority.UseFont = False
        Me.XrLabel42.StylePriority.UseForeColor = False
        Me.XrLabel42.StylePriority.UseTextAlignment = False
        Me.XrLabel42.Text = "XrLabel42"
        Me.XrLabel42.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel41
        '
        Me.XrLabel41.BackColor = System.Drawing.Color.Silver
        Me.XrLabel41.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrLabel41.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.XrLabel41.BorderWidth = 2
        Me.XrLabel41.Font = New System.Drawing.Font("B Zar", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel41.ForeColor = System.Drawing.Color.Black
        Me.XrLabel41.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 1.0!)
        Me.XrLabel41.Name = "XrLabel41"
        Me.XrLabel41.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel41.SizeF = New System.Drawing.SizeF(802.7712!, 30.00006!)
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
        Me.XrLabel41.Text = "مشخصات خریدار"
        Me.XrLabel41.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomCenter
        '
        'XrLabel47
        '
        Me.XrLabel47.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel47.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel47.Font = New System.Drawing.Font("B Zar", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel47.LocationFloat = New DevExpress.Utils.PointFloat(639.2983!, 34.00595!)
        Me.XrLabel47.Name = "XrLabel47"
        Me.XrLabel47.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel47.SizeF = New System.Drawing.SizeF(159.2916!, 28.54166!)
        Me.XrLabel47.StylePriority.UseBackColor = False
        Me.XrLabel47.StylePriority.UseBorderColor = False
        Me.XrLabel47.StylePriority.UseBorders = False
        Me.XrLabel47.StylePriority.UseFont = False
        Me.XrLabel47.StylePriority.UseForeColor = False
        Me.XrLabel47.StylePriority.UseTextAlignment = False
        Me.XrLabel47.Text = ": نام شخص حقیقی /حقوقی"
        Me.XrLabel47.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrPanel6
        '
        Me.XrPanel6.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Double
        Me.XrPanel6.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel6.BorderWidth = 3
        Me.XrPanel6.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel29, Me.froshandeh_tel, Me.froshandeh_shahr, Me.XrLabel32, Me.froshandeh_kod_posti, Me.XrLabel34, Me.froshandeh_eghtesadi, Me.XrLabel36, Me.XrLabel37, Me.froshandeh_adres, Me.XrLabel39, Me.froshandeh_meli, Me.XrLabel62, Me.froshandeh_ostan, Me.nam_froshandeh, Me.XrLabel65, Me.XrLabel66})
        Me.XrPanel6.LocationFloat = New DevExpress.Utils.PointFloat(1.999998!, 0.0!)
        Me.XrPanel6.Name = "XrPanel6"
        Me.XrPanel6.SizeF = New System.Drawing.SizeF(803.9999!, 127.2119!)
        Me.XrPanel6.StylePriority.UseBorderDashStyle = False
        Me.XrPanel6.StylePriority.UseBorders = False
        Me.XrPanel6.StylePriority.UseBorderWidth = False
        '
        'XrLabel29
        '
        Me.XrLabel29.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel29.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel29.Font = New System.Drawing.Font("B Zar", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel29.LocationFloat = New DevExpress.Utils.PointFloat(125.5805!, 91.59308!)
        Me.XrLabel29.Name = "XrLabel29"
        Me.XrLabel29.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel29.SizeF = New System.Drawing.SizeF(112.6618!, 28.54166!)
        Me.XrLabel29.StylePriority.UseBackColor = False
        Me.XrLabel29.StylePriority.UseBorderColor = False
        Me.XrLabel29.StylePriority.UseBorders = False
        Me.XrLabel29.StylePriority.UseFont = False
        Me.XrLabel29.StylePriority.UseForeColor = False
        Me.XrLabel29.StylePriority.UseTextAlignment = False
        Me.XrLabel29.Text = ": شماره تلفن / نمابر"
        Me.XrLabel29.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'froshandeh_tel
        '
        Me.froshandeh_tel.BorderColor = System.Drawing.Color.DimGray
        Me.froshandeh_tel.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.froshandeh_tel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_tel.LocationFloat = New DevExpress.Utils.PointFloat(4.676301!, 92.08713!)
        Me.froshandeh_tel.Name = "froshandeh_tel"
        Me.froshandeh_tel.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_tel.SizeF = New System.Drawing.SizeF(120.9042!, 28.54164!)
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
        Me.froshandeh_shahr.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_shahr.LocationFloat = New DevExpress.Utils.PointFloat(7.999998!, 63.45081!)
        Me.froshandeh_shahr.Name = "froshandeh_shahr"
        Me.froshandeh_shahr.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_shahr.SizeF = New System.Drawing.SizeF(179.2997!, 27.17796!)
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
        Me.XrLabel32.Font = New System.Drawing.Font("B Zar", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel32.LocationFloat = New DevExpress.Utils.PointFloat(187.2997!, 61.59308!)
        Me.XrLabel32.Name = "XrLabel32"
        Me.XrLabel32.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel32.SizeF = New System.Drawing.SizeF(50.34767!, 28.54166!)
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
        Me.froshandeh_kod_posti.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_kod_posti.LocationFloat = New DevExpress.Utils.PointFloat(238.2423!, 64.08707!)
        Me.froshandeh_kod_posti.Name = "froshandeh_kod_posti"
        Me.froshandeh_kod_posti.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_kod_posti.SizeF = New System.Drawing.SizeF(111.0!, 28.54169!)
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
        Me.XrLabel34.Font = New System.Drawing.Font("B Zar", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel34.LocationFloat = New DevExpress.Utils.PointFloat(349.7076!, 64.59305!)
        Me.XrLabel34.Name = "XrLabel34"
        Me.XrLabel34.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel34.SizeF = New System.Drawing.SizeF(66.6394!, 28.54166!)
        Me.XrLabel34.StylePriority.UseBackColor = False
        Me.XrLabel34.StylePriority.UseBorderColor = False
        Me.XrLabel34.StylePriority.UseBorders = False
        Me.XrLabel34.StylePriority.UseFont = False
        Me.XrLabel34.StylePriority.UseForeColor = False
        Me.XrLabel34.StylePriority.UseTextAlignment = False
        Me.XrLabel34.Text = ": کد پستی"
        Me.XrLabel34.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'froshandeh_eghtesadi
        '
        Me.froshandeh_eghtesadi.BorderColor = System.Drawing.Color.DimGray
        Me.froshandeh_eghtesadi.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.froshandeh_eghtesadi.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.froshandeh_eghtesadi.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_eghtesadi.LocationFloat = New DevExpress.Utils.PointFloat(239.3582!, 35.08708!)
        Me.froshandeh_eghtesadi.Name = "froshandeh_eghtesadi"
        Me.froshandeh_eghtesadi.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_eghtesadi.SizeF = New System.Drawing.SizeF(109.8841!, 28.54169!)
        Me.froshandeh_eghtesadi.StylePriority.UseBackColor = False
        Me.froshandeh_eghtesadi.StylePriority.UseBorderColor = False
        Me.froshandeh_eghtesadi.StylePriority.UseBorderDashStyle = False
        Me.froshandeh_eghtesadi.StylePriority.UseBorders = False
        Me.froshandeh_eghtesadi.StylePriority.UseFont = False
        Me.froshandeh_eghtesadi.StylePriority.UseForeColor = False
        Me.froshandeh_eghtesadi.StylePriority.UseTextAlignment = False
        Me.froshandeh_eghtesadi.Text = "123456789012"
        Me.froshandeh_eghtesadi.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel36
        '
        Me.XrLabel36.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel36.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel36.Font = New System.Drawing.Font("B Zar", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel36.LocationFloat = New DevExpress.Utils.PointFloat(350.5443!, 34.59304!)
        Me.XrLabel36.Name = "XrLabel36"
        Me.XrLabel36.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel36.SizeF = New System.Drawing.SizeF(89.10455!, 28.54166!)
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
        Me.XrLabel37.Font = New System.Drawing.Font("B Zar", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel37.LocationFloat = New DevExpress.Utils.PointFloat(747.1376!, 92.08713!)
        Me.XrLabel37.Name = "XrLabel37"
        Me.XrLabel37.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel37.SizeF = New System.Drawing.SizeF(46.88489!, 26.86957!)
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
        Me.froshandeh_adres.LocationFloat = New DevExpress.Utils.PointFloat(238.2423!, 93.1347!)
        Me.froshandeh_adres.Name = "froshandeh_adres"
        Me.froshandeh_adres.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_adres.SizeF = New System.Drawing.SizeF(503.8953!, 26.31607!)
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
        Me.XrLabel39.Font = New System.Drawing.Font("B Zar", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel39.LocationFloat = New DevExpress.Utils.PointFloat(118.5805!, 34.41511!)
        Me.XrLabel39.Name = "XrLabel39"
        Me.XrLabel39.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel39.SizeF = New System.Drawing.SizeF(119.6618!, 27.17796!)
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
        Me.froshandeh_meli.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_meli.LocationFloat = New DevExpress.Utils.PointFloat(4.676301!, 34.90911!)
        Me.froshandeh_meli.Name = "froshandeh_meli"
        Me.froshandeh_meli.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_meli.SizeF = New System.Drawing.SizeF(111.9042!, 26.68395!)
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
        Me.XrLabel62.Font = New System.Drawing.Font("B Zar", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel62.LocationFloat = New DevExpress.Utils.PointFloat(715.8788!, 64.59305!)
        Me.XrLabel62.Name = "XrLabel62"
        Me.XrLabel62.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel62.SizeF = New System.Drawing.SizeF(79.6662!, 25.54169!)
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
        Me.froshandeh_ostan.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.froshandeh_ostan.LocationFloat = New DevExpress.Utils.PointFloat(510.0541!, 63.90915!)
        Me.froshandeh_ostan.Name = "froshandeh_ostan"
        Me.froshandeh_ostan.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_ostan.SizeF = New System.Drawing.SizeF(198.8247!, 28.54166!)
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
        Me.nam_froshandeh.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.nam_froshandeh.LocationFloat = New DevExpress.Utils.PointFloat(439.6489!, 35.08708!)
        Me.nam_froshandeh.Multiline = True
        Me.nam_froshandeh.Name = "nam_froshandeh"
        Me.nam_froshandeh.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.nam_froshandeh.SizeF = New System.Drawing.SizeF(197.6494!, 27.46055!)
        Me.nam_froshandeh.StylePriority.UseBackColor = False
        Me.nam_froshandeh.StylePriority.UseBorderColor = False
        Me.nam_froshandeh.StylePriority.UseBorders = False
        Me.nam_froshandeh.StylePriority.UseFont = False
        Me.nam_froshandeh.StylePriority.UseForeColor = False
        Me.nam_froshandeh.StylePriority.UseTextAlignment = False
        Me.nam_froshandeh.Text = "سعید کریمی"
        Me.nam_froshandeh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel65
        '
        Me.XrLabel65.BackColor = System.Drawing.Color.Silver
        Me.XrLabel65.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrLabel65.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.XrLabel65.BorderWidth = 2
        Me.XrLabel65.Font = New System.Drawing.Font("B Zar", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel65.ForeColor = System.Drawing.Color.Black
        Me.XrLabel65.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 4.0!)
        Me.XrLabel65.Name = "XrLabel65"
        Me.XrLabel65.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel65.SizeF = New System.Drawing.SizeF(806.0!, 30.00003!)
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
        Me.XrLabel65.Text = "مشخصات فروشنده"
        Me.XrLabel65.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomCenter
        '
        'XrLabel66
        '
        Me.XrLabel66.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel66.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel66.Font = New System.Drawing.Font("B Zar", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel66.LocationFloat = New DevExpress.Utils.PointFloat(637.2983!, 34.00595!)
        Me.XrLabel66.Name = "XrLabel66"
        Me.XrLabel66.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel66.SizeF = New System.Drawing.SizeF(159.2916!, 28.54166!)
        Me.XrLabel66.StylePriority.UseBackColor = False
        Me.XrLabel66.StylePriority.UseBorderColor = False
        Me.XrLabel66.StylePriority.UseBorders = False
        Me.XrLabel66.StylePriority.UseFont = False
        Me.XrLabel66.StylePriority.UseForeColor = False
        Me.XrLabel66.StylePriority.UseTextAlignment = False
        Me.XrLabel66.Text = ": نام شخص حقیقی /حقوقی"
        Me.XrLabel66.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrPanel1
        '
        Me.XrPanel1.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Double
        Me.XrPanel1.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel1.BorderWidth = 3
        Me.XrPanel1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.saat, Me.XrLabel3, Me.arm, Me.XrLabel5, Me.XrLabel4, Me.XrLabel16, Me.name_sherkat, Me.XrLabel12})
        Me.XrPanel1.LocationFloat = New DevExpress.Utils.PointFloat(4.0!, 0.999999!)
        Me.XrPanel1.Name = "XrPanel1"
        Me.XrPanel1.SizeF = New System.Drawing.SizeF(805.0001!, 62.28815!)
        Me.XrPanel1.StylePriority.UseBorderDashStyle = False
        Me.XrPanel1.StylePriority.UseBorders = False
        Me.XrPanel1.StylePriority.UseBorderWidth = False
        '
        'saat
        '
        Me.saat.BorderColor = System.Drawing.Color.Black
        Me.saat.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.saat.BorderWidth = 2
        Me.saat.CanGrow = False
        Me.saat.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.saat.ForeColor = System.Drawing.Color.Black
        Me.saat.LocationFloat = New DevExpress.Utils.PointFloat(175.2915!, 31.74651!)
        Me.saat.Name = "saat"
        Me.saat.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.saat.SizeF = New System.Drawing.SizeF(72.24414!, 30.54166!)
        Me.saat.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.saat.StylePriority.UseBackColor = False
        Me.saat.StylePriority.UseBorderColor = False
        Me.saat.StylePriority.UseBorders = False
        Me.saat.StylePriority.UseBorderWidth = False
        Me.saat.StylePriority.UseFont = False
        Me.saat.StylePriority.UseForeColor = False
        Me.saat.StylePriority.UsePadding = False
        Me.saat.StylePriority.UseTextAlignment = False
        Me.saat.Text = "XrLabel4"
        Me.saat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'XrLabel3
        '
        Me.XrLabel3.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel3.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel3.Font = New System.Drawing.Font("B Zar", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel3.LocationFloat = New DevExpress.Utils.PointFloat(245.0443!, 31.54166!)
        Me.XrLabel3.Name = "XrLabel3"
        Me.XrLabel3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel3.SizeF = New System.Drawing.SizeF(57.16933!, 28.54167!)
        Me.XrLabel3.StylePriority.UseBackColor = False
        Me.XrLabel3.StylePriority.UseBorderColor = False
        Me.XrLabel3.StylePriority.UseBorders = False
        Me.XrLabel3.StylePriority.UseFont = False
        Me.XrLabel3.StylePriority.UseForeColor = False
        Me.XrLabel3.StylePriority.UseTextAlignment = False
        Me.XrLabel3.Text = " : ساعت"
        Me.XrLabel3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'arm
        '
        Me.arm.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.arm.LocationFloat = New DevExpress.Utils.PointFloat(701.2084!, 0.0!)
        Me.arm.Name = "arm"
        Me.arm.SizeF = New System.Drawing.SizeF(76.66663!, 60.08332!)
        Me.arm.Sizing = DevExpress.XtraPrinting.ImageSizeMode.StretchImage
        Me.arm.StylePriority.UseBorders = False
        '
        'XrLabel5
        '
        Me.XrLabel5.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel5.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel5.Font = New System.Drawing.Font("B Zar", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel5.LocationFloat = New DevExpress.Utils.PointFloat(127.5805!, 31.54166!)
        Me.XrLabel5.Name = "XrLabel5"
        Me.XrLabel5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel5.SizeF = New System.Drawing.SizeF(45.711!, 28.54167!)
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
        Me.XrLabel4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.tarikh_frosh")})
        Me.XrLabel4.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel4.ForeColor = System.Drawing.Color.Black
        Me.XrLabel4.LocationFloat = New DevExpress.Utils.PointFloat(11.99987!, 31.54166!)
        Me.XrLabel4.Name = "XrLabel4"
        Me.XrLabel4.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel4.SizeF = New System.Drawing.SizeF(113.5806!, 30.54166!)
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
        Me.XrLabel16.Font = New System.Drawing.Font("B Zar", 11.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel16.LocationFloat = New DevExpress.Utils.PointFloat(127.5805!, 4.000001!)
        Me.XrLabel16.Name = "XrLabel16"
        Me.XrLabel16.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel16.SizeF = New System.Drawing.SizeF(83.84664!, 28.54166!)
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
        Me.name_sherkat.Font = New System.Drawing.Font("B Zar", 14.25!, System.Drawing.FontStyle.Bold)
        Me.name_sherkat.ForeColor = System.Drawing.Color.Black
        Me.name_sherkat.LocationFloat = New DevExpress.Utils.PointFloat(246.0443!, 5.0!)
        Me.name_sherkat.Name = "name_sherkat"
        Me.name_sherkat.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.name_sherkat.SizeF = New System.Drawing.SizeF(345.839!, 30.0!)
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
        Me.name_sherkat.Text = "صورتحساب فروش کالا و خدمات"
        Me.name_sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomCenter
        '
        'XrLabel12
        '
        Me.XrLabel12.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel12.BorderWidth = 2
        Me.XrLabel12.CanGrow = False
        Me.XrLabel12.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.frosh_shomareh_factor")})
        Me.XrLabel12.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel12.ForeColor = System.Drawing.Color.Black
        Me.XrLabel12.LocationFloat = New DevExpress.Utils.PointFloat(12.0!, 2.000005!)
        Me.XrLabel12.Name = "XrLabel12"
        Me.XrLabel12.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel12.SizeF = New System.Drawing.SizeF(113.5806!, 46.0!)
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
        Me.TopMarginBand1.HeightF = 14.0!
        Me.TopMarginBand1.Name = "TopMarginBand1"
        '
        'BottomMarginBand1
        '
        Me.BottomMarginBand1.HeightF = 18.0!
        Me.BottomMarginBand1.Name = "BottomMarginBand1"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPanel2, Me.XrPanel4})
        Me.ReportFooter.HeightF = 177.7168!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'XrPanel2
        '
        Me.XrPanel2.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrPanel2.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.tozihat, Me.jam_horof, Me.XrLabel18, Me.jam_khales, Me.XrLabel15, Me.XrLabel13, Me.XrLabel7, Me.XrLabel14, Me.jam_kol, Me.jam, Me.XrLabel20})
        Me.XrPanel2.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 2.999942!)
        Me.XrPanel2.Name = "XrPanel2"
        Me.XrPanel2.SizeF = New System.Drawing.SizeF(809.0001!, 172.9364!)
        Me.XrPanel2.StylePriority.UseBorders = False
        '
        'tozihat
        '
        Me.tozihat.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.tozihat.BorderWidth = 2
        Me.tozihat.CanGrow = False
        Me.tozihat.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.tozihat.ForeColor = System.Drawing.Color.Black
        Me.tozihat.LocationFloat = New DevExpress.Utils.PointFloat(1.999998!, 77.57766!)
        Me.tozihat.Name = "tozihat"
        Me.tozihat.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.tozihat.SizeF = New System.Drawing.SizeF(732.8004!, 31.38071!)
        Me.tozihat.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.tozihat.StylePriority.UseBackColor = False
        Me.tozihat.StylePriority.UseBorderColor = False
        Me.tozihat.StylePriority.UseBorders = False
        Me.tozihat.StylePriority.UseBorderWidth = False
        Me.tozihat.StylePriority.UseFont = False
        Me.tozihat.StylePriority.UseForeColor = False
        Me.tozihat.StylePriority.UsePadding = False
        Me.tozihat.StylePriority.UseTextAlignment = False
        Me.tozihat.Text = "شماره کارت  123456789012345   شماره جاری 12345678   بانک ملی"
        Me.tozihat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'jam_horof
        '
        Me.jam_horof.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.jam_horof.BorderWidth = 2
        Me.jam_horof.CanGrow = False
        Me.jam_horof.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.jam_horof.ForeColor = System.Drawing.Color.Black
        Me.jam_horof.LocationFloat = New DevExpress.Utils.PointFloat(1.999998!, 39.50005!)
        Me.jam_horof.Name = "jam_horof"
        Me.jam_horof.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_horof.SizeF = New System.Drawing.SizeF(454.161!, 33.45835!)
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
        Me.XrLabel18.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel18.BorderWidth = 2
        Me.XrLabel18.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.takhdif")})
        Me.XrLabel18.Font = New System.Drawing.Font("B Compset", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel18.LocationFloat = New DevExpress.Utils.PointFloat(247.5356!, 2.999968!)
        Me.XrLabel18.Name = "XrLabel18"
        Me.XrLabel18.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel18.SizeF = New System.Drawing.SizeF(67.43808!, 34.45834!)
        Me.XrLabel18.StylePriority.UseBackColor = False
        Me.XrLabel18.StylePriority.UseBorderColor = False
        Me.XrLabel18.StylePriority.UseBorderWidth = False
        Me.XrLabel18.StylePriority.UseFont = False
        Me.XrLabel18.StylePriority.UseTextAlignment = False
        XrSummary1.FormatString = "{0:#,#}"
        XrSummary1.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.XrLabel18.Summary = XrSummary1
        Me.XrLabel18.Text = "XrLabel18"
        Me.XrLabel18.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.XrLabel18.WordWrap = False
        Me.XrLabel18.XlsxFormatString = "#,##0"
        '
        'jam_khales
        '
        Me.jam_khales.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.jam_khales.BorderWidth = 2
        Me.jam_khales.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.ril_khales")})
        Me.jam_khales.Font = New System.Drawing.Font("B Compset", 10.0!, System.Drawing.FontStyle.Bold)
        Me.jam_khales.LocationFloat = New DevExpress.Utils.PointFloat(163.4956!, 2.999968!)
        Me.jam_khales.Name = "jam_khales"
        Me.jam_khales.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_khales.SizeF = New System.Drawing.SizeF(84.04001!, 34.45834!)
        Me.jam_khales.StylePriority.UseBackColor = False
        Me.jam_khales.StylePriority.UseBorderColor = False
        Me.jam_khales.StylePriority.UseBorderWidth = False
        Me.jam_khales.StylePriority.UseFont = False
        Me.jam_khales.StylePriority.UseTextAlignment = False
        XrSummary2.FormatString = "{0:#,#}"
        XrSummary2.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_khales.Summary = XrSummary2
        Me.jam_khales.Text = "jam_khales"
        Me.jam_khales.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_khales.WordWrap = False
        Me.jam_khales.XlsxFormatString = "#,##0"
        '
        'XrLabel15
        '
        Me.XrLabel15.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel15.BorderWidth = 2
        Me.XrLabel15.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.maliat")})
        Me.XrLabel15.Font = New System.Drawing.Font("B Compset", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel15.LocationFloat = New DevExpress.Utils.PointFloat(84.09867!, 2.999968!)
        Me.XrLabel15.Name = "XrLabel15"
        Me.XrLabel15.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel15.SizeF = New System.Drawing.SizeF(79.39692!, 34.45834!)
        Me.XrLabel15.StylePriority.UseBackColor = False
        Me.XrLabel15.StylePriority.UseBorderColor = False
        Me.XrLabel15.StylePriority.UseBorderWidth = False
        Me.XrLabel15.StylePriority.UseFont = False
        Me.XrLabel15.StylePriority.UseTextAlignment = False
        XrSummary3.FormatString = "{0:#,#}"
        XrSummary3.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.XrLabel15.Summary = XrSummary3
        Me.XrLabel15.Text = "XrLabel15"
        Me.XrLabel15.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.XrLabel15.WordWrap = False
        Me.XrLabel15.XlsxFormatString = "#,##0"
        '
        'XrLabel13
        '
        Me.XrLabel13.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel13.BorderWidth = 2
        Me.XrLabel13.CanGrow = False
        Me.XrLabel13.Font = New System.Drawing.Font("B Zar", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel13.ForeColor = System.Drawing.Color.Black
        Me.XrLabel13.LocationFloat = New DevExpress.Utils.PointFloat(738.8004!, 78.04375!)
        Me.XrLabel13.Name = "XrLabel13"
        Me.XrLabel13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel13.SizeF = New System.Drawing.SizeF(65.97083!, 29.87296!)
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
        Me.XrLabel7.Font = New System.Drawing.Font("B Zar", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel7.LocationFloat = New DevExpress.Utils.PointFloat(406.1762!, 110.9584!)
        Me.XrLabel7.Name = "XrLabel7"
        Me.XrLabel7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel7.SizeF = New System.Drawing.SizeF(398.595!, 53.75848!)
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
        Me.XrLabel14.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel14.BorderWidth = 2
        Me.XrLabel14.Font = New System.Drawing.Font("B Zar", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel14.LocationFloat = New DevExpress.Utils.PointFloat(406.1762!, 2.000014!)
        Me.XrLabel14.Name = "XrLabel14"
        Me.XrLabel14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel14.SizeF = New System.Drawing.SizeF(398.595!, 34.45834!)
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
        Me.jam_kol.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.jam_kol.BorderWidth = 2
        Me.jam_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.ril_kol")})
        Me.jam_kol.Font = New System.Drawing.Font("B Compset", 10.0!, System.Drawing.FontStyle.Bold)
        Me.jam_kol.LocationFloat = New DevExpress.Utils.PointFloat(2.0!, 2.999968!)
        Me.jam_kol.Name = "jam_kol"
        Me.jam_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_kol.SizeF = New System.Drawing.SizeF(82.09869!, 34.45834!)
        Me.jam_kol.StylePriority.UseBackColor = False
        Me.jam_kol.StylePriority.UseBorderColor = False
        Me.jam_kol.StylePriority.UseBorderWidth = False
        Me.jam_kol.StylePriority.UseFont = False
        Me.jam_kol.StylePriority.UseTextAlignment = False
        XrSummary4.FormatString = "{0:#,#}"
        XrSummary4.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_kol.Summary = XrSummary4
        Me.jam_kol.Text = "jam_kol"
        Me.jam_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_kol.WordWrap = False
        Me.jam_kol.XlsxFormatString = "#,##0"
        '
        'jam
        '
        Me.jam.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.jam.BorderWidth = 2
        Me.jam.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.arzesh_kol")})
        Me.jam.Font = New System.Drawing.Font("B Compset", 10.0!, System.Drawing.FontStyle.Bold)
        Me.jam.LocationFloat = New DevExpress.Utils.PointFloat(314.9737!, 3.000033!)
        Me.jam.Name = "jam"
        Me.jam.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam.SizeF = New System.Drawing.SizeF(90.01944!, 34.45834!)
        Me.jam.StylePriority.UseBackColor = False
        Me.jam.StylePriority.UseBorderColor = False
        Me.jam.StylePriority.UseBorderWidth = False
        Me.jam.StylePriority.UseFont = False
        Me.jam.StylePriority.UseTextAlignment = False
        XrSummary5.FormatString = "{0:#,#}"
        XrSummary5.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam.Summary = XrSummary5
        Me.jam.Text = "jam"
        Me.jam.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.jam.WordWrap = False
        Me.jam.XlsxFormatString = "#,##0"
        '
        'XrLabel20
        '
        Me.XrLabel20.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel20.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel20.Font = New System.Drawing.Font("B Zar", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel20.LocationFloat = New DevExpress.Utils.PointFloat(1.999998!, 110.9584!)
        Me.XrLabel20.Name = "XrLabel20"
        Me.XrLabel20.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel20.SizeF = New System.Drawing.SizeF(402.9931!, 53.7585!)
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
        Me.XrPanel4.LocationFloat = New DevExpress.Utils.PointFloat(458.161!, 42.49999!)
        Me.XrPanel4.Name = "XrPanel4"
        Me.XrPanel4.SizeF = New System.Drawing.SizeF(346.6102!, 33.45835!)
        '
        'sharayet
        '
        Me.sharayet.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.sharayet.BorderWidth = 2
        Me.sharayet.CanGrow = False
        Me.sharayet.Font = New System.Drawing.Font("B Zar", 10.0!, System.Drawing.FontStyle.Bold)
        Me.sharayet.ForeColor = System.Drawing.Color.Black
        Me.sharayet.LocationFloat = New DevExpress.Utils.PointFloat(226.1824!, 1.119232!)
        Me.sharayet.Name = "sharayet"
        Me.sharayet.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.sharayet.SizeF = New System.Drawing.SizeF(116.428!, 32.33905!)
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
        Me.sharayet.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'XrLabel23
        '
        Me.XrLabel23.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel23.BorderWidth = 2
        Me.XrLabel23.CanGrow = False
        Me.XrLabel23.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel23.ForeColor = System.Drawing.Color.Black
        Me.XrLabel23.LocationFloat = New DevExpress.Utils.PointFloat(56.08215!, 1.119232!)
        Me.XrLabel23.Name = "XrLabel23"
        Me.XrLabel23.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel23.SizeF = New System.Drawing.SizeF(56.04651!, 32.33908!)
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
        Me.naghdi.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.naghdi.BorderWidth = 2
        Me.naghdi.CanGrow = False
        Me.naghdi.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.naghdi.ForeColor = System.Drawing.Color.Black
        Me.naghdi.LocationFloat = New DevExpress.Utils.PointFloat(142.2843!, 3.119258!)
        Me.naghdi.Name = "naghdi"
        Me.naghdi.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.naghdi.SizeF = New System.Drawing.SizeF(18.03618!, 21.8058!)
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
        Me.XrLabel22.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel22.ForeColor = System.Drawing.Color.Black
        Me.XrLabel22.LocationFloat = New DevExpress.Utils.PointFloat(169.3204!, 1.999981!)
        Me.XrLabel22.Name = "XrLabel22"
        Me.XrLabel22.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel22.SizeF = New System.Drawing.SizeF(36.9787!, 31.45829!)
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
        Me.naghdi_not.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.naghdi_not.BorderWidth = 2
        Me.naghdi_not.CanGrow = False
        Me.naghdi_not.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.naghdi_not.ForeColor = System.Drawing.Color.Black
        Me.naghdi_not.LocationFloat = New DevExpress.Utils.PointFloat(27.24576!, 4.119258!)
        Me.naghdi_not.Name = "naghdi_not"
        Me.naghdi_not.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.naghdi_not.SizeF = New System.Drawing.SizeF(18.03618!, 21.8058!)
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
        'print_faktor_a5_ofoghi_daraei
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.PageHeaderBand1, Me.TopMarginBand1, Me.BottomMarginBand1, Me.ReportFooter, Me.PageFooter})
        Me.CalculatedFields.AddRange(New DevExpress.XtraReports.UI.CalculatedField() {Me.CalculatedField1, Me.CalculatedField2})
        Me.FormattingRuleSheet.AddRange(New DevExpress.XtraReports.UI.FormattingRule() {Me.FormattingRule1})
        Me.Margins = New System.Drawing.Printing.Margins(6, 10, 14, 18)
        Me.PageHeight = 1169
        Me.PageWidth = 827
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.ReportPrintOptions.DetailCountAtDesignTime = 1
        Me.StyleSheet.AddRange(New DevExpress.XtraReports.UI.XRControlStyle() {Me.Header, Me.TableHeader, Me.OddStyle, Me.EvenStyle, Me.Lines, Me.FooterLine, Me.Title, Me.FieldCaption, Me.PageInfo, Me.DataField})
        Me.Version = "13.1"
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
