Partial Class print_faktor_kharid_marjoei_as_frosh
    Inherits DevExpress.XtraReports.UI.XtraReport

    ' NOTE: The following procedure is required by the Report Designer
    ' It can be modified using the Report Designer.  
    ' Do not modify it using the code editor.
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
        Me.text_vahed = New DevExpress.XtraReports.UI.XRLabel()
        Me.row_text = New DevExpress.XtraReports.UI.XRLabel()
        Me.m_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.m_joz = New DevExpress.XtraReports.UI.XRLabel()
        Me.meghdar = New DevExpress.XtraReports.UI.XRLabel()
        Me.ril_nakhales = New DevExpress.XtraReports.UI.XRLabel()
        Me.fi = New DevExpress.XtraReports.UI.XRLabel()
        Me.nam_kala = New DevExpress.XtraReports.UI.XRLabel()
        Me.ril_khales = New DevExpress.XtraReports.UI.XRLabel()
        Me.takhfif = New DevExpress.XtraReports.UI.XRLabel()
        Me.Header = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.PageHeaderBand1 = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.XrPanel1 = New DevExpress.XtraReports.UI.XRPanel()
        Me.arm = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.XrLabel5 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel4 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel16 = New DevExpress.XtraReports.UI.XRLabel()
        Me.name_sherkat = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel12 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrTable1 = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow3 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell19 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell9 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.واحد = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell7 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell10 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell15 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell14 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell12 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell8 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell13 = New DevExpress.XtraReports.UI.XRTableCell()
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
        Me.XrLabel8 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel6 = New DevExpress.XtraReports.UI.XRLabel()
        Me.j_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.j_takhfif = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_meghdar = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_joze = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel11 = New DevExpress.XtraReports.UI.XRLabel()
        Me.labe_daryaft = New DevExpress.XtraReports.UI.XRLabel()
        Me.daryaft = New DevExpress.XtraReports.UI.XRLabel()
        Me.matn = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel7 = New DevExpress.XtraReports.UI.XRLabel()
        Me.bed_bes_ghabl = New DevExpress.XtraReports.UI.XRLabel()
        Me.FormattingRule1 = New DevExpress.XtraReports.UI.FormattingRule()
        Me.mandeh = New DevExpress.XtraReports.UI.XRLabel()
        Me.daryaft_pardakht_emroz = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel22 = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_tedad_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel20 = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_horof = New DevExpress.XtraReports.UI.XRLabel()
        Me.PageFooter = New DevExpress.XtraReports.UI.PageFooterBand()
        Me.CalculatedField1 = New DevExpress.XtraReports.UI.CalculatedField()
        Me.CalculatedField2 = New DevExpress.XtraReports.UI.CalculatedField()
        Me.XrPanel7 = New DevExpress.XtraReports.UI.XRPanel()
        Me.XrLabel9 = New DevExpress.XtraReports.UI.XRLabel()
        Me.address = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel58 = New DevExpress.XtraReports.UI.XRLabel()
        Me.tel = New DevExpress.XtraReports.UI.XRLabel()
        Me.shahr = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel57 = New DevExpress.XtraReports.UI.XRLabel()
        Me.kod_posti = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel55 = New DevExpress.XtraReports.UI.XRLabel()
        Me.sh_eghtesadi = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel53 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel50 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel48 = New DevExpress.XtraReports.UI.XRLabel()
        Me.sh_sabt_meli = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel43 = New DevExpress.XtraReports.UI.XRLabel()
        Me.ostan = New DevExpress.XtraReports.UI.XRLabel()
        Me.kharidar = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel47 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPanel6 = New DevExpress.XtraReports.UI.XRPanel()
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel2 = New DevExpress.XtraReports.UI.XRLabel()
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
        Me.XrLabel66 = New DevExpress.XtraReports.UI.XRLabel()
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
        Me.Detail.Borders = CType(((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom) _
            Or DevExpress.XtraPrinting.BorderSide.None), DevExpress.XtraPrinting.BorderSide)
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.text_vahed, Me.row_text, Me.m_kol, Me.m_joz, Me.meghdar, Me.ril_nakhales, Me.fi, Me.nam_kala, Me.ril_khales, Me.takhfif})
        Me.Detail.Font = New System.Drawing.Font("Times New Roman", 11.0!)
        Me.Detail.HeightF = 34.00002!
        Me.Detail.KeepTogether = True
        Me.Detail.KeepTogetherWithDetailReports = True
        Me.Detail.MultiColumn.Mode = DevExpress.XtraReports.UI.MultiColumnMode.UseColumnCount
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.StylePriority.UseBorders = False
        Me.Detail.StylePriority.UseFont = False
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'text_vahed
        '
        Me.text_vahed.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.text_vahed.BorderWidth = 1
        Me.text_vahed.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.weight_name")})
        Me.text_vahed.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.text_vahed.ForeColor = System.Drawing.Color.Black
        Me.text_vahed.LocationFloat = New DevExpress.Utils.PointFloat(482.3749!, 0.1249949!)
        Me.text_vahed.Name = "text_vahed"
        Me.text_vahed.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.text_vahed.SizeF = New System.Drawing.SizeF(80.0!, 33.87502!)
        Me.text_vahed.StylePriority.UseBackColor = False
        Me.text_vahed.StylePriority.UseBorderColor = False
        Me.text_vahed.StylePriority.UseBorders = False
        Me.text_vahed.StylePriority.UseBorderWidth = False
        Me.text_vahed.StylePriority.UseFont = False
        Me.text_vahed.StylePriority.UseForeColor = False
        Me.text_vahed.StylePriority.UsePadding = False
        Me.text_vahed.StylePriority.UseTextAlignment = False
        Me.text_vahed.Text = "text_vahed"
        Me.text_vahed.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'row_text
        '
        Me.row_text.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.row_text.BorderWidth = 1
        Me.row_text.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.row")})
        Me.row_text.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.row_text.KeepTogether = True
        Me.row_text.LocationFloat = New DevExpress.Utils.PointFloat(1084.546!, 0.0!)
        Me.row_text.Name = "row_text"
        Me.row_text.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.row_text.SizeF = New System.Drawing.SizeF(50.0!, 33.87502!)
        Me.row_text.StylePriority.UseBackColor = False
        Me.row_text.StylePriority.UseBorderColor = False
        Me.row_text.StylePriority.UseBorders = False
        Me.row_text.StylePriority.UseBorderWidth = False
        Me.row_text.StylePriority.UseFont = False
        Me.row_text.StylePriority.UseForeColor = False
        Me.row_text.StylePriority.UsePadding = False
        Me.row_text.StylePriority.UseTextAlignment = False
        Me.row_text.Text = "بخاری"
        Me.row_text.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'm_kol
        '
        Me.m_kol.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.m_kol.BorderWidth = 1
        Me.m_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.m2_kol", "{0:#,#}")})
        Me.m_kol.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.m_kol.ForeColor = System.Drawing.Color.Black
        Me.m_kol.LocationFloat = New DevExpress.Utils.PointFloat(713.4315!, 0.0!)
        Me.m_kol.Name = "m_kol"
        Me.m_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.m_kol.SizeF = New System.Drawing.SizeF(70.0!, 33.87502!)
        Me.m_kol.StylePriority.UseBackColor = False
        Me.m_kol.StylePriority.UseBorderColor = False
        Me.m_kol.StylePriority.UseBorders = False
        Me.m_kol.StylePriority.UseBorderWidth = False
        Me.m_kol.StylePriority.UseFont = False
        Me.m_kol.StylePriority.UseForeColor = False
        Me.m_kol.StylePriority.UsePadding = False
        Me.m_kol.StylePriority.UseTextAlignment = False
        Me.m_kol.Text = "XrLabel9"
        Me.m_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'm_joz
        '
        Me.m_joz.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.m_joz.BorderWidth = 1
        Me.m_joz.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.m2_joz", "{0:#,#}")})
        Me.m_joz.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.m_joz.ForeColor = System.Drawing.Color.Black
        Me.m_joz.LocationFloat = New DevExpress.Utils.PointFloat(638.1077!, 0.1249949!)
        Me.m_joz.Name = "m_joz"
        Me.m_joz.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.m_joz.SizeF = New System.Drawing.SizeF(75.0!, 33.87502!)
        Me.m_joz.StylePriority.UseBackColor = False
        Me.m_joz.StylePriority.UseBorderColor = False
        Me.m_joz.StylePriority.UseBorders = False
        Me.m_joz.StylePriority.UseBorderWidth = False
        Me.m_joz.StylePriority.UseFont = False
        Me.m_joz.StylePriority.UseForeColor = False
        Me.m_joz.StylePriority.UsePadding = False
        Me.m_joz.StylePriority.UseTextAlignment = False
        Me.m_joz.Text = "XrLabel9"
        Me.m_joz.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'meghdar
        '
        Me.meghdar.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.meghdar.BorderWidth = 1
        Me.meghdar.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.meghdar", "{0:#,#}")})
        Me.meghdar.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.meghdar.ForeColor = System.Drawing.Color.Black
        Me.meghdar.LocationFloat = New DevExpress.Utils.PointFloat(563.0791!, 0.1249949!)
        Me.meghdar.Name = "meghdar"
        Me.meghdar.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.meghdar.SizeF = New System.Drawing.SizeF(75.0!, 33.87502!)
        Me.meghdar.StylePriority.UseBackColor = False
        Me.meghdar.StylePriority.UseBorderColor = False
        Me.meghdar.StylePriority.UseBorders = False
        Me.meghdar.StylePriority.UseBorderWidth = False
        Me.meghdar.StylePriority.UseFont = False
        Me.meghdar.StylePriority.UseForeColor = False
        Me.meghdar.StylePriority.UsePadding = False
        Me.meghdar.StylePriority.UseTextAlignment = False
        Me.meghdar.Text = "XrLabel9"
        Me.meghdar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'ril_nakhales
        '
        Me.ril_nakhales.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.ril_nakhales.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.ril_nakhales.BorderWidth = 1
        Me.ril_nakhales.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.arzesh_kol", "{0:#,#}")})
        Me.ril_nakhales.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.ril_nakhales.ForeColor = System.Drawing.Color.Black
        Me.ril_nakhales.LocationFloat = New DevExpress.Utils.PointFloat(266.598!, 0.0!)
        Me.ril_nakhales.Name = "ril_nakhales"
        Me.ril_nakhales.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.ril_nakhales.SizeF = New System.Drawing.SizeF(140.0!, 33.87502!)
        Me.ril_nakhales.StylePriority.UseBackColor = False
        Me.ril_nakhales.StylePriority.UseBorderColor = False
        Me.ril_nakhales.StylePriority.UseBorderDashStyle = False
        Me.ril_nakhales.StylePriority.UseBorders = False
        Me.ril_nakhales.StylePriority.UseBorderWidth = False
        Me.ril_nakhales.StylePriority.UseFont = False
        Me.ril_nakhales.StylePriority.UseForeColor = False
        Me.ril_nakhales.StylePriority.UsePadding = False
        Me.ril_nakhales.StylePriority.UseTextAlignment = False
        Me.ril_nakhales.Text = "ril_nakhales"
        Me.ril_nakhales.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'fi
        '
        Me.fi.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fi.BorderWidth = 1
        Me.fi.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.fi_frosh", "{0:#,#}")})
        Me.fi.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.fi.ForeColor = System.Drawing.Color.Black
        Me.fi.LocationFloat = New DevExpress.Utils.PointFloat(407.3477!, 0.0!)
        Me.fi.Name = "fi"
        Me.fi.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.fi.SizeF = New System.Drawing.SizeF(75.0!, 33.87502!)
        Me.fi.StylePriority.UseBackColor = False
        Me.fi.StylePriority.UseBorderColor = False
        Me.fi.StylePriority.UseBorders = False
        Me.fi.StylePriority.UseBorderWidth = False
        Me.fi.StylePriority.UseFont = False
        Me.fi.StylePriority.UseTextAlignment = False
        Me.fi.Text = "XrLabel9"
        Me.fi.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'nam_kala
        '
        Me.nam_kala.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.nam_kala.BorderWidth = 1
        Me.nam_kala.CanGrow = False
        Me.nam_kala.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.kala_name")})
        Me.nam_kala.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.nam_kala.LocationFloat = New DevExpress.Utils.PointFloat(783.8054!, 0.0!)
        Me.nam_kala.Name = "nam_kala"
        Me.nam_kala.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.nam_kala.SizeF = New System.Drawing.SizeF(300.0!, 33.87502!)
        Me.nam_kala.StylePriority.UseBackColor = False
        Me.nam_kala.StylePriority.UseBorderColor = False
        Me.nam_kala.StylePriority.UseBorders = False
        Me.nam_kala.StylePriority.UseBorderWidth = False
        Me.nam_kala.StylePriority.UseFont = False
        Me.nam_kala.StylePriority.UseForeColor = False
        Me.nam_kala.StylePriority.UsePadding = False
        Me.nam_kala.StylePriority.UseTextAlignment = False
        Me.nam_kala.Text = "بخاری"
        Me.nam_kala.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'ril_khales
        '
        Me.ril_khales.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.ril_khales.BorderWidth = 1
        Me.ril_khales.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.mandeh", "{0:#,#}")})
        Me.ril_khales.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.ril_khales.ForeColor = System.Drawing.Color.Black
        Me.ril_khales.LocationFloat = New DevExpress.Utils.PointFloat(5.000003!, 0.1249949!)
        Me.ril_khales.Multiline = True
        Me.ril_khales.Name = "ril_khales"
        Me.ril_khales.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.ril_khales.SizeF = New System.Drawing.SizeF(160.3824!, 33.87502!)
        Me.ril_khales.StylePriority.UseBackColor = False
        Me.ril_khales.StylePriority.UseBorderColor = False
        Me.ril_khales.StylePriority.UseBorders = False
        Me.ril_khales.StylePriority.UseBorderWidth = False
        Me.ril_khales.StylePriority.UseFont = False
        Me.ril_khales.StylePriority.UseForeColor = False
        Me.ril_khales.StylePriority.UsePadding = False
        Me.ril_khales.StylePriority.UseTextAlignment = False
        Me.ril_khales.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'takhfif
        '
        Me.takhfif.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.takhfif.BorderWidth = 1
        Me.takhfif.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.takhfif", "{0:#,#}")})
        Me.takhfif.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.takhfif.ForeColor = System.Drawing.Color.Black
        Me.takhfif.LocationFloat = New DevExpress.Utils.PointFloat(165.8824!, 0.0!)
        Me.takhfif.Name = "takhfif"
        Me.takhfif.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.takhfif.SizeF = New System.Drawing.SizeF(100.0!, 33.87502!)
        Me.takhfif.StylePriority.UseBackColor = False
        Me.takhfif.StylePriority.UseBorderColor = False
        Me.takhfif.StylePriority.UseBorders = False
        Me.takhfif.StylePriority.UseBorderWidth = False
        Me.takhfif.StylePriority.UseFont = False
        Me.takhfif.StylePriority.UseForeColor = False
        Me.takhfif.StylePriority.UsePadding = False
        Me.takhfif.StylePriority.UseTextAlignment = False
        Me.takhfif.Text = "takhfif"
        Me.takhfif.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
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
        Me.PageHeaderBand1.Borders = CType(((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom) _
            Or DevExpress.XtraPrinting.BorderSide.None), DevExpress.XtraPrinting.BorderSide)
        Me.PageHeaderBand1.BorderWidth = 1
        Me.PageHeaderBand1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPanel7, Me.XrPanel6, Me.XrPanel1, Me.XrTable1})
        Me.PageHeaderBand1.HeightF = 337.3384!
        Me.PageHeaderBand1.Name = "PageHeaderBand1"
        Me.PageHeaderBand1.StylePriority.UseBorders = False
        Me.PageHeaderBand1.StylePriority.UseBorderWidth = False
        '
        'XrPanel1
        '
        Me.XrPanel1.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrPanel1.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel1.BorderWidth = 1
        Me.XrPanel1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.arm, Me.XrLabel5, Me.XrLabel4, Me.XrLabel16, Me.name_sherkat, Me.XrLabel12})
        Me.XrPanel1.LocationFloat = New DevExpress.Utils.PointFloat(5.0!, 5.0!)
        Me.XrPanel1.Name = "XrPanel1"
        Me.XrPanel1.SizeF = New System.Drawing.SizeF(1130.0!, 62.28815!)
        Me.XrPanel1.StylePriority.UseBorderDashStyle = False
        Me.XrPanel1.StylePriority.UseBorders = False
        Me.XrPanel1.StylePriority.UseBorderWidth = False
        '
        'arm
        '
        Me.arm.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.arm.LocationFloat = New DevExpress.Utils.PointFloat(988.879!, 0.0!)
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
        Me.XrLabel5.LocationFloat = New DevExpress.Utils.PointFloat(176.5805!, 31.54166!)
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
        Me.XrLabel4.LocationFloat = New DevExpress.Utils.PointFloat(60.99987!, 31.54166!)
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
        Me.XrLabel16.LocationFloat = New DevExpress.Utils.PointFloat(176.5805!, 4.000001!)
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
        Me.name_sherkat.BorderWidth = 1
        Me.name_sherkat.Font = New System.Drawing.Font("B Zar", 14.25!, System.Drawing.FontStyle.Bold)
        Me.name_sherkat.ForeColor = System.Drawing.Color.Black
        Me.name_sherkat.LocationFloat = New DevExpress.Utils.PointFloat(411.1191!, 5.0!)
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
        Me.name_sherkat.Text = "صورتحساب خرید"
        Me.name_sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomCenter
        '
        'XrLabel12
        '
        Me.XrLabel12.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel12.BorderWidth = 2
        Me.XrLabel12.CanGrow = False
        Me.XrLabel12.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "frosh_faktor_daraei.frosh_shomareh_factor")})
        Me.XrLabel12.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel12.ForeColor = System.Drawing.Color.Black
        Me.XrLabel12.LocationFloat = New DevExpress.Utils.PointFloat(61.0!, 2.000005!)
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
        'XrTable1
        '
        Me.XrTable1.AnchorVertical = DevExpress.XtraReports.UI.VerticalAnchorStyles.Bottom
        Me.XrTable1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.XrTable1.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrTable1.Borders = ((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom) _
            Or DevExpress.XtraPrinting.BorderSide.None)
        Me.XrTable1.BorderWidth = 1
        Me.XrTable1.Font = New System.Drawing.Font("B Compset", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrTable1.LocationFloat = New DevExpress.Utils.PointFloat(5.0!, 286.3384!)
        Me.XrTable1.Name = "XrTable1"
        Me.XrTable1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow3})
        Me.XrTable1.SizeF = New System.Drawing.SizeF(1130.0!, 50.0!)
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
        Me.XrTableRow3.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell19, Me.XrTableCell9, Me.واحد, Me.XrTableCell7, Me.XrTableCell10, Me.XrTableCell15, Me.XrTableCell14, Me.XrTableCell12, Me.XrTableCell8, Me.XrTableCell13})
        Me.XrTableRow3.Name = "XrTableRow3"
        Me.XrTableRow3.Weight = 1.0R
        '
        'XrTableCell19
        '
        Me.XrTableCell19.BackColor = System.Drawing.Color.WhiteSmoke
        Me.XrTableCell19.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell19.BorderWidth = 1
        Me.XrTableCell19.CanGrow = False
        Me.XrTableCell19.Font = New System.Drawing.Font("B Compset", 14.25!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell19.ForeColor = System.Drawing.Color.Black
        Me.XrTableCell19.Name = "XrTableCell19"
        Me.XrTableCell19.StyleName = "FieldCaption"
        Me.XrTableCell19.StylePriority.UseBackColor = False
        Me.XrTableCell19.StylePriority.UseBorderColor = False
        Me.XrTableCell19.StylePriority.UseBorders = False
        Me.XrTableCell19.StylePriority.UseBorderWidth = False
        Me.XrTableCell19.StylePriority.UseFont = False
        Me.XrTableCell19.StylePriority.UseForeColor = False
        Me.XrTableCell19.StylePriority.UseTextAlignment = False
        Me.XrTableCell19.Text = "قیمت کل"
        Me.XrTableCell19.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell19.Weight = 12.330589836468329R
        '
        'XrTableCell9
        '
        Me.XrTableCell9.Borders = ((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom) _
            Or DevExpress.XtraPrinting.BorderSide.None)
        Me.XrTableCell9.CanGrow = False
        Me.XrTableCell9.Font = New System.Drawing.Font("B Compset", 14.25!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell9.Name = "XrTableCell9"
        Me.XrTableCell9.StylePriority.UseBackColor = False
        Me.XrTableCell9.StylePriority.UseBorderColor = False
        Me.XrTableCell9.StylePriority.UseBorders = False
        Me.XrTableCell9.StylePriority.UseFont = False
        Me.XrTableCell9.StylePriority.UseTextAlignment = False
        Me.XrTableCell9.Text = "تخفیف"
        Me.XrTableCell9.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell9.Weight = 7.726685463670382R
        '
        'واحد
        '
        Me.واحد.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.واحد.CanGrow = False
        Me.واحد.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.واحد.Name = "واحد"
        Me.واحد.StylePriority.UseBackColor = False
        Me.واحد.StylePriority.UseBorderColor = False
        Me.واحد.StylePriority.UseBorders = False
        Me.واحد.StylePriority.UseFont = False
        Me.واحد.StylePriority.UseTextAlignment = False
        Me.واحد.Text = "مبلغ ناخالص"
        Me.واحد.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.واحد.Weight = 10.818560855038944R
        '
        'XrTableCell7
        '
        Me.XrTableCell7.CanGrow = False
        Me.XrTableCell7.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell7.Name = "XrTableCell7"
        Me.XrTableCell7.StylePriority.UseFont = False
        Me.XrTableCell7.StylePriority.UseTextAlignment = False
        Me.XrTableCell7.Text = "فی"
        Me.XrTableCell7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell7.Weight = 5.8238247497403455R
        '
        'XrTableCell10
        '
        Me.XrTableCell10.CanGrow = False
        Me.XrTableCell10.Name = "XrTableCell10"
        Me.XrTableCell10.StylePriority.UseTextAlignment = False
        Me.XrTableCell10.Text = "واحد"
        Me.XrTableCell10.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell10.Weight = 6.152686814787104R
        '
        'XrTableCell15
        '
        Me.XrTableCell15.CanGrow = False
        Me.XrTableCell15.Name = "XrTableCell15"
        Me.XrTableCell15.StylePriority.UseTextAlignment = False
        Me.XrTableCell15.Text = "مقدار"
        Me.XrTableCell15.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell15.Weight = 5.820326389686628R
        '
        'XrTableCell14
        '
        Me.XrTableCell14.CanGrow = False
        Me.XrTableCell14.Font = New System.Drawing.Font("B Compset", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell14.Multiline = True
        Me.XrTableCell14.Name = "XrTableCell14"
        Me.XrTableCell14.StylePriority.UseFont = False
        Me.XrTableCell14.StylePriority.UseTextAlignment = False
        Me.XrTableCell14.Text = "تعداد" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "جزء"
        Me.XrTableCell14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell14.Weight = 5.7683848141416805R
        '
        'XrTableCell12
        '
        Me.XrTableCell12.CanGrow = False
        Me.XrTableCell12.Font = New System.Drawing.Font("B Compset", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell12.Multiline = True
        Me.XrTableCell12.Name = "XrTableCell12"
        Me.XrTableCell12.StylePriority.UseFont = False
        Me.XrTableCell12.StylePriority.UseTextAlignment = False
        Me.XrTableCell12.Text = "تعداد" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "کل"
        Me.XrTableCell12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell12.Weight = 5.406665865720988R
        '
        'XrTableCell8
        '
        Me.XrTableCell8.Borders = ((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom) _
            Or DevExpress.XtraPrinting.BorderSide.None)
        Me.XrTableCell8.CanGrow = False
        Me.XrTableCell8.Font = New System.Drawing.Font("B Compset", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrTableCell8.Name = "XrTableCell8"
        Me.XrTableCell8.StylePriority.UseBackColor = False
        Me.XrTableCell8.StylePriority.UseBorderColor = False
        Me.XrTableCell8.StylePriority.UseBorders = False
        Me.XrTableCell8.StylePriority.UseFont = False
        Me.XrTableCell8.StylePriority.UseTextAlignment = False
        Me.XrTableCell8.Text = "شرح کالا"
        Me.XrTableCell8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell8.Weight = 23.093472375749936R
        '
        'XrTableCell13
        '
        Me.XrTableCell13.Borders = ((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom) _
            Or DevExpress.XtraPrinting.BorderSide.None)
        Me.XrTableCell13.CanGrow = False
        Me.XrTableCell13.Font = New System.Drawing.Font("B Compset", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell13.Name = "XrTableCell13"
        Me.XrTableCell13.StylePriority.UseBackColor = False
        Me.XrTableCell13.StylePriority.UseBorderColor = False
        Me.XrTableCell13.StylePriority.UseBorders = False
        Me.XrTableCell13.StylePriority.UseFont = False
        Me.XrTableCell13.StylePriority.UseTextAlignment = False
        Me.XrTableCell13.Text = "ردیف"
        Me.XrTableCell13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell13.Weight = 3.935974766597023R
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
        Me.TopMarginBand1.HeightF = 15.0!
        Me.TopMarginBand1.Name = "TopMarginBand1"
        '
        'BottomMarginBand1
        '
        Me.BottomMarginBand1.HeightF = 15.0!
        Me.BottomMarginBand1.Name = "BottomMarginBand1"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPanel2})
        Me.ReportFooter.HeightF = 207.7084!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'XrPanel2
        '
        Me.XrPanel2.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel2.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel8, Me.XrLabel6, Me.j_kol, Me.j_takhfif, Me.jam_meghdar, Me.jam_joze, Me.XrLabel11, Me.labe_daryaft, Me.daryaft, Me.matn, Me.XrLabel7, Me.bed_bes_ghabl, Me.mandeh, Me.daryaft_pardakht_emroz, Me.XrLabel22, Me.jam_kol, Me.jam_tedad_kol, Me.XrLabel20, Me.jam_horof})
        Me.XrPanel2.LocationFloat = New DevExpress.Utils.PointFloat(5.0!, 0.0!)
        Me.XrPanel2.Name = "XrPanel2"
        Me.XrPanel2.SizeF = New System.Drawing.SizeF(1130.0!, 205.6251!)
        Me.XrPanel2.StylePriority.UseBorders = False
        '
        'XrLabel8
        '
        Me.XrLabel8.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel8.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel8.CanGrow = False
        Me.XrLabel8.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel8.LocationFloat = New DevExpress.Utils.PointFloat(778.8054!, 3.000005!)
        Me.XrLabel8.Name = "XrLabel8"
        Me.XrLabel8.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel8.SizeF = New System.Drawing.SizeF(351.1946!, 29.99999!)
        Me.XrLabel8.StylePriority.UseBackColor = False
        Me.XrLabel8.StylePriority.UseBorderColor = False
        Me.XrLabel8.StylePriority.UseBorders = False
        Me.XrLabel8.StylePriority.UseFont = False
        Me.XrLabel8.StylePriority.UseForeColor = False
        Me.XrLabel8.StylePriority.UseTextAlignment = False
        Me.XrLabel8.Text = ": جمع"
        Me.XrLabel8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel6
        '
        Me.XrLabel6.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel6.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel6.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel6.LocationFloat = New DevExpress.Utils.PointFloat(401.598!, 3.000005!)
        Me.XrLabel6.Name = "XrLabel6"
        Me.XrLabel6.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel6.SizeF = New System.Drawing.SizeF(154.6443!, 29.99999!)
        Me.XrLabel6.StylePriority.UseBackColor = False
        Me.XrLabel6.StylePriority.UseBorderColor = False
        Me.XrLabel6.StylePriority.UseBorders = False
        Me.XrLabel6.StylePriority.UseFont = False
        Me.XrLabel6.StylePriority.UseForeColor = False
        Me.XrLabel6.StylePriority.UseTextAlignment = False
        Me.XrLabel6.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'j_kol
        '
        Me.j_kol.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.j_kol.BorderWidth = 1
        Me.j_kol.CanGrow = False
        Me.j_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.mandeh")})
        Me.j_kol.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.j_kol.LocationFloat = New DevExpress.Utils.PointFloat(3.33786E-06!, 3.000005!)
        Me.j_kol.Name = "j_kol"
        Me.j_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.j_kol.SizeF = New System.Drawing.SizeF(160.3824!, 30.0!)
        Me.j_kol.StylePriority.UseBackColor = False
        Me.j_kol.StylePriority.UseBorderColor = False
        Me.j_kol.StylePriority.UseBorderWidth = False
        Me.j_kol.StylePriority.UseFont = False
        Me.j_kol.StylePriority.UseTextAlignment = False
        XrSummary1.FormatString = "{0:#,#}"
        XrSummary1.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.j_kol.Summary = XrSummary1
        Me.j_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.j_kol.XlsxFormatString = "#,##0"
        '
        'j_takhfif
        '
        Me.j_takhfif.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.j_takhfif.BorderWidth = 1
        Me.j_takhfif.CanGrow = False
        Me.j_takhfif.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.takhfif")})
        Me.j_takhfif.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.j_takhfif.LocationFloat = New DevExpress.Utils.PointFloat(160.8824!, 3.000005!)
        Me.j_takhfif.Name = "j_takhfif"
        Me.j_takhfif.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.j_takhfif.SizeF = New System.Drawing.SizeF(99.99992!, 30.0!)
        Me.j_takhfif.StylePriority.UseBackColor = False
        Me.j_takhfif.StylePriority.UseBorderColor = False
        Me.j_takhfif.StylePriority.UseBorders = False
        Me.j_takhfif.StylePriority.UseBorderWidth = False
        Me.j_takhfif.StylePriority.UseFont = False
        Me.j_takhfif.StylePriority.UseTextAlignment = False
        XrSummary2.FormatString = "{0:#,#}"
        XrSummary2.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.j_takhfif.Summary = XrSummary2
        Me.j_takhfif.Text = "j_takhfif"
        Me.j_takhfif.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.j_takhfif.XlsxFormatString = "#,##0"
        '
        'jam_meghdar
        '
        Me.jam_meghdar.BackColor = System.Drawing.Color.WhiteSmoke
        Me.jam_meghdar.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_meghdar.BorderWidth = 1
        Me.jam_meghdar.CanGrow = False
        Me.jam_meghdar.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.meghdar")})
        Me.jam_meghdar.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.jam_meghdar.LocationFloat = New DevExpress.Utils.PointFloat(557.5443!, 3.000005!)
        Me.jam_meghdar.Name = "jam_meghdar"
        Me.jam_meghdar.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_meghdar.SizeF = New System.Drawing.SizeF(75.53485!, 30.00001!)
        Me.jam_meghdar.StylePriority.UseBackColor = False
        Me.jam_meghdar.StylePriority.UseBorderColor = False
        Me.jam_meghdar.StylePriority.UseBorders = False
        Me.jam_meghdar.StylePriority.UseBorderWidth = False
        Me.jam_meghdar.StylePriority.UseFont = False
        Me.jam_meghdar.StylePriority.UseTextAlignment = False
        XrSummary3.FormatString = "{0:n2}"
        XrSummary3.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_meghdar.Summary = XrSummary3
        Me.jam_meghdar.Text = "jam_meghdar"
        Me.jam_meghdar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.jam_meghdar.XlsxFormatString = "#,##0.00"
        '
        'jam_joze
        '
        Me.jam_joze.BackColor = System.Drawing.Color.WhiteSmoke
        Me.jam_joze.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_joze.BorderWidth = 1
        Me.jam_joze.CanGrow = False
        Me.jam_joze.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.m2_joz")})
        Me.jam_joze.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.jam_joze.LocationFloat = New DevExpress.Utils.PointFloat(630.6551!, 3.000005!)
        Me.jam_joze.Name = "jam_joze"
        Me.jam_joze.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_joze.SizeF = New System.Drawing.SizeF(77.45258!, 30.0!)
        Me.jam_joze.StylePriority.UseBackColor = False
        Me.jam_joze.StylePriority.UseBorderColor = False
        Me.jam_joze.StylePriority.UseBorders = False
        Me.jam_joze.StylePriority.UseBorderWidth = False
        Me.jam_joze.StylePriority.UseFont = False
        Me.jam_joze.StylePriority.UseTextAlignment = False
        XrSummary4.FormatString = "{0:n2}"
        XrSummary4.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_joze.Summary = XrSummary4
        Me.jam_joze.Text = "jam_tedad_kol"
        Me.jam_joze.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.jam_joze.XlsxFormatString = "#,##0.00"
        '
        'XrLabel11
        '
        Me.XrLabel11.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel11.BorderWidth = 1
        Me.XrLabel11.CanGrow = False
        Me.XrLabel11.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel11.ForeColor = System.Drawing.Color.Black
        Me.XrLabel11.LocationFloat = New DevExpress.Utils.PointFloat(164.2915!, 35.16668!)
        Me.XrLabel11.Name = "XrLabel11"
        Me.XrLabel11.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.XrLabel11.SizeF = New System.Drawing.SizeF(182.2983!, 30.0!)
        Me.XrLabel11.StylePriority.UseBackColor = False
        Me.XrLabel11.StylePriority.UseBorderColor = False
        Me.XrLabel11.StylePriority.UseBorders = False
        Me.XrLabel11.StylePriority.UseBorderWidth = False
        Me.XrLabel11.StylePriority.UseFont = False
        Me.XrLabel11.StylePriority.UseForeColor = False
        Me.XrLabel11.StylePriority.UsePadding = False
        Me.XrLabel11.StylePriority.UseTextAlignment = False
        Me.XrLabel11.Text = "بدهی و (طلب ) قبلی شما"
        Me.XrLabel11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'labe_daryaft
        '
        Me.labe_daryaft.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.labe_daryaft.BorderWidth = 1
        Me.labe_daryaft.CanGrow = False
        Me.labe_daryaft.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.labe_daryaft.ForeColor = System.Drawing.Color.Black
        Me.labe_daryaft.LocationFloat = New DevExpress.Utils.PointFloat(164.2915!, 67.16665!)
        Me.labe_daryaft.Name = "labe_daryaft"
        Me.labe_daryaft.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.labe_daryaft.SizeF = New System.Drawing.SizeF(182.2934!, 30.0!)
        Me.labe_daryaft.StylePriority.UseBackColor = False
        Me.labe_daryaft.StylePriority.UseBorderColor = False
        Me.labe_daryaft.StylePriority.UseBorders = False
        Me.labe_daryaft.StylePriority.UseBorderWidth = False
        Me.labe_daryaft.StylePriority.UseFont = False
        Me.labe_daryaft.StylePriority.UseForeColor = False
        Me.labe_daryaft.StylePriority.UsePadding = False
        Me.labe_daryaft.StylePriority.UseTextAlignment = False
        Me.labe_daryaft.Text = " * دریافت (پرداخت) امروز شما"
        Me.labe_daryaft.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'daryaft
        '
        Me.daryaft.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.daryaft.BorderWidth = 1
        Me.daryaft.CanGrow = False
        Me.daryaft.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.daryaft.ForeColor = System.Drawing.Color.Black
        Me.daryaft.KeepTogether = True
        Me.daryaft.LocationFloat = New DevExpress.Utils.PointFloat(348.5898!, 33.16669!)
        Me.daryaft.Multiline = True
        Me.daryaft.Name = "daryaft"
        Me.daryaft.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 7, 0, 0, 100.0!)
        Me.daryaft.SizeF = New System.Drawing.SizeF(780.41!, 64.83334!)
        Me.daryaft.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.daryaft.StylePriority.UseBackColor = False
        Me.daryaft.StylePriority.UseBorderColor = False
        Me.daryaft.StylePriority.UseBorders = False
        Me.daryaft.StylePriority.UseBorderWidth = False
        Me.daryaft.StylePriority.UseFont = False
        Me.daryaft.StylePriority.UseForeColor = False
        Me.daryaft.StylePriority.UsePadding = False
        Me.daryaft.StylePriority.UseTextAlignment = False
        Me.daryaft.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'matn
        '
        Me.matn.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.matn.BorderWidth = 1
        Me.matn.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.matn.ForeColor = System.Drawing.Color.Black
        Me.matn.LocationFloat = New DevExpress.Utils.PointFloat(1.499974!, 138.5!)
        Me.matn.Name = "matn"
        Me.matn.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.matn.SizeF = New System.Drawing.SizeF(1128.5!, 34.08333!)
        Me.matn.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.matn.StylePriority.UseBackColor = False
        Me.matn.StylePriority.UseBorderColor = False
        Me.matn.StylePriority.UseBorders = False
        Me.matn.StylePriority.UseBorderWidth = False
        Me.matn.StylePriority.UseFont = False
        Me.matn.StylePriority.UseForeColor = False
        Me.matn.StylePriority.UsePadding = False
        Me.matn.StylePriority.UseTextAlignment = False
        Me.matn.Text = "این فاکتور پس از امضاء اینجانب یا نماینده ام (خریدار) سند معتبر تجاری تلقی می شو" & _
            "د و اجناس این فاکتور صحیح و سالم تحویل گرفته و متعهد به پرداخت کل مانده حساب م" & _
            "ی باشم (عندالمطالبه)0"
        Me.matn.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'XrLabel7
        '
        Me.XrLabel7.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel7.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel7.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel7.LocationFloat = New DevExpress.Utils.PointFloat(670.0!, 173.0!)
        Me.XrLabel7.Name = "XrLabel7"
        Me.XrLabel7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel7.SizeF = New System.Drawing.SizeF(157.2916!, 23.0!)
        Me.XrLabel7.StylePriority.UseBackColor = False
        Me.XrLabel7.StylePriority.UseBorderColor = False
        Me.XrLabel7.StylePriority.UseBorders = False
        Me.XrLabel7.StylePriority.UseFont = False
        Me.XrLabel7.StylePriority.UseForeColor = False
        Me.XrLabel7.StylePriority.UseTextAlignment = False
        Me.XrLabel7.Text = "امضاء  مشتری"
        Me.XrLabel7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'bed_bes_ghabl
        '
        Me.bed_bes_ghabl.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.bed_bes_ghabl.BorderWidth = 1
        Me.bed_bes_ghabl.CanGrow = False
        Me.bed_bes_ghabl.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.bed_bes_ghabl.ForeColor = System.Drawing.Color.Black
        Me.bed_bes_ghabl.FormattingRules.Add(Me.FormattingRule1)
        Me.bed_bes_ghabl.LocationFloat = New DevExpress.Utils.PointFloat(2.000001!, 35.00004!)
        Me.bed_bes_ghabl.Name = "bed_bes_ghabl"
        Me.bed_bes_ghabl.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.bed_bes_ghabl.SizeF = New System.Drawing.SizeF(158.3824!, 30.0!)
        Me.bed_bes_ghabl.StylePriority.UseBackColor = False
        Me.bed_bes_ghabl.StylePriority.UseBorderColor = False
        Me.bed_bes_ghabl.StylePriority.UseBorders = False
        Me.bed_bes_ghabl.StylePriority.UseBorderWidth = False
        Me.bed_bes_ghabl.StylePriority.UseFont = False
        Me.bed_bes_ghabl.StylePriority.UseForeColor = False
        Me.bed_bes_ghabl.StylePriority.UsePadding = False
        Me.bed_bes_ghabl.StylePriority.UseTextAlignment = False
        Me.bed_bes_ghabl.Text = "352000052"
        Me.bed_bes_ghabl.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.bed_bes_ghabl.XlsxFormatString = "#,#"
        '
        'FormattingRule1
        '
        Me.FormattingRule1.Name = "FormattingRule1"
        '
        'mandeh
        '
        Me.mandeh.BackColor = System.Drawing.Color.Black
        Me.mandeh.BorderColor = System.Drawing.Color.Black
        Me.mandeh.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.mandeh.BorderWidth = 1
        Me.mandeh.CanGrow = False
        Me.mandeh.Font = New System.Drawing.Font("B Compset", 16.0!, System.Drawing.FontStyle.Bold)
        Me.mandeh.ForeColor = System.Drawing.Color.White
        Me.mandeh.LocationFloat = New DevExpress.Utils.PointFloat(2.000001!, 100.1667!)
        Me.mandeh.Name = "mandeh"
        Me.mandeh.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.mandeh.SizeF = New System.Drawing.SizeF(158.3824!, 33.0!)
        Me.mandeh.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.mandeh.StylePriority.UseBackColor = False
        Me.mandeh.StylePriority.UseBorderColor = False
        Me.mandeh.StylePriority.UseBorders = False
        Me.mandeh.StylePriority.UseBorderWidth = False
        Me.mandeh.StylePriority.UseFont = False
        Me.mandeh.StylePriority.UseForeColor = False
        Me.mandeh.StylePriority.UsePadding = False
        Me.mandeh.StylePriority.UseTextAlignment = False
        Me.mandeh.Text = "-985652421"
        Me.mandeh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'daryaft_pardakht_emroz
        '
        Me.daryaft_pardakht_emroz.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.daryaft_pardakht_emroz.BorderWidth = 1
        Me.daryaft_pardakht_emroz.CanGrow = False
        Me.daryaft_pardakht_emroz.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.daryaft_pardakht_emroz.ForeColor = System.Drawing.Color.Black
        Me.daryaft_pardakht_emroz.LocationFloat = New DevExpress.Utils.PointFloat(2.000001!, 68.00003!)
        Me.daryaft_pardakht_emroz.Name = "daryaft_pardakht_emroz"
        Me.daryaft_pardakht_emroz.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.daryaft_pardakht_emroz.SizeF = New System.Drawing.SizeF(158.3824!, 30.0!)
        Me.daryaft_pardakht_emroz.StylePriority.UseBackColor = False
        Me.daryaft_pardakht_emroz.StylePriority.UseBorderColor = False
        Me.daryaft_pardakht_emroz.StylePriority.UseBorders = False
        Me.daryaft_pardakht_emroz.StylePriority.UseBorderWidth = False
        Me.daryaft_pardakht_emroz.StylePriority.UseFont = False
        Me.daryaft_pardakht_emroz.StylePriority.UseForeColor = False
        Me.daryaft_pardakht_emroz.StylePriority.UsePadding = False
        Me.daryaft_pardakht_emroz.StylePriority.UseTextAlignment = False
        Me.daryaft_pardakht_emroz.Text = "-2500000000"
        Me.daryaft_pardakht_emroz.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.daryaft_pardakht_emroz.XlsxFormatString = "N0"
        '
        'XrLabel22
        '
        Me.XrLabel22.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.XrLabel22.BorderWidth = 1
        Me.XrLabel22.CanGrow = False
        Me.XrLabel22.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel22.ForeColor = System.Drawing.Color.Black
        Me.XrLabel22.LocationFloat = New DevExpress.Utils.PointFloat(165.2915!, 100.1249!)
        Me.XrLabel22.Name = "XrLabel22"
        Me.XrLabel22.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0, 100.0!)
        Me.XrLabel22.SizeF = New System.Drawing.SizeF(182.2934!, 33.00001!)
        Me.XrLabel22.StylePriority.UseBackColor = False
        Me.XrLabel22.StylePriority.UseBorderColor = False
        Me.XrLabel22.StylePriority.UseBorders = False
        Me.XrLabel22.StylePriority.UseBorderWidth = False
        Me.XrLabel22.StylePriority.UseFont = False
        Me.XrLabel22.StylePriority.UseForeColor = False
        Me.XrLabel22.StylePriority.UsePadding = False
        Me.XrLabel22.StylePriority.UseTextAlignment = False
        Me.XrLabel22.Text = "مانده (بستانکاری) بدهکاری شما"
        Me.XrLabel22.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'jam_kol
        '
        Me.jam_kol.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_kol.BorderWidth = 1
        Me.jam_kol.CanGrow = False
        Me.jam_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.arzesh_kol")})
        Me.jam_kol.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.jam_kol.LocationFloat = New DevExpress.Utils.PointFloat(261.2647!, 3.000005!)
        Me.jam_kol.Name = "jam_kol"
        Me.jam_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_kol.SizeF = New System.Drawing.SizeF(140.3333!, 30.0!)
        Me.jam_kol.StylePriority.UseBackColor = False
        Me.jam_kol.StylePriority.UseBorderColor = False
        Me.jam_kol.StylePriority.UseBorders = False
        Me.jam_kol.StylePriority.UseBorderWidth = False
        Me.jam_kol.StylePriority.UseFont = False
        Me.jam_kol.StylePriority.UseTextAlignment = False
        XrSummary5.FormatString = "{0:#,#}"
        XrSummary5.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_kol.Summary = XrSummary5
        Me.jam_kol.Text = "jam_kol"
        Me.jam_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_kol.XlsxFormatString = "#,##0"
        '
        'jam_tedad_kol
        '
        Me.jam_tedad_kol.BackColor = System.Drawing.Color.WhiteSmoke
        Me.jam_tedad_kol.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_tedad_kol.BorderWidth = 1
        Me.jam_tedad_kol.CanGrow = False
        Me.jam_tedad_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.m2_kol")})
        Me.jam_tedad_kol.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.jam_tedad_kol.LocationFloat = New DevExpress.Utils.PointFloat(708.1076!, 3.000005!)
        Me.jam_tedad_kol.Name = "jam_tedad_kol"
        Me.jam_tedad_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_tedad_kol.SizeF = New System.Drawing.SizeF(70.32391!, 30.0!)
        Me.jam_tedad_kol.StylePriority.UseBackColor = False
        Me.jam_tedad_kol.StylePriority.UseBorderColor = False
        Me.jam_tedad_kol.StylePriority.UseBorders = False
        Me.jam_tedad_kol.StylePriority.UseBorderWidth = False
        Me.jam_tedad_kol.StylePriority.UseFont = False
        Me.jam_tedad_kol.StylePriority.UseTextAlignment = False
        XrSummary6.FormatString = "{0:#,#}"
        XrSummary6.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_tedad_kol.Summary = XrSummary6
        Me.jam_tedad_kol.Text = "jam_tedad_kol"
        Me.jam_tedad_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.jam_tedad_kol.XlsxFormatString = "#,##0"
        '
        'XrLabel20
        '
        Me.XrLabel20.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel20.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel20.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel20.LocationFloat = New DevExpress.Utils.PointFloat(273.2915!, 175.3333!)
        Me.XrLabel20.Name = "XrLabel20"
        Me.XrLabel20.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel20.SizeF = New System.Drawing.SizeF(157.2916!, 23.0!)
        Me.XrLabel20.StylePriority.UseBackColor = False
        Me.XrLabel20.StylePriority.UseBorderColor = False
        Me.XrLabel20.StylePriority.UseBorders = False
        Me.XrLabel20.StylePriority.UseFont = False
        Me.XrLabel20.StylePriority.UseForeColor = False
        Me.XrLabel20.StylePriority.UseTextAlignment = False
        Me.XrLabel20.Text = "امضاء  تحویل گیرنده"
        Me.XrLabel20.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'jam_horof
        '
        Me.jam_horof.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.jam_horof.BorderWidth = 1
        Me.jam_horof.CanGrow = False
        Me.jam_horof.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_horof.ForeColor = System.Drawing.Color.Black
        Me.jam_horof.LocationFloat = New DevExpress.Utils.PointFloat(349.5849!, 99.16662!)
        Me.jam_horof.Name = "jam_horof"
        Me.jam_horof.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 7, 0, 0, 100.0!)
        Me.jam_horof.SizeF = New System.Drawing.SizeF(780.4151!, 36.00005!)
        Me.jam_horof.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.jam_horof.StylePriority.UseBackColor = False
        Me.jam_horof.StylePriority.UseBorderColor = False
        Me.jam_horof.StylePriority.UseBorders = False
        Me.jam_horof.StylePriority.UseBorderWidth = False
        Me.jam_horof.StylePriority.UseFont = False
        Me.jam_horof.StylePriority.UseForeColor = False
        Me.jam_horof.StylePriority.UsePadding = False
        Me.jam_horof.StylePriority.UseTextAlignment = False
        Me.jam_horof.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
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
        'XrPanel7
        '
        Me.XrPanel7.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrPanel7.Borders = CType(((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom) _
            Or DevExpress.XtraPrinting.BorderSide.None), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel7.BorderWidth = 1
        Me.XrPanel7.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel9, Me.address, Me.XrLabel58, Me.tel, Me.shahr, Me.XrLabel57, Me.kod_posti, Me.XrLabel55, Me.sh_eghtesadi, Me.XrLabel53, Me.XrLabel50, Me.XrLabel48, Me.sh_sabt_meli, Me.XrLabel43, Me.ostan, Me.kharidar, Me.XrLabel47})
        Me.XrPanel7.LocationFloat = New DevExpress.Utils.PointFloat(5.249971!, 69.08332!)
        Me.XrPanel7.Name = "XrPanel7"
        Me.XrPanel7.SizeF = New System.Drawing.SizeF(1130.0!, 93.93011!)
        Me.XrPanel7.StylePriority.UseBorderDashStyle = False
        Me.XrPanel7.StylePriority.UseBorders = False
        Me.XrPanel7.StylePriority.UseBorderWidth = False
        '
        'XrLabel9
        '
        Me.XrLabel9.Angle = 90.0!
        Me.XrLabel9.BackColor = System.Drawing.Color.Gainsboro
        Me.XrLabel9.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel9.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel9.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel9.LocationFloat = New DevExpress.Utils.PointFloat(1072.878!, 0.0!)
        Me.XrLabel9.Name = "XrLabel9"
        Me.XrLabel9.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 5, 5, 5, 100.0!)
        Me.XrLabel9.SizeF = New System.Drawing.SizeF(51.87195!, 92.67641!)
        Me.XrLabel9.StylePriority.UseBackColor = False
        Me.XrLabel9.StylePriority.UseBorderColor = False
        Me.XrLabel9.StylePriority.UseBorders = False
        Me.XrLabel9.StylePriority.UseFont = False
        Me.XrLabel9.StylePriority.UseForeColor = False
        Me.XrLabel9.StylePriority.UsePadding = False
        Me.XrLabel9.StylePriority.UseTextAlignment = False
        Me.XrLabel9.Text = "مشخصات فروشنده"
        Me.XrLabel9.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'address
        '
        Me.address.BorderColor = System.Drawing.Color.DimGray
        Me.address.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.address.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.address.LocationFloat = New DevExpress.Utils.PointFloat(241.0443!, 64.13475!)
        Me.address.Multiline = True
        Me.address.Name = "address"
        Me.address.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.address.SizeF = New System.Drawing.SizeF(771.6825!, 28.54166!)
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
        Me.XrLabel58.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel58.LocationFloat = New DevExpress.Utils.PointFloat(128.5805!, 62.99995!)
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
        'tel
        '
        Me.tel.BorderColor = System.Drawing.Color.DimGray
        Me.tel.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.tel.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.tel.LocationFloat = New DevExpress.Utils.PointFloat(7.676301!, 62.08708!)
        Me.tel.Name = "tel"
        Me.tel.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.tel.SizeF = New System.Drawing.SizeF(118.9042!, 28.54166!)
        Me.tel.StylePriority.UseBackColor = False
        Me.tel.StylePriority.UseBorderColor = False
        Me.tel.StylePriority.UseBorders = False
        Me.tel.StylePriority.UseFont = False
        Me.tel.StylePriority.UseForeColor = False
        Me.tel.StylePriority.UseTextAlignment = False
        Me.tel.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'shahr
        '
        Me.shahr.BorderColor = System.Drawing.Color.DimGray
        Me.shahr.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.shahr.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.shahr.LocationFloat = New DevExpress.Utils.PointFloat(9.499969!, 33.08709!)
        Me.shahr.Name = "shahr"
        Me.shahr.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.shahr.SizeF = New System.Drawing.SizeF(178.7998!, 28.54166!)
        Me.shahr.StylePriority.UseBackColor = False
        Me.shahr.StylePriority.UseBorderColor = False
        Me.shahr.StylePriority.UseBorders = False
        Me.shahr.StylePriority.UseFont = False
        Me.shahr.StylePriority.UseForeColor = False
        Me.shahr.StylePriority.UseTextAlignment = False
        Me.shahr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel57
        '
        Me.XrLabel57.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel57.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel57.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel57.LocationFloat = New DevExpress.Utils.PointFloat(190.2997!, 32.59307!)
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
        'kod_posti
        '
        Me.kod_posti.BorderColor = System.Drawing.Color.DimGray
        Me.kod_posti.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.kod_posti.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.kod_posti.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.kod_posti.LocationFloat = New DevExpress.Utils.PointFloat(361.4897!, 35.08707!)
        Me.kod_posti.Name = "kod_posti"
        Me.kod_posti.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.kod_posti.SizeF = New System.Drawing.SizeF(134.7526!, 28.5417!)
        Me.kod_posti.StylePriority.UseBackColor = False
        Me.kod_posti.StylePriority.UseBorderColor = False
        Me.kod_posti.StylePriority.UseBorderDashStyle = False
        Me.kod_posti.StylePriority.UseBorders = False
        Me.kod_posti.StylePriority.UseFont = False
        Me.kod_posti.StylePriority.UseForeColor = False
        Me.kod_posti.StylePriority.UseTextAlignment = False
        Me.kod_posti.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel55
        '
        Me.XrLabel55.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel55.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel55.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel55.LocationFloat = New DevExpress.Utils.PointFloat(496.2424!, 35.59305!)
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
        Me.sh_eghtesadi.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.sh_eghtesadi.LocationFloat = New DevExpress.Utils.PointFloat(389.8929!, 6.087059!)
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
        Me.sh_eghtesadi.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel53
        '
        Me.XrLabel53.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel53.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel53.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel53.LocationFloat = New DevExpress.Utils.PointFloat(501.0791!, 5.593048!)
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
        Me.XrLabel50.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel50.LocationFloat = New DevExpress.Utils.PointFloat(1020.138!, 62.99995!)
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
        Me.XrLabel48.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel48.LocationFloat = New DevExpress.Utils.PointFloat(121.5805!, 5.415081!)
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
        Me.sh_sabt_meli.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.sh_sabt_meli.LocationFloat = New DevExpress.Utils.PointFloat(8.000001!, 5.909149!)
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
        Me.sh_sabt_meli.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel43
        '
        Me.XrLabel43.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel43.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel43.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel43.LocationFloat = New DevExpress.Utils.PointFloat(987.879!, 34.4151!)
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
        Me.ostan.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.ostan.LocationFloat = New DevExpress.Utils.PointFloat(710.3469!, 34.90918!)
        Me.ostan.Name = "ostan"
        Me.ostan.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.ostan.SizeF = New System.Drawing.SizeF(270.5318!, 28.54167!)
        Me.ostan.StylePriority.UseBackColor = False
        Me.ostan.StylePriority.UseBorderColor = False
        Me.ostan.StylePriority.UseBorders = False
        Me.ostan.StylePriority.UseFont = False
        Me.ostan.StylePriority.UseForeColor = False
        Me.ostan.StylePriority.UseTextAlignment = False
        Me.ostan.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'kharidar
        '
        Me.kharidar.BorderColor = System.Drawing.Color.DimGray
        Me.kharidar.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.kharidar.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.kharidar.LocationFloat = New DevExpress.Utils.PointFloat(593.6489!, 5.500031!)
        Me.kharidar.Multiline = True
        Me.kharidar.Name = "kharidar"
        Me.kharidar.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.kharidar.SizeF = New System.Drawing.SizeF(317.6493!, 28.54163!)
        Me.kharidar.StylePriority.UseBackColor = False
        Me.kharidar.StylePriority.UseBorderColor = False
        Me.kharidar.StylePriority.UseBorders = False
        Me.kharidar.StylePriority.UseFont = False
        Me.kharidar.StylePriority.UseForeColor = False
        Me.kharidar.StylePriority.UseTextAlignment = False
        Me.kharidar.Text = "kharidar"
        Me.kharidar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel47
        '
        Me.XrLabel47.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel47.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel47.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel47.LocationFloat = New DevExpress.Utils.PointFloat(908.2982!, 5.005951!)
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
        Me.XrPanel6.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrPanel6.Borders = CType(((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom) _
            Or DevExpress.XtraPrinting.BorderSide.None), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel6.BorderWidth = 1
        Me.XrPanel6.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel1, Me.XrLabel2, Me.froshandeh_tel, Me.froshandeh_shahr, Me.XrLabel32, Me.froshandeh_kod_posti, Me.XrLabel34, Me.froshandeh_eghtesadi, Me.XrLabel36, Me.XrLabel37, Me.froshandeh_adres, Me.XrLabel39, Me.froshandeh_meli, Me.XrLabel62, Me.froshandeh_ostan, Me.nam_froshandeh, Me.XrLabel66})
        Me.XrPanel6.LocationFloat = New DevExpress.Utils.PointFloat(3.75!, 164.6279!)
        Me.XrPanel6.Name = "XrPanel6"
        Me.XrPanel6.SizeF = New System.Drawing.SizeF(1130.0!, 102.9619!)
        Me.XrPanel6.StylePriority.UseBorderDashStyle = False
        Me.XrPanel6.StylePriority.UseBorders = False
        Me.XrPanel6.StylePriority.UseBorderWidth = False
        '
        'XrLabel1
        '
        Me.XrLabel1.Angle = 90.0!
        Me.XrLabel1.BackColor = System.Drawing.Color.Gainsboro
        Me.XrLabel1.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel1.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.None), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel1.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel1.LocationFloat = New DevExpress.Utils.PointFloat(1074.378!, 5.005951!)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(7, 7, 7, 7, 100.0!)
        Me.XrLabel1.SizeF = New System.Drawing.SizeF(52.58289!, 92.96179!)
        Me.XrLabel1.StylePriority.UseBackColor = False
        Me.XrLabel1.StylePriority.UseBorderColor = False
        Me.XrLabel1.StylePriority.UseBorders = False
        Me.XrLabel1.StylePriority.UseFont = False
        Me.XrLabel1.StylePriority.UseForeColor = False
        Me.XrLabel1.StylePriority.UsePadding = False
        Me.XrLabel1.StylePriority.UseTextAlignment = False
        Me.XrLabel1.Text = "مشخصات  مشتری"
        Me.XrLabel1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel2
        '
        Me.XrLabel2.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel2.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel2.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel2.LocationFloat = New DevExpress.Utils.PointFloat(125.5805!, 62.59308!)
        Me.XrLabel2.Name = "XrLabel2"
        Me.XrLabel2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel2.SizeF = New System.Drawing.SizeF(112.6618!, 28.54166!)
        Me.XrLabel2.StylePriority.UseBackColor = False
        Me.XrLabel2.StylePriority.UseBorderColor = False
        Me.XrLabel2.StylePriority.UseBorders = False
        Me.XrLabel2.StylePriority.UseFont = False
        Me.XrLabel2.StylePriority.UseForeColor = False
        Me.XrLabel2.StylePriority.UseTextAlignment = False
        Me.XrLabel2.Text = ": شماره تلفن / نمابر"
        Me.XrLabel2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'froshandeh_tel
        '
        Me.froshandeh_tel.BorderColor = System.Drawing.Color.DimGray
        Me.froshandeh_tel.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.froshandeh_tel.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.froshandeh_tel.LocationFloat = New DevExpress.Utils.PointFloat(4.676301!, 63.08713!)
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
        Me.froshandeh_shahr.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.froshandeh_shahr.LocationFloat = New DevExpress.Utils.PointFloat(7.999998!, 34.45081!)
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
        Me.XrLabel32.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel32.LocationFloat = New DevExpress.Utils.PointFloat(187.2997!, 32.59308!)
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
        Me.froshandeh_kod_posti.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.froshandeh_kod_posti.LocationFloat = New DevExpress.Utils.PointFloat(394.598!, 35.08707!)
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
        Me.XrLabel34.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel34.LocationFloat = New DevExpress.Utils.PointFloat(499.0632!, 35.59305!)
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
        Me.froshandeh_eghtesadi.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.froshandeh_eghtesadi.LocationFloat = New DevExpress.Utils.PointFloat(396.7138!, 6.087078!)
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
        Me.XrLabel36.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel36.LocationFloat = New DevExpress.Utils.PointFloat(507.9!, 5.59304!)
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
        Me.XrLabel37.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel37.LocationFloat = New DevExpress.Utils.PointFloat(1022.493!, 63.08713!)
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
        Me.froshandeh_adres.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.froshandeh_adres.LocationFloat = New DevExpress.Utils.PointFloat(246.4833!, 64.1347!)
        Me.froshandeh_adres.Name = "froshandeh_adres"
        Me.froshandeh_adres.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.froshandeh_adres.SizeF = New System.Drawing.SizeF(771.0099!, 26.31609!)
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
        Me.XrLabel39.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel39.LocationFloat = New DevExpress.Utils.PointFloat(118.5805!, 5.415112!)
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
        Me.froshandeh_meli.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.froshandeh_meli.LocationFloat = New DevExpress.Utils.PointFloat(4.676301!, 5.909111!)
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
        Me.XrLabel62.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel62.LocationFloat = New DevExpress.Utils.PointFloat(991.2349!, 35.59305!)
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
        Me.froshandeh_ostan.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.froshandeh_ostan.LocationFloat = New DevExpress.Utils.PointFloat(785.4098!, 34.90915!)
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
        Me.nam_froshandeh.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.nam_froshandeh.LocationFloat = New DevExpress.Utils.PointFloat(597.0046!, 6.08707!)
        Me.nam_froshandeh.Multiline = True
        Me.nam_froshandeh.Name = "nam_froshandeh"
        Me.nam_froshandeh.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.nam_froshandeh.SizeF = New System.Drawing.SizeF(315.6494!, 27.46056!)
        Me.nam_froshandeh.StylePriority.UseBackColor = False
        Me.nam_froshandeh.StylePriority.UseBorderColor = False
        Me.nam_froshandeh.StylePriority.UseBorders = False
        Me.nam_froshandeh.StylePriority.UseFont = False
        Me.nam_froshandeh.StylePriority.UseForeColor = False
        Me.nam_froshandeh.StylePriority.UseTextAlignment = False
        Me.nam_froshandeh.Text = "سعید نمونه"
        Me.nam_froshandeh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel66
        '
        Me.XrLabel66.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel66.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel66.Font = New System.Drawing.Font("B Zar", 12.0!)
        Me.XrLabel66.LocationFloat = New DevExpress.Utils.PointFloat(909.6539!, 5.005951!)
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
        'print_faktor_kharid_marjoei_as_frosh
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.PageHeaderBand1, Me.TopMarginBand1, Me.BottomMarginBand1, Me.ReportFooter, Me.PageFooter})
        Me.CalculatedFields.AddRange(New DevExpress.XtraReports.UI.CalculatedField() {Me.CalculatedField1, Me.CalculatedField2})
        Me.FormattingRuleSheet.AddRange(New DevExpress.XtraReports.UI.FormattingRule() {Me.FormattingRule1})
        Me.Margins = New System.Drawing.Printing.Margins(15, 14, 15, 15)
        Me.PageHeight = 1654
        Me.PageWidth = 1169
        Me.PaperKind = System.Drawing.Printing.PaperKind.A3
        Me.ReportPrintOptions.DetailCountAtDesignTime = 1
        Me.StyleSheet.AddRange(New DevExpress.XtraReports.UI.XRControlStyle() {Me.Header, Me.TableHeader, Me.OddStyle, Me.EvenStyle, Me.Lines, Me.FooterLine, Me.Title, Me.FieldCaption, Me.PageInfo, Me.DataField})
        Me.Version = "13.1"
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
