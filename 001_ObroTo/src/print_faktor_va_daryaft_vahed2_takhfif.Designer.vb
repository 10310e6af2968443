Imports DevExpress.XtraReports.UI
Partial Public Class print_faktor_va_daryaft_vahed2_takhfif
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
        Dim XrSummary7 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Me.OddStyle = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.EvenStyle = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.TableHeader = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.FooterLine = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.Lines = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.m_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.m_joz = New DevExpress.XtraReports.UI.XRLabel()
        Me.meghdar = New DevExpress.XtraReports.UI.XRLabel()
        Me.ril_nakhales = New DevExpress.XtraReports.UI.XRLabel()
        Me.fi = New DevExpress.XtraReports.UI.XRLabel()
        Me.row_text = New DevExpress.XtraReports.UI.XRLabel()
        Me.nam_kala = New DevExpress.XtraReports.UI.XRLabel()
        Me.ril_khales = New DevExpress.XtraReports.UI.XRLabel()
        Me.takhfif = New DevExpress.XtraReports.UI.XRLabel()
        Me.Header = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.PageHeaderBand1 = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.XrPanel1 = New DevExpress.XtraReports.UI.XRPanel()
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel21 = New DevExpress.XtraReports.UI.XRLabel()
        Me.saat = New DevExpress.XtraReports.UI.XRLabel()
        Me.hamrah = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPanel3 = New DevExpress.XtraReports.UI.XRPanel()
        Me.kharidar = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel18 = New DevExpress.XtraReports.UI.XRLabel()
        Me.adres_kharidar = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel17 = New DevExpress.XtraReports.UI.XRLabel()
        Me.sharh_faaliat = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel5 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel4 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel16 = New DevExpress.XtraReports.UI.XRLabel()
        Me.name_sherkat = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel12 = New DevExpress.XtraReports.UI.XRLabel()
        Me.arm = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.XrTable1 = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow3 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell19 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell9 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.واحد = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell7 = New DevExpress.XtraReports.UI.XRTableCell()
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
        Me.j_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.j_takhfif = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_meghdar = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel8 = New DevExpress.XtraReports.UI.XRLabel()
        Me.mant = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_joze = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel28 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel29 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel11 = New DevExpress.XtraReports.UI.XRLabel()
        Me.labe_daryaft = New DevExpress.XtraReports.UI.XRLabel()
        Me.daryaft = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel19 = New DevExpress.XtraReports.UI.XRLabel()
        Me.adres = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel7 = New DevExpress.XtraReports.UI.XRLabel()
        Me.bed_bes_ghabl = New DevExpress.XtraReports.UI.XRLabel()
        Me.FormattingRule1 = New DevExpress.XtraReports.UI.FormattingRule()
        Me.mandeh = New DevExpress.XtraReports.UI.XRLabel()
        Me.daryaft_pardakht_emroz = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel13 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel22 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel14 = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_tedad_kol = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel20 = New DevExpress.XtraReports.UI.XRLabel()
        Me.jam_horof = New DevExpress.XtraReports.UI.XRLabel()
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
        Me.Detail.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.m_kol, Me.m_joz, Me.meghdar, Me.ril_nakhales, Me.fi, Me.row_text, Me.nam_kala, Me.ril_khales, Me.takhfif})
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
        'm_kol
        '
        Me.m_kol.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.m_kol.BorderWidth = 1
        Me.m_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.m2_kol", "{0:#,#}")})
        Me.m_kol.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.m_kol.ForeColor = System.Drawing.Color.Black
        Me.m_kol.LocationFloat = New DevExpress.Utils.PointFloat(459.5833!, 0.0!)
        Me.m_kol.Name = "m_kol"
        Me.m_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.m_kol.SizeF = New System.Drawing.SizeF(46.875!, 33.87502!)
        Me.m_kol.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.m_joz.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.m_joz.BorderWidth = 1
        Me.m_joz.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.m2_joz", "{0:#,#}")})
        Me.m_joz.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.m_joz.ForeColor = System.Drawing.Color.Black
        Me.m_joz.LocationFloat = New DevExpress.Utils.PointFloat(411.5806!, 0.1249949!)
        Me.m_joz.Name = "m_joz"
        Me.m_joz.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.m_joz.SizeF = New System.Drawing.SizeF(48.00278!, 33.87502!)
        Me.m_joz.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.meghdar.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.meghdar.BorderWidth = 1
        Me.meghdar.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.meghdar", "{0:#,#}")})
        Me.meghdar.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.meghdar.ForeColor = System.Drawing.Color.Black
        Me.meghdar.LocationFloat = New DevExpress.Utils.PointFloat(358.5417!, 0.1249949!)
        Me.meghdar.Name = "meghdar"
        Me.meghdar.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.meghdar.SizeF = New System.Drawing.SizeF(53.03891!, 33.87502!)
        Me.meghdar.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.ril_nakhales.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.ril_nakhales.BorderWidth = 1
        Me.ril_nakhales.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.arzesh_kol", "{0:#,#}")})
        Me.ril_nakhales.Font = New System.Drawing.Font("B Compset", 11.0!, System.Drawing.FontStyle.Bold)
        Me.ril_nakhales.ForeColor = System.Drawing.Color.Black
        Me.ril_nakhales.LocationFloat = New DevExpress.Utils.PointFloat(190.4167!, 0.0!)
        Me.ril_nakhales.Name = "ril_nakhales"
        Me.ril_nakhales.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.ril_nakhales.SizeF = New System.Drawing.SizeF(99.16641!, 33.87502!)
        Me.ril_nakhales.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.ril_nakhales.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'fi
        '
        Me.fi.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fi.BorderWidth = 1
        Me.fi.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.fi_frosh", "{0:#,#}")})
        Me.fi.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fi.ForeColor = System.Drawing.Color.Black
        Me.fi.LocationFloat = New DevExpress.Utils.PointFloat(289.583!, 0.0!)
        Me.fi.Name = "fi"
        Me.fi.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.fi.SizeF = New System.Drawing.SizeF(68.95865!, 33.87502!)
        Me.fi.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.fi.StylePriority.UseBackColor = False
        Me.fi.StylePriority.UseBorderColor = False
        Me.fi.StylePriority.UseBorders = False
        Me.fi.StylePriority.UseBorderWidth = False
        Me.fi.StylePriority.UseFont = False
        Me.fi.StylePriority.UseForeColor = False
        Me.fi.StylePriority.UsePadding = False
        Me.fi.StylePriority.UseTextAlignment = False
        Me.fi.Text = "XrLabel9"
        Me.fi.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'row_text
        '
        Me.row_text.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.row_text.BorderWidth = 1
        Me.row_text.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.row_text.ForeColor = System.Drawing.Color.Black
        Me.row_text.LocationFloat = New DevExpress.Utils.PointFloat(727.4583!, 3.178914E-05!)
        Me.row_text.Name = "row_text"
        Me.row_text.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.row_text.SizeF = New System.Drawing.SizeF(37.54156!, 33.87501!)
        Me.row_text.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.row_text.StylePriority.UseBackColor = False
        Me.row_text.StylePriority.UseBorderColor = False
        Me.row_text.StylePriority.UseBorders = False
        Me.row_text.StylePriority.UseBorderWidth = False
        Me.row_text.StylePriority.UseFont = False
        Me.row_text.StylePriority.UseForeColor = False
        Me.row_text.StylePriority.UsePadding = False
        Me.row_text.StylePriority.UseTextAlignment = False
        XrSummary1.Func = DevExpress.XtraReports.UI.SummaryFunc.RecordNumber
        Me.row_text.Summary = XrSummary1
        Me.row_text.Text = "1"
        Me.row_text.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'nam_kala
        '
        Me.nam_kala.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.nam_kala.BorderWidth = 1
        Me.nam_kala.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.kala_name")})
        Me.nam_kala.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.nam_kala.KeepTogether = True
        Me.nam_kala.LocationFloat = New DevExpress.Utils.PointFloat(506.4583!, 0.0!)
        Me.nam_kala.Name = "nam_kala"
        Me.nam_kala.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.nam_kala.SizeF = New System.Drawing.SizeF(221.0!, 33.87502!)
        Me.nam_kala.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.ril_khales.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.ril_khales.BorderWidth = 1
        Me.ril_khales.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.mandeh", "{0:#,#}")})
        Me.ril_khales.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ril_khales.ForeColor = System.Drawing.Color.Black
        Me.ril_khales.LocationFloat = New DevExpress.Utils.PointFloat(0.499981!, 0.0!)
        Me.ril_khales.Multiline = True
        Me.ril_khales.Name = "ril_khales"
        Me.ril_khales.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.ril_khales.SizeF = New System.Drawing.SizeF(119.5!, 33.87502!)
        Me.ril_khales.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.takhfif.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.takhfif.BorderWidth = 1
        Me.takhfif.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.takhfif", "{0:#,#}")})
        Me.takhfif.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.takhfif.ForeColor = System.Drawing.Color.Black
        Me.takhfif.LocationFloat = New DevExpress.Utils.PointFloat(120.0!, 0.0!)
        Me.takhfif.Name = "takhfif"
        Me.takhfif.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.takhfif.SizeF = New System.Drawing.SizeF(70.41669!, 33.87502!)
        Me.takhfif.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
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
        Me.PageHeaderBand1.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.PageHeaderBand1.BorderWidth = 1
        Me.PageHeaderBand1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPanel1, Me.XrTable1})
        Me.PageHeaderBand1.HeightF = 186.5001!
        Me.PageHeaderBand1.Name = "PageHeaderBand1"
        Me.PageHeaderBand1.StylePriority.UseBorders = False
        Me.PageHeaderBand1.StylePriority.UseBorderWidth = False
        '
        'XrPanel1
        '
        Me.XrPanel1.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Double
        Me.XrPanel1.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel1.BorderWidth = 3
        Me.XrPanel1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel1, Me.XrLabel21, Me.saat, Me.hamrah, Me.XrPanel3, Me.sharh_faaliat, Me.XrLabel5, Me.XrLabel4, Me.XrLabel16, Me.name_sherkat, Me.XrLabel12, Me.arm})
        Me.XrPanel1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.XrPanel1.Name = "XrPanel1"
        Me.XrPanel1.SizeF = New System.Drawing.SizeF(765.0!, 132.2917!)
        Me.XrPanel1.StylePriority.UseBorderDashStyle = False
        Me.XrPanel1.StylePriority.UseBorders = False
        Me.XrPanel1.StylePriority.UseBorderWidth = False
        '
        'XrLabel1
        '
        Me.XrLabel1.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel1.BorderWidth = 2
        Me.XrLabel1.CanGrow = False
        Me.XrLabel1.Font = New System.Drawing.Font("B Majid Shadow", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel1.ForeColor = System.Drawing.Color.Black
        Me.XrLabel1.LocationFloat = New DevExpress.Utils.PointFloat(286.5417!, 49.0!)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel1.SizeF = New System.Drawing.SizeF(125.0389!, 30.54166!)
        Me.XrLabel1.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.XrLabel1.StylePriority.UseBackColor = False
        Me.XrLabel1.StylePriority.UseBorderColor = False
        Me.XrLabel1.StylePriority.UseBorders = False
        Me.XrLabel1.StylePriority.UseBorderWidth = False
        Me.XrLabel1.StylePriority.UseFont = False
        Me.XrLabel1.StylePriority.UseForeColor = False
        Me.XrLabel1.StylePriority.UsePadding = False
        Me.XrLabel1.StylePriority.UseTextAlignment = False
        Me.XrLabel1.Text = "فاکتور فروش"
        Me.XrLabel1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'XrLabel21
        '
        Me.XrLabel21.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel21.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel21.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel21.LocationFloat = New DevExpress.Utils.PointFloat(708.8788!, 57.95831!)
        Me.XrLabel21.Name = "XrLabel21"
        Me.XrLabel21.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel21.SizeF = New System.Drawing.SizeF(45.71106!, 28.54166!)
        Me.XrLabel21.StylePriority.UseBackColor = False
        Me.XrLabel21.StylePriority.UseBorderColor = False
        Me.XrLabel21.StylePriority.UseBorders = False
        Me.XrLabel21.StylePriority.UseFont = False
        Me.XrLabel21.StylePriority.UseForeColor = False
        Me.XrLabel21.StylePriority.UseTextAlignment = False
        Me.XrLabel21.Text = ": ساعت"
        Me.XrLabel21.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'saat
        '
        Me.saat.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.saat.BorderWidth = 2
        Me.saat.CanGrow = False
        Me.saat.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.saat.ForeColor = System.Drawing.Color.Black
        Me.saat.LocationFloat = New DevExpress.Utils.PointFloat(593.2982!, 59.95832!)
        Me.saat.Name = "saat"
        Me.saat.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.saat.SizeF = New System.Drawing.SizeF(113.5806!, 30.54166!)
        Me.saat.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.saat.StylePriority.UseBackColor = False
        Me.saat.StylePriority.UseBorderColor = False
        Me.saat.StylePriority.UseBorders = False
        Me.saat.StylePriority.UseBorderWidth = False
        Me.saat.StylePriority.UseFont = False
        Me.saat.StylePriority.UseForeColor = False
        Me.saat.StylePriority.UsePadding = False
        Me.saat.StylePriority.UseTextAlignment = False
        Me.saat.Text = "XrLabel12"
        Me.saat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'hamrah
        '
        Me.hamrah.BorderColor = System.Drawing.Color.DimGray
        Me.hamrah.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.hamrah.BorderWidth = 0
        Me.hamrah.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hamrah.LocationFloat = New DevExpress.Utils.PointFloat(397.5!, 99.0!)
        Me.hamrah.Name = "hamrah"
        Me.hamrah.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hamrah.SizeF = New System.Drawing.SizeF(97.19427!, 16.45834!)
        Me.hamrah.StylePriority.UseBackColor = False
        Me.hamrah.StylePriority.UseBorderColor = False
        Me.hamrah.StylePriority.UseBorders = False
        Me.hamrah.StylePriority.UseBorderWidth = False
        Me.hamrah.StylePriority.UseFont = False
        Me.hamrah.StylePriority.UseForeColor = False
        Me.hamrah.StylePriority.UseTextAlignment = False
        Me.hamrah.Text = "09100000000"
        Me.hamrah.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrPanel3
        '
        Me.XrPanel3.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrPanel3.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel3.BorderWidth = 1
        Me.XrPanel3.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.kharidar, Me.XrLabel18, Me.adres_kharidar, Me.XrLabel17})
        Me.XrPanel3.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 93.0!)
        Me.XrPanel3.Name = "XrPanel3"
        Me.XrPanel3.SizeF = New System.Drawing.SizeF(765.0!, 36.45834!)
        Me.XrPanel3.StylePriority.UseBorderDashStyle = False
        Me.XrPanel3.StylePriority.UseBorders = False
        Me.XrPanel3.StylePriority.UseBorderWidth = False
        '
        'kharidar
        '
        Me.kharidar.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.kharidar.BorderWidth = 2
        Me.kharidar.CanGrow = False
        Me.kharidar.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.kharidar.ForeColor = System.Drawing.Color.Black
        Me.kharidar.LocationFloat = New DevExpress.Utils.PointFloat(402.4859!, 3.500006!)
        Me.kharidar.Name = "kharidar"
        Me.kharidar.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.kharidar.SizeF = New System.Drawing.SizeF(295.9679!, 30.54166!)
        Me.kharidar.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.kharidar.StylePriority.UseBackColor = False
        Me.kharidar.StylePriority.UseBorderColor = False
        Me.kharidar.StylePriority.UseBorders = False
        Me.kharidar.StylePriority.UseBorderWidth = False
        Me.kharidar.StylePriority.UseFont = False
        Me.kharidar.StylePriority.UseForeColor = False
        Me.kharidar.StylePriority.UsePadding = False
        Me.kharidar.StylePriority.UseTextAlignment = False
        Me.kharidar.Text = "kharidar"
        Me.kharidar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'XrLabel18
        '
        Me.XrLabel18.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel18.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel18.LocationFloat = New DevExpress.Utils.PointFloat(342.9442!, 4.499983!)
        Me.XrLabel18.Name = "XrLabel18"
        Me.XrLabel18.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel18.SizeF = New System.Drawing.SizeF(55.29163!, 28.54167!)
        Me.XrLabel18.StylePriority.UseBackColor = False
        Me.XrLabel18.StylePriority.UseBorderColor = False
        Me.XrLabel18.StylePriority.UseBorders = False
        Me.XrLabel18.StylePriority.UseFont = False
        Me.XrLabel18.StylePriority.UseForeColor = False
        Me.XrLabel18.StylePriority.UseTextAlignment = False
        Me.XrLabel18.Text = " : آدرس"
        Me.XrLabel18.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'adres_kharidar
        '
        Me.adres_kharidar.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.adres_kharidar.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.adres_kharidar.BorderWidth = 2
        Me.adres_kharidar.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.adres_kharidar.ForeColor = System.Drawing.Color.Black
        Me.adres_kharidar.LocationFloat = New DevExpress.Utils.PointFloat(6.499969!, 5.499975!)
        Me.adres_kharidar.Name = "adres_kharidar"
        Me.adres_kharidar.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.adres_kharidar.SizeF = New System.Drawing.SizeF(333.6943!, 30.00002!)
        Me.adres_kharidar.StyleName = "Title"
        Me.adres_kharidar.StylePriority.UseBackColor = False
        Me.adres_kharidar.StylePriority.UseBorderColor = False
        Me.adres_kharidar.StylePriority.UseBorderDashStyle = False
        Me.adres_kharidar.StylePriority.UseBorders = False
        Me.adres_kharidar.StylePriority.UseBorderWidth = False
        Me.adres_kharidar.StylePriority.UseFont = False
        Me.adres_kharidar.StylePriority.UseForeColor = False
        Me.adres_kharidar.StylePriority.UseTextAlignment = False
        Me.adres_kharidar.Text = "09100000001"
        Me.adres_kharidar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel17
        '
        Me.XrLabel17.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel17.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel17.LocationFloat = New DevExpress.Utils.PointFloat(702.3789!, 4.499975!)
        Me.XrLabel17.Name = "XrLabel17"
        Me.XrLabel17.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel17.SizeF = New System.Drawing.SizeF(56.12109!, 28.54167!)
        Me.XrLabel17.StylePriority.UseBackColor = False
        Me.XrLabel17.StylePriority.UseBorderColor = False
        Me.XrLabel17.StylePriority.UseBorders = False
        Me.XrLabel17.StylePriority.UseFont = False
        Me.XrLabel17.StylePriority.UseForeColor = False
        Me.XrLabel17.StylePriority.UseTextAlignment = False
        Me.XrLabel17.Text = ": خریدار "
        Me.XrLabel17.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'sharh_faaliat
        '
        Me.sharh_faaliat.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.sharh_faaliat.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.sharh_faaliat.BorderWidth = 2
        Me.sharh_faaliat.Font = New System.Drawing.Font("B Compset", 10.0!, System.Drawing.FontStyle.Bold)
        Me.sharh_faaliat.ForeColor = System.Drawing.Color.Black
        Me.sharh_faaliat.LocationFloat = New DevExpress.Utils.PointFloat(175.0443!, 31.93749!)
        Me.sharh_faaliat.Name = "sharh_faaliat"
        Me.sharh_faaliat.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.sharh_faaliat.SizeF = New System.Drawing.SizeF(345.839!, 17.54162!)
        Me.sharh_faaliat.StyleName = "Title"
        Me.sharh_faaliat.StylePriority.UseBackColor = False
        Me.sharh_faaliat.StylePriority.UseBorderColor = False
        Me.sharh_faaliat.StylePriority.UseBorderDashStyle = False
        Me.sharh_faaliat.StylePriority.UseBorders = False
        Me.sharh_faaliat.StylePriority.UseBorderWidth = False
        Me.sharh_faaliat.StylePriority.UseFont = False
        Me.sharh_faaliat.StylePriority.UseForeColor = False
        Me.sharh_faaliat.StylePriority.UseTextAlignment = False
        Me.sharh_faaliat.Text = "نمایندگی لوازم  جنرال در تهران"
        Me.sharh_faaliat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomCenter
        '
        'XrLabel5
        '
        Me.XrLabel5.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel5.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel5.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel5.LocationFloat = New DevExpress.Utils.PointFloat(708.8789!, 5.395821!)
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
        Me.XrLabel4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.tarikh_frosh")})
        Me.XrLabel4.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel4.ForeColor = System.Drawing.Color.Black
        Me.XrLabel4.LocationFloat = New DevExpress.Utils.PointFloat(593.2983!, 5.395821!)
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
        Me.XrLabel16.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel16.LocationFloat = New DevExpress.Utils.PointFloat(708.8788!, 32.39578!)
        Me.XrLabel16.Name = "XrLabel16"
        Me.XrLabel16.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel16.SizeF = New System.Drawing.SizeF(45.71106!, 28.54166!)
        Me.XrLabel16.StylePriority.UseBackColor = False
        Me.XrLabel16.StylePriority.UseBorderColor = False
        Me.XrLabel16.StylePriority.UseBorders = False
        Me.XrLabel16.StylePriority.UseFont = False
        Me.XrLabel16.StylePriority.UseForeColor = False
        Me.XrLabel16.StylePriority.UseTextAlignment = False
        Me.XrLabel16.Text = " : شماره"
        Me.XrLabel16.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'name_sherkat
        '
        Me.name_sherkat.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.name_sherkat.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.name_sherkat.BorderWidth = 2
        Me.name_sherkat.Font = New System.Drawing.Font("B Titr", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.name_sherkat.ForeColor = System.Drawing.Color.Black
        Me.name_sherkat.LocationFloat = New DevExpress.Utils.PointFloat(175.0443!, 2.0!)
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
        Me.name_sherkat.Text = "نام فروشگاه"
        Me.name_sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomCenter
        '
        'XrLabel12
        '
        Me.XrLabel12.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel12.BorderWidth = 2
        Me.XrLabel12.CanGrow = False
        Me.XrLabel12.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.frosh_shomareh_factor")})
        Me.XrLabel12.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel12.ForeColor = System.Drawing.Color.Black
        Me.XrLabel12.LocationFloat = New DevExpress.Utils.PointFloat(593.2983!, 32.39579!)
        Me.XrLabel12.Name = "XrLabel12"
        Me.XrLabel12.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel12.SizeF = New System.Drawing.SizeF(113.5806!, 30.54166!)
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
        'arm
        '
        Me.arm.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.arm.LocationFloat = New DevExpress.Utils.PointFloat(34.74994!, 2.000005!)
        Me.arm.Name = "arm"
        Me.arm.SizeF = New System.Drawing.SizeF(98.54167!, 79.58334!)
        Me.arm.Sizing = DevExpress.XtraPrinting.ImageSizeMode.StretchImage
        Me.arm.StylePriority.UseBorders = False
        '
        'XrTable1
        '
        Me.XrTable1.AnchorVertical = DevExpress.XtraReports.UI.VerticalAnchorStyles.Bottom
        Me.XrTable1.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Double
        Me.XrTable1.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTable1.BorderWidth = 3
        Me.XrTable1.Font = New System.Drawing.Font("B Compset", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrTable1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 136.5001!)
        Me.XrTable1.Name = "XrTable1"
        Me.XrTable1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow3})
        Me.XrTable1.SizeF = New System.Drawing.SizeF(764.9999!, 50.0!)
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
        Me.XrTableRow3.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell19, Me.XrTableCell9, Me.واحد, Me.XrTableCell7, Me.XrTableCell15, Me.XrTableCell14, Me.XrTableCell12, Me.XrTableCell8, Me.XrTableCell13})
        Me.XrTableRow3.Name = "XrTableRow3"
        Me.XrTableRow3.Weight = 1.0R
        '
        'XrTableCell19
        '
        Me.XrTableCell19.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell19.BorderWidth = 3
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
        Me.XrTableCell19.Weight = 13.62779353016323R
        '
        'XrTableCell9
        '
        Me.XrTableCell9.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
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
        Me.XrTableCell9.Weight = 7.996865649679954R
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
        Me.واحد.Weight = 11.261828622963964R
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
        Me.XrTableCell7.Weight = 7.8312820044453115R
        '
        'XrTableCell15
        '
        Me.XrTableCell15.CanGrow = False
        Me.XrTableCell15.Name = "XrTableCell15"
        Me.XrTableCell15.StylePriority.UseTextAlignment = False
        Me.XrTableCell15.Text = "مقدار"
        Me.XrTableCell15.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell15.Weight = 6.023361127667406R
        '
        'XrTableCell14
        '
        Me.XrTableCell14.CanGrow = False
        Me.XrTableCell14.Font = New System.Drawing.Font("B Compset", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell14.Multiline = True
        Me.XrTableCell14.Name = "XrTableCell14"
        Me.XrTableCell14.StylePriority.UseFont = False
        Me.XrTableCell14.StylePriority.UseTextAlignment = False
        Me.XrTableCell14.Text = "تعداد" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "جزء"
        Me.XrTableCell14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell14.Weight = 5.451429463833341R
        '
        'XrTableCell12
        '
        Me.XrTableCell12.CanGrow = False
        Me.XrTableCell12.Font = New System.Drawing.Font("B Compset", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XrTableCell12.Multiline = True
        Me.XrTableCell12.Name = "XrTableCell12"
        Me.XrTableCell12.StylePriority.UseFont = False
        Me.XrTableCell12.StylePriority.UseTextAlignment = False
        Me.XrTableCell12.Text = "تعداد" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "کل"
        Me.XrTableCell12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrTableCell12.Weight = 5.32335698937888R
        '
        'XrTableCell8
        '
        Me.XrTableCell8.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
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
        Me.XrTableCell8.Weight = 25.097848934248358R
        '
        'XrTableCell13
        '
        Me.XrTableCell13.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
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
        Me.XrTableCell13.Weight = 4.263405609220916R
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
        Me.TopMarginBand1.HeightF = 11.0!
        Me.TopMarginBand1.Name = "TopMarginBand1"
        '
        'BottomMarginBand1
        '
        Me.BottomMarginBand1.HeightF = 13.0!
        Me.BottomMarginBand1.Name = "BottomMarginBand1"
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPanel2})
        Me.ReportFooter.HeightF = 326.4584!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'XrPanel2
        '
        Me.XrPanel2.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel2.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.j_kol, Me.j_takhfif, Me.jam_meghdar, Me.XrLabel8, Me.mant, Me.jam_joze, Me.XrLabel28, Me.XrLabel29, Me.XrLabel11, Me.labe_daryaft, Me.daryaft, Me.XrLabel19, Me.adres, Me.XrLabel7, Me.bed_bes_ghabl, Me.mandeh, Me.daryaft_pardakht_emroz, Me.XrLabel13, Me.XrLabel22, Me.XrLabel14, Me.jam_kol, Me.jam_tedad_kol, Me.XrLabel20, Me.jam_horof})
        Me.XrPanel2.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.XrPanel2.Name = "XrPanel2"
        Me.XrPanel2.SizeF = New System.Drawing.SizeF(764.9999!, 326.4584!)
        Me.XrPanel2.StylePriority.UseBorders = False
        '
        'j_kol
        '
        Me.j_kol.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.j_kol.BorderWidth = 2
        Me.j_kol.CanGrow = False
        Me.j_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.mandeh")})
        Me.j_kol.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.j_kol.LocationFloat = New DevExpress.Utils.PointFloat(2.0!, 71.0!)
        Me.j_kol.Name = "j_kol"
        Me.j_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.j_kol.SizeF = New System.Drawing.SizeF(158.7943!, 30.0!)
        Me.j_kol.StylePriority.UseBackColor = False
        Me.j_kol.StylePriority.UseBorderColor = False
        Me.j_kol.StylePriority.UseBorderWidth = False
        Me.j_kol.StylePriority.UseFont = False
        Me.j_kol.StylePriority.UseTextAlignment = False
        XrSummary2.FormatString = "{0:#,#}"
        XrSummary2.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.j_kol.Summary = XrSummary2
        Me.j_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.j_kol.XlsxFormatString = "#,#"
        '
        'j_takhfif
        '
        Me.j_takhfif.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.j_takhfif.BorderWidth = 2
        Me.j_takhfif.CanGrow = False
        Me.j_takhfif.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.takhfif")})
        Me.j_takhfif.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.j_takhfif.LocationFloat = New DevExpress.Utils.PointFloat(3.0!, 37.0!)
        Me.j_takhfif.Name = "j_takhfif"
        Me.j_takhfif.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.j_takhfif.SizeF = New System.Drawing.SizeF(158.7943!, 30.0!)
        Me.j_takhfif.StylePriority.UseBackColor = False
        Me.j_takhfif.StylePriority.UseBorderColor = False
        Me.j_takhfif.StylePriority.UseBorderWidth = False
        Me.j_takhfif.StylePriority.UseFont = False
        Me.j_takhfif.StylePriority.UseTextAlignment = False
        XrSummary3.FormatString = "({0:#,#})"
        XrSummary3.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.j_takhfif.Summary = XrSummary3
        Me.j_takhfif.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.j_takhfif.XlsxFormatString = "(#,#)"
        '
        'jam_meghdar
        '
        Me.jam_meghdar.BackColor = System.Drawing.Color.WhiteSmoke
        Me.jam_meghdar.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_meghdar.BorderWidth = 1
        Me.jam_meghdar.CanGrow = False
        Me.jam_meghdar.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.meghdar")})
        Me.jam_meghdar.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.jam_meghdar.LocationFloat = New DevExpress.Utils.PointFloat(266.9194!, 70.00003!)
        Me.jam_meghdar.Name = "jam_meghdar"
        Me.jam_meghdar.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_meghdar.SizeF = New System.Drawing.SizeF(77.54752!, 30.00001!)
        Me.jam_meghdar.StylePriority.UseBackColor = False
        Me.jam_meghdar.StylePriority.UseBorderColor = False
        Me.jam_meghdar.StylePriority.UseBorderWidth = False
        Me.jam_meghdar.StylePriority.UseFont = False
        Me.jam_meghdar.StylePriority.UseTextAlignment = False
        XrSummary4.FormatString = "{0:#,#}"
        XrSummary4.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_meghdar.Summary = XrSummary4
        Me.jam_meghdar.Text = "jam_tedad_kol"
        Me.jam_meghdar.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.jam_meghdar.XlsxFormatString = "#,#"
        '
        'XrLabel8
        '
        Me.XrLabel8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.XrLabel8.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel8.BorderWidth = 1
        Me.XrLabel8.CanGrow = False
        Me.XrLabel8.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel8.ForeColor = System.Drawing.Color.Black
        Me.XrLabel8.LocationFloat = New DevExpress.Utils.PointFloat(348.3863!, 70.45839!)
        Me.XrLabel8.Name = "XrLabel8"
        Me.XrLabel8.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.XrLabel8.SizeF = New System.Drawing.SizeF(100.7748!, 30.00001!)
        Me.XrLabel8.StylePriority.UseBackColor = False
        Me.XrLabel8.StylePriority.UseBorderColor = False
        Me.XrLabel8.StylePriority.UseBorders = False
        Me.XrLabel8.StylePriority.UseBorderWidth = False
        Me.XrLabel8.StylePriority.UseFont = False
        Me.XrLabel8.StylePriority.UseForeColor = False
        Me.XrLabel8.StylePriority.UsePadding = False
        Me.XrLabel8.StylePriority.UseTextAlignment = False
        Me.XrLabel8.Text = "جمع مقدار"
        Me.XrLabel8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'mant
        '
        Me.mant.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.mant.BorderWidth = 2
        Me.mant.Font = New System.Drawing.Font("B Yekan", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.mant.ForeColor = System.Drawing.Color.Black
        Me.mant.LocationFloat = New DevExpress.Utils.PointFloat(1.0!, 289.4583!)
        Me.mant.Name = "mant"
        Me.mant.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.mant.SizeF = New System.Drawing.SizeF(763.4581!, 32.00002!)
        Me.mant.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.mant.StylePriority.UseBackColor = False
        Me.mant.StylePriority.UseBorderColor = False
        Me.mant.StylePriority.UseBorders = False
        Me.mant.StylePriority.UseBorderWidth = False
        Me.mant.StylePriority.UseFont = False
        Me.mant.StylePriority.UseForeColor = False
        Me.mant.StylePriority.UsePadding = False
        Me.mant.StylePriority.UseTextAlignment = False
        Me.mant.Text = "نرم افزار (شریک) : 09100000000"
        Me.mant.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'jam_joze
        '
        Me.jam_joze.BackColor = System.Drawing.Color.WhiteSmoke
        Me.jam_joze.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_joze.BorderWidth = 1
        Me.jam_joze.CanGrow = False
        Me.jam_joze.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.m2_joz")})
        Me.jam_joze.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.jam_joze.LocationFloat = New DevExpress.Utils.PointFloat(266.0!, 35.70832!)
        Me.jam_joze.Name = "jam_joze"
        Me.jam_joze.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_joze.SizeF = New System.Drawing.SizeF(79.46686!, 30.0!)
        Me.jam_joze.StylePriority.UseBackColor = False
        Me.jam_joze.StylePriority.UseBorderColor = False
        Me.jam_joze.StylePriority.UseBorderWidth = False
        Me.jam_joze.StylePriority.UseFont = False
        Me.jam_joze.StylePriority.UseTextAlignment = False
        XrSummary5.FormatString = "{0:#,#}"
        XrSummary5.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_joze.Summary = XrSummary5
        Me.jam_joze.Text = "jam_tedad_kol"
        Me.jam_joze.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.jam_joze.XlsxFormatString = "#,#"
        '
        'XrLabel28
        '
        Me.XrLabel28.BackColor = System.Drawing.Color.WhiteSmoke
        Me.XrLabel28.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel28.BorderWidth = 1
        Me.XrLabel28.CanGrow = False
        Me.XrLabel28.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel28.ForeColor = System.Drawing.Color.Black
        Me.XrLabel28.LocationFloat = New DevExpress.Utils.PointFloat(347.4669!, 3.458309!)
        Me.XrLabel28.Name = "XrLabel28"
        Me.XrLabel28.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.XrLabel28.SizeF = New System.Drawing.SizeF(101.6942!, 30.0!)
        Me.XrLabel28.StylePriority.UseBackColor = False
        Me.XrLabel28.StylePriority.UseBorderColor = False
        Me.XrLabel28.StylePriority.UseBorders = False
        Me.XrLabel28.StylePriority.UseBorderWidth = False
        Me.XrLabel28.StylePriority.UseFont = False
        Me.XrLabel28.StylePriority.UseForeColor = False
        Me.XrLabel28.StylePriority.UsePadding = False
        Me.XrLabel28.StylePriority.UseTextAlignment = False
        Me.XrLabel28.Text = "جمع  تعداد کل"
        Me.XrLabel28.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrLabel29
        '
        Me.XrLabel29.BackColor = System.Drawing.Color.WhiteSmoke
        Me.XrLabel29.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel29.BorderWidth = 1
        Me.XrLabel29.CanGrow = False
        Me.XrLabel29.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel29.ForeColor = System.Drawing.Color.Black
        Me.XrLabel29.LocationFloat = New DevExpress.Utils.PointFloat(348.3863!, 36.45831!)
        Me.XrLabel29.Name = "XrLabel29"
        Me.XrLabel29.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.XrLabel29.SizeF = New System.Drawing.SizeF(100.7749!, 30.0!)
        Me.XrLabel29.StylePriority.UseBackColor = False
        Me.XrLabel29.StylePriority.UseBorderColor = False
        Me.XrLabel29.StylePriority.UseBorders = False
        Me.XrLabel29.StylePriority.UseBorderWidth = False
        Me.XrLabel29.StylePriority.UseFont = False
        Me.XrLabel29.StylePriority.UseForeColor = False
        Me.XrLabel29.StylePriority.UsePadding = False
        Me.XrLabel29.StylePriority.UseTextAlignment = False
        Me.XrLabel29.Text = "جمع تعداد جزء"
        Me.XrLabel29.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrLabel11
        '
        Me.XrLabel11.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel11.BorderWidth = 1
        Me.XrLabel11.CanGrow = False
        Me.XrLabel11.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel11.ForeColor = System.Drawing.Color.Black
        Me.XrLabel11.LocationFloat = New DevExpress.Utils.PointFloat(587.2982!, 35.16667!)
        Me.XrLabel11.Name = "XrLabel11"
        Me.XrLabel11.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.XrLabel11.SizeF = New System.Drawing.SizeF(174.6599!, 30.0!)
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
        Me.labe_daryaft.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.labe_daryaft.BorderWidth = 1
        Me.labe_daryaft.CanGrow = False
        Me.labe_daryaft.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold)
        Me.labe_daryaft.ForeColor = System.Drawing.Color.Black
        Me.labe_daryaft.LocationFloat = New DevExpress.Utils.PointFloat(586.0249!, 2.16663!)
        Me.labe_daryaft.Name = "labe_daryaft"
        Me.labe_daryaft.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.labe_daryaft.SizeF = New System.Drawing.SizeF(176.9332!, 30.0!)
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
        Me.daryaft.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.daryaft.BorderWidth = 2
        Me.daryaft.CanGrow = False
        Me.daryaft.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.daryaft.ForeColor = System.Drawing.Color.Black
        Me.daryaft.KeepTogether = True
        Me.daryaft.LocationFloat = New DevExpress.Utils.PointFloat(3.999998!, 146.125!)
        Me.daryaft.Multiline = True
        Me.daryaft.Name = "daryaft"
        Me.daryaft.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.daryaft.SizeF = New System.Drawing.SizeF(756.5!, 65.04167!)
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
        'XrLabel19
        '
        Me.XrLabel19.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel19.BorderWidth = 1
        Me.XrLabel19.CanGrow = False
        Me.XrLabel19.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel19.ForeColor = System.Drawing.Color.Black
        Me.XrLabel19.LocationFloat = New DevExpress.Utils.PointFloat(163.0!, 35.70832!)
        Me.XrLabel19.Name = "XrLabel19"
        Me.XrLabel19.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.XrLabel19.SizeF = New System.Drawing.SizeF(102.0!, 32.00003!)
        Me.XrLabel19.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.XrLabel19.StylePriority.UseBackColor = False
        Me.XrLabel19.StylePriority.UseBorderColor = False
        Me.XrLabel19.StylePriority.UseBorders = False
        Me.XrLabel19.StylePriority.UseBorderWidth = False
        Me.XrLabel19.StylePriority.UseFont = False
        Me.XrLabel19.StylePriority.UseForeColor = False
        Me.XrLabel19.StylePriority.UsePadding = False
        Me.XrLabel19.StylePriority.UseTextAlignment = False
        Me.XrLabel19.Text = "جمع تخفیف "
        Me.XrLabel19.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'adres
        '
        Me.adres.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.adres.BorderWidth = 1
        Me.adres.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.adres.ForeColor = System.Drawing.Color.Black
        Me.adres.LocationFloat = New DevExpress.Utils.PointFloat(0.4999796!, 251.5!)
        Me.adres.Name = "adres"
        Me.adres.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.adres.SizeF = New System.Drawing.SizeF(763.4581!, 32.00002!)
        Me.adres.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.adres.StylePriority.UseBackColor = False
        Me.adres.StylePriority.UseBorderColor = False
        Me.adres.StylePriority.UseBorders = False
        Me.adres.StylePriority.UseBorderWidth = False
        Me.adres.StylePriority.UseFont = False
        Me.adres.StylePriority.UseForeColor = False
        Me.adres.StylePriority.UsePadding = False
        Me.adres.StylePriority.UseTextAlignment = False
        Me.adres.Text = "آدرس "
        Me.adres.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomCenter
        '
        'XrLabel7
        '
        Me.XrLabel7.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel7.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel7.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel7.LocationFloat = New DevExpress.Utils.PointFloat(529.0!, 224.0!)
        Me.XrLabel7.Name = "XrLabel7"
        Me.XrLabel7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel7.SizeF = New System.Drawing.SizeF(157.2916!, 23.0!)
        Me.XrLabel7.StylePriority.UseBackColor = False
        Me.XrLabel7.StylePriority.UseBorderColor = False
        Me.XrLabel7.StylePriority.UseBorders = False
        Me.XrLabel7.StylePriority.UseFont = False
        Me.XrLabel7.StylePriority.UseForeColor = False
        Me.XrLabel7.StylePriority.UseTextAlignment = False
        Me.XrLabel7.Text = "امضاء  فروشنده"
        Me.XrLabel7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'bed_bes_ghabl
        '
        Me.bed_bes_ghabl.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.bed_bes_ghabl.BorderWidth = 1
        Me.bed_bes_ghabl.CanGrow = False
        Me.bed_bes_ghabl.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.bed_bes_ghabl.ForeColor = System.Drawing.Color.Black
        Me.bed_bes_ghabl.FormattingRules.Add(Me.FormattingRule1)
        Me.bed_bes_ghabl.LocationFloat = New DevExpress.Utils.PointFloat(450.1611!, 35.00001!)
        Me.bed_bes_ghabl.Name = "bed_bes_ghabl"
        Me.bed_bes_ghabl.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 3, 1, 1, 100.0!)
        Me.bed_bes_ghabl.SizeF = New System.Drawing.SizeF(134.79!, 30.0!)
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
        Me.mandeh.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.mandeh.BorderWidth = 2
        Me.mandeh.CanGrow = False
        Me.mandeh.Font = New System.Drawing.Font("B Compset", 16.0!, System.Drawing.FontStyle.Bold)
        Me.mandeh.ForeColor = System.Drawing.Color.White
        Me.mandeh.LocationFloat = New DevExpress.Utils.PointFloat(450.1611!, 68.16667!)
        Me.mandeh.Name = "mandeh"
        Me.mandeh.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 3, 1, 1, 100.0!)
        Me.mandeh.SizeF = New System.Drawing.SizeF(133.7943!, 35.0!)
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
        Me.daryaft_pardakht_emroz.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.daryaft_pardakht_emroz.BorderWidth = 1
        Me.daryaft_pardakht_emroz.CanGrow = False
        Me.daryaft_pardakht_emroz.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.daryaft_pardakht_emroz.ForeColor = System.Drawing.Color.Black
        Me.daryaft_pardakht_emroz.LocationFloat = New DevExpress.Utils.PointFloat(450.1611!, 3.000005!)
        Me.daryaft_pardakht_emroz.Name = "daryaft_pardakht_emroz"
        Me.daryaft_pardakht_emroz.Padding = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.daryaft_pardakht_emroz.SizeF = New System.Drawing.SizeF(133.7943!, 30.0!)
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
        'XrLabel13
        '
        Me.XrLabel13.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel13.BorderWidth = 1
        Me.XrLabel13.CanGrow = False
        Me.XrLabel13.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel13.ForeColor = System.Drawing.Color.Black
        Me.XrLabel13.LocationFloat = New DevExpress.Utils.PointFloat(162.2943!, 69.16663!)
        Me.XrLabel13.Name = "XrLabel13"
        Me.XrLabel13.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 1, 1, 1, 100.0!)
        Me.XrLabel13.SizeF = New System.Drawing.SizeF(102.7057!, 32.00005!)
        Me.XrLabel13.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.XrLabel13.StylePriority.UseBackColor = False
        Me.XrLabel13.StylePriority.UseBorderColor = False
        Me.XrLabel13.StylePriority.UseBorders = False
        Me.XrLabel13.StylePriority.UseBorderWidth = False
        Me.XrLabel13.StylePriority.UseFont = False
        Me.XrLabel13.StylePriority.UseForeColor = False
        Me.XrLabel13.StylePriority.UsePadding = False
        Me.XrLabel13.StylePriority.UseTextAlignment = False
        Me.XrLabel13.Text = "جمع کل  "
        Me.XrLabel13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrLabel22
        '
        Me.XrLabel22.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel22.BorderWidth = 2
        Me.XrLabel22.CanGrow = False
        Me.XrLabel22.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel22.ForeColor = System.Drawing.Color.Black
        Me.XrLabel22.LocationFloat = New DevExpress.Utils.PointFloat(586.0249!, 68.12489!)
        Me.XrLabel22.Name = "XrLabel22"
        Me.XrLabel22.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0, 100.0!)
        Me.XrLabel22.SizeF = New System.Drawing.SizeF(175.9333!, 35.0!)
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
        'XrLabel14
        '
        Me.XrLabel14.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel14.BorderWidth = 2
        Me.XrLabel14.CanGrow = False
        Me.XrLabel14.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel14.LocationFloat = New DevExpress.Utils.PointFloat(162.2943!, 3.000005!)
        Me.XrLabel14.Name = "XrLabel14"
        Me.XrLabel14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel14.SizeF = New System.Drawing.SizeF(102.7057!, 30.0!)
        Me.XrLabel14.StylePriority.UseBackColor = False
        Me.XrLabel14.StylePriority.UseBorderColor = False
        Me.XrLabel14.StylePriority.UseBorders = False
        Me.XrLabel14.StylePriority.UseBorderWidth = False
        Me.XrLabel14.StylePriority.UseFont = False
        Me.XrLabel14.StylePriority.UseForeColor = False
        Me.XrLabel14.StylePriority.UseTextAlignment = False
        Me.XrLabel14.Text = "جمع ناخالص"
        Me.XrLabel14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'jam_kol
        '
        Me.jam_kol.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_kol.BorderWidth = 2
        Me.jam_kol.CanGrow = False
        Me.jam_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.arzesh_kol")})
        Me.jam_kol.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.jam_kol.LocationFloat = New DevExpress.Utils.PointFloat(2.0!, 3.0!)
        Me.jam_kol.Name = "jam_kol"
        Me.jam_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_kol.SizeF = New System.Drawing.SizeF(158.7943!, 30.0!)
        Me.jam_kol.StylePriority.UseBackColor = False
        Me.jam_kol.StylePriority.UseBorderColor = False
        Me.jam_kol.StylePriority.UseBorderWidth = False
        Me.jam_kol.StylePriority.UseFont = False
        Me.jam_kol.StylePriority.UseTextAlignment = False
        XrSummary6.FormatString = "{0:#,#}"
        XrSummary6.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_kol.Summary = XrSummary6
        Me.jam_kol.Text = "jam_kol"
        Me.jam_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_kol.XlsxFormatString = "#,#"
        '
        'jam_tedad_kol
        '
        Me.jam_tedad_kol.BackColor = System.Drawing.Color.WhiteSmoke
        Me.jam_tedad_kol.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_tedad_kol.BorderWidth = 1
        Me.jam_tedad_kol.CanGrow = False
        Me.jam_tedad_kol.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh.m2_kol")})
        Me.jam_tedad_kol.Font = New System.Drawing.Font("B Compset", 13.0!, System.Drawing.FontStyle.Bold)
        Me.jam_tedad_kol.LocationFloat = New DevExpress.Utils.PointFloat(266.0!, 3.000005!)
        Me.jam_tedad_kol.Name = "jam_tedad_kol"
        Me.jam_tedad_kol.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_tedad_kol.SizeF = New System.Drawing.SizeF(79.46689!, 30.0!)
        Me.jam_tedad_kol.StylePriority.UseBackColor = False
        Me.jam_tedad_kol.StylePriority.UseBorderColor = False
        Me.jam_tedad_kol.StylePriority.UseBorderWidth = False
        Me.jam_tedad_kol.StylePriority.UseFont = False
        Me.jam_tedad_kol.StylePriority.UseTextAlignment = False
        XrSummary7.FormatString = "{0:#,#}"
        XrSummary7.Running = DevExpress.XtraReports.UI.SummaryRunning.Report
        Me.jam_tedad_kol.Summary = XrSummary7
        Me.jam_tedad_kol.Text = "jam_tedad_kol"
        Me.jam_tedad_kol.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.jam_tedad_kol.XlsxFormatString = "#,#"
        '
        'XrLabel20
        '
        Me.XrLabel20.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel20.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel20.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel20.LocationFloat = New DevExpress.Utils.PointFloat(132.2915!, 226.3333!)
        Me.XrLabel20.Name = "XrLabel20"
        Me.XrLabel20.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel20.SizeF = New System.Drawing.SizeF(157.2916!, 23.0!)
        Me.XrLabel20.StylePriority.UseBackColor = False
        Me.XrLabel20.StylePriority.UseBorderColor = False
        Me.XrLabel20.StylePriority.UseBorders = False
        Me.XrLabel20.StylePriority.UseFont = False
        Me.XrLabel20.StylePriority.UseForeColor = False
        Me.XrLabel20.StylePriority.UseTextAlignment = False
        Me.XrLabel20.Text = "امضاء خریدار"
        Me.XrLabel20.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'jam_horof
        '
        Me.jam_horof.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_horof.BorderWidth = 2
        Me.jam_horof.CanGrow = False
        Me.jam_horof.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_horof.ForeColor = System.Drawing.Color.Black
        Me.jam_horof.LocationFloat = New DevExpress.Utils.PointFloat(2.00003!, 106.1249!)
        Me.jam_horof.Name = "jam_horof"
        Me.jam_horof.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_horof.SizeF = New System.Drawing.SizeF(760.9581!, 36.00012!)
        Me.jam_horof.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.jam_horof.StylePriority.UseBackColor = False
        Me.jam_horof.StylePriority.UseBorderColor = False
        Me.jam_horof.StylePriority.UseBorders = False
        Me.jam_horof.StylePriority.UseBorderWidth = False
        Me.jam_horof.StylePriority.UseFont = False
        Me.jam_horof.StylePriority.UseForeColor = False
        Me.jam_horof.StylePriority.UsePadding = False
        Me.jam_horof.StylePriority.UseTextAlignment = False
        Me.jam_horof.Text = "مبلغ به حروف"
        Me.jam_horof.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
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
        'print_faktor_va_daryaft_vahed2_takhfif
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.PageHeaderBand1, Me.TopMarginBand1, Me.BottomMarginBand1, Me.ReportFooter, Me.PageFooter})
        Me.CalculatedFields.AddRange(New DevExpress.XtraReports.UI.CalculatedField() {Me.CalculatedField1, Me.CalculatedField2})
        Me.FormattingRuleSheet.AddRange(New DevExpress.XtraReports.UI.FormattingRule() {Me.FormattingRule1})
        Me.Margins = New System.Drawing.Printing.Margins(26, 34, 11, 13)
        Me.PageHeight = 583
        Me.PageWidth = 827
        Me.PaperKind = System.Drawing.Printing.PaperKind.A5Rotated
        Me.ReportPrintOptions.DetailCountAtDesignTime = 1
        Me.StyleSheet.AddRange(New DevExpress.XtraReports.UI.XRControlStyle() {Me.Header, Me.TableHeader, Me.OddStyle, Me.EvenStyle, Me.Lines, Me.FooterLine, Me.Title, Me.FieldCaption, Me.PageInfo, Me.DataField})
        Me.Version = "13.1"
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
