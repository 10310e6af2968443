<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_ashkhas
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
    'It can be modified using the Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OddStyle = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.EvenStyle = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.TableHeader = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.FooterLine = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.Lines = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.Header = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.PageHeaderBand1 = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.XrPanel1 = New DevExpress.XtraReports.UI.XRPanel()
        Me.XrLabel7 = New DevExpress.XtraReports.UI.XRLabel()
        Me.kod = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPanel2 = New DevExpress.XtraReports.UI.XRPanel()
        Me.XrLabel8 = New DevExpress.XtraReports.UI.XRLabel()
        Me.farzand = New DevExpress.XtraReports.UI.XRLabel()
        Me.posti = New DevExpress.XtraReports.UI.XRLabel()
        Me.tel = New DevExpress.XtraReports.UI.XRLabel()
        Me.hamrah2 = New DevExpress.XtraReports.UI.XRLabel()
        Me.shenasnameh = New DevExpress.XtraReports.UI.XRLabel()
        Me.hamrah1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.meli = New DevExpress.XtraReports.UI.XRLabel()
        Me.name1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel13 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel14 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel11 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel4 = New DevExpress.XtraReports.UI.XRLabel()
        Me.adres = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel2 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel9 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel6 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel3 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel5 = New DevExpress.XtraReports.UI.XRLabel()
        Me.tarikh = New DevExpress.XtraReports.UI.XRLabel()
        Me.sherkat = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.pic = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.XrLabel20 = New DevExpress.XtraReports.UI.XRLabel()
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
        Me.FormattingRule1 = New DevExpress.XtraReports.UI.FormattingRule()
        Me.PageFooter = New DevExpress.XtraReports.UI.PageFooterBand()
        Me.CalculatedField1 = New DevExpress.XtraReports.UI.CalculatedField()
        Me.CalculatedField2 = New DevExpress.XtraReports.UI.CalculatedField()
        Me.XrLabel10 = New DevExpress.XtraReports.UI.XRLabel()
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
        Me.Detail.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Detail.HeightF = 0.0!
        Me.Detail.KeepTogether = True
        Me.Detail.KeepTogetherWithDetailReports = True
        Me.Detail.MultiColumn.Mode = DevExpress.XtraReports.UI.MultiColumnMode.UseColumnCount
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.StylePriority.UseBorders = False
        Me.Detail.StylePriority.UseFont = False
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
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
        Me.PageHeaderBand1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel10, Me.XrPanel1, Me.XrLabel20})
        Me.PageHeaderBand1.HeightF = 479.5418!
        Me.PageHeaderBand1.Name = "PageHeaderBand1"
        Me.PageHeaderBand1.StylePriority.UseBorders = False
        Me.PageHeaderBand1.StylePriority.UseBorderWidth = False
        '
        'XrPanel1
        '
        Me.XrPanel1.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.[Double]
        Me.XrPanel1.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanel1.BorderWidth = 3
        Me.XrPanel1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel7, Me.kod, Me.XrPanel2, Me.XrLabel5, Me.tarikh, Me.sherkat, Me.XrLabel1, Me.pic})
        Me.XrPanel1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 20.08335!)
        Me.XrPanel1.Name = "XrPanel1"
        Me.XrPanel1.SizeF = New System.Drawing.SizeF(765.0!, 370.8333!)
        Me.XrPanel1.StylePriority.UseBorderDashStyle = False
        Me.XrPanel1.StylePriority.UseBorders = False
        Me.XrPanel1.StylePriority.UseBorderWidth = False
        '
        'XrLabel7
        '
        Me.XrLabel7.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel7.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel7.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel7.LocationFloat = New DevExpress.Utils.PointFloat(138.4973!, 51.39576!)
        Me.XrLabel7.Name = "XrLabel7"
        Me.XrLabel7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel7.SizeF = New System.Drawing.SizeF(81.12769!, 28.54167!)
        Me.XrLabel7.StylePriority.UseBackColor = False
        Me.XrLabel7.StylePriority.UseBorderColor = False
        Me.XrLabel7.StylePriority.UseBorders = False
        Me.XrLabel7.StylePriority.UseFont = False
        Me.XrLabel7.StylePriority.UseForeColor = False
        Me.XrLabel7.StylePriority.UseTextAlignment = False
        Me.XrLabel7.Text = ":  کد اولاد"
        Me.XrLabel7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'kod
        '
        Me.kod.BackColor = System.Drawing.Color.Black
        Me.kod.BorderColor = System.Drawing.Color.Black
        Me.kod.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.kod.BorderWidth = 2
        Me.kod.CanGrow = False
        Me.kod.Font = New System.Drawing.Font("B Traffic", 16.0!, System.Drawing.FontStyle.Bold)
        Me.kod.ForeColor = System.Drawing.Color.White
        Me.kod.LocationFloat = New DevExpress.Utils.PointFloat(22.91667!, 49.39574!)
        Me.kod.Name = "kod"
        Me.kod.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.kod.SizeF = New System.Drawing.SizeF(113.5806!, 30.54166!)
        Me.kod.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.kod.StylePriority.UseBackColor = False
        Me.kod.StylePriority.UseBorderColor = False
        Me.kod.StylePriority.UseBorders = False
        Me.kod.StylePriority.UseBorderWidth = False
        Me.kod.StylePriority.UseFont = False
        Me.kod.StylePriority.UseForeColor = False
        Me.kod.StylePriority.UsePadding = False
        Me.kod.StylePriority.UseTextAlignment = False
        Me.kod.Text = "1004"
        Me.kod.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrPanel2
        '
        Me.XrPanel2.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel8, Me.farzand, Me.posti, Me.tel, Me.hamrah2, Me.shenasnameh, Me.hamrah1, Me.meli, Me.name1, Me.XrLabel13, Me.XrLabel14, Me.XrLabel11, Me.XrLabel4, Me.adres, Me.XrLabel2, Me.XrLabel9, Me.XrLabel6, Me.XrLabel3})
        Me.XrPanel2.LocationFloat = New DevExpress.Utils.PointFloat(22.91667!, 95.75007!)
        Me.XrPanel2.Name = "XrPanel2"
        Me.XrPanel2.SizeF = New System.Drawing.SizeF(720.8333!, 250.0!)
        '
        'XrLabel8
        '
        Me.XrLabel8.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel8.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel8.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.XrLabel8.LocationFloat = New DevExpress.Utils.PointFloat(633.543!, 163.2292!)
        Me.XrLabel8.Name = "XrLabel8"
        Me.XrLabel8.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel8.SizeF = New System.Drawing.SizeF(64.93726!, 28.54166!)
        Me.XrLabel8.StylePriority.UseBackColor = False
        Me.XrLabel8.StylePriority.UseBorderColor = False
        Me.XrLabel8.StylePriority.UseBorders = False
        Me.XrLabel8.StylePriority.UseFont = False
        Me.XrLabel8.StylePriority.UseForeColor = False
        Me.XrLabel8.StylePriority.UseTextAlignment = False
        Me.XrLabel8.Text = " : آدرس "
        Me.XrLabel8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'farzand
        '
        Me.farzand.BorderColor = System.Drawing.Color.DimGray
        Me.farzand.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.farzand.Font = New System.Drawing.Font("B Compset", 16.0!, System.Drawing.FontStyle.Bold)
        Me.farzand.ForeColor = System.Drawing.Color.DarkOliveGreen
        Me.farzand.LocationFloat = New DevExpress.Utils.PointFloat(20.83327!, 22.66666!)
        Me.farzand.Name = "farzand"
        Me.farzand.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.farzand.SizeF = New System.Drawing.SizeF(190.625!, 28.54167!)
        Me.farzand.StylePriority.UseBackColor = False
        Me.farzand.StylePriority.UseBorderColor = False
        Me.farzand.StylePriority.UseBorders = False
        Me.farzand.StylePriority.UseFont = False
        Me.farzand.StylePriority.UseForeColor = False
        Me.farzand.StylePriority.UseTextAlignment = False
        Me.farzand.Text = "پدر نمونه"
        Me.farzand.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'posti
        '
        Me.posti.BorderColor = System.Drawing.Color.DimGray
        Me.posti.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.posti.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.posti.LocationFloat = New DevExpress.Utils.PointFloat(25.83327!, 64.39575!)
        Me.posti.Name = "posti"
        Me.posti.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.posti.SizeF = New System.Drawing.SizeF(114.461!, 28.54167!)
        Me.posti.StylePriority.UseBackColor = False
        Me.posti.StylePriority.UseBorderColor = False
        Me.posti.StylePriority.UseBorders = False
        Me.posti.StylePriority.UseFont = False
        Me.posti.StylePriority.UseForeColor = False
        Me.posti.StylePriority.UseTextAlignment = False
        Me.posti.Text = "1112223334"
        Me.posti.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'tel
        '
        Me.tel.BorderColor = System.Drawing.Color.DimGray
        Me.tel.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.tel.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.tel.LocationFloat = New DevExpress.Utils.PointFloat(521.5667!, 114.479!)
        Me.tel.Name = "tel"
        Me.tel.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.tel.SizeF = New System.Drawing.SizeF(107.1693!, 28.54167!)
        Me.tel.StylePriority.UseBackColor = False
        Me.tel.StylePriority.UseBorderColor = False
        Me.tel.StylePriority.UseBorders = False
        Me.tel.StylePriority.UseFont = False
        Me.tel.StylePriority.UseForeColor = False
        Me.tel.StylePriority.UseTextAlignment = False
        Me.tel.Text = "1234567"
        Me.tel.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hamrah2
        '
        Me.hamrah2.BorderColor = System.Drawing.Color.DimGray
        Me.hamrah2.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.hamrah2.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hamrah2.LocationFloat = New DevExpress.Utils.PointFloat(20.83327!, 114.479!)
        Me.hamrah2.Name = "hamrah2"
        Me.hamrah2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hamrah2.SizeF = New System.Drawing.SizeF(119.6693!, 28.54166!)
        Me.hamrah2.StylePriority.UseBackColor = False
        Me.hamrah2.StylePriority.UseBorderColor = False
        Me.hamrah2.StylePriority.UseBorders = False
        Me.hamrah2.StylePriority.UseFont = False
        Me.hamrah2.StylePriority.UseForeColor = False
        Me.hamrah2.StylePriority.UseTextAlignment = False
        Me.hamrah2.Text = "09000000000"
        Me.hamrah2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'shenasnameh
        '
        Me.shenasnameh.BorderColor = System.Drawing.Color.DimGray
        Me.shenasnameh.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.shenasnameh.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.shenasnameh.LocationFloat = New DevExpress.Utils.PointFloat(246.0289!, 64.39574!)
        Me.shenasnameh.Name = "shenasnameh"
        Me.shenasnameh.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.shenasnameh.SizeF = New System.Drawing.SizeF(97.80829!, 28.54167!)
        Me.shenasnameh.StylePriority.UseBackColor = False
        Me.shenasnameh.StylePriority.UseBorderColor = False
        Me.shenasnameh.StylePriority.UseBorders = False
        Me.shenasnameh.StylePriority.UseFont = False
        Me.shenasnameh.StylePriority.UseForeColor = False
        Me.shenasnameh.StylePriority.UseTextAlignment = False
        Me.shenasnameh.Text = "0000"
        Me.shenasnameh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'hamrah1
        '
        Me.hamrah1.BorderColor = System.Drawing.Color.DimGray
        Me.hamrah1.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.hamrah1.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hamrah1.LocationFloat = New DevExpress.Utils.PointFloat(303.8584!, 114.479!)
        Me.hamrah1.Name = "hamrah1"
        Me.hamrah1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hamrah1.SizeF = New System.Drawing.SizeF(112.3776!, 28.54167!)
        Me.hamrah1.StylePriority.UseBackColor = False
        Me.hamrah1.StylePriority.UseBorderColor = False
        Me.hamrah1.StylePriority.UseBorders = False
        Me.hamrah1.StylePriority.UseFont = False
        Me.hamrah1.StylePriority.UseForeColor = False
        Me.hamrah1.StylePriority.UseTextAlignment = False
        Me.hamrah1.Text = "09000000000"
        Me.hamrah1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'meli
        '
        Me.meli.BorderColor = System.Drawing.Color.DimGray
        Me.meli.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.meli.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.meli.LocationFloat = New DevExpress.Utils.PointFloat(509.0667!, 64.39574!)
        Me.meli.Name = "meli"
        Me.meli.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.meli.SizeF = New System.Drawing.SizeF(119.6693!, 28.54166!)
        Me.meli.StylePriority.UseBackColor = False
        Me.meli.StylePriority.UseBorderColor = False
        Me.meli.StylePriority.UseBorders = False
        Me.meli.StylePriority.UseFont = False
        Me.meli.StylePriority.UseForeColor = False
        Me.meli.StylePriority.UseTextAlignment = False
        Me.meli.Text = "0000000000"
        Me.meli.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'name1
        '
        Me.name1.BorderColor = System.Drawing.Color.DimGray
        Me.name1.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.name1.Font = New System.Drawing.Font("B Compset", 20.0!, System.Drawing.FontStyle.Bold)
        Me.name1.ForeColor = System.Drawing.Color.ForestGreen
        Me.name1.LocationFloat = New DevExpress.Utils.PointFloat(290.625!, 13.0!)
        Me.name1.Name = "name"
        Me.name1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.name1.SizeF = New System.Drawing.SizeF(274.8776!, 41.20834!)
        Me.name1.StylePriority.UseBackColor = False
        Me.name1.StylePriority.UseBorderColor = False
        Me.name1.StylePriority.UseBorders = False
        Me.name1.StylePriority.UseFont = False
        Me.name1.StylePriority.UseForeColor = False
        Me.name1.StylePriority.UseTextAlignment = False
        Me.name1.Text = "کاربر نمونه"
        Me.name1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel13
        '
        Me.XrLabel13.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel13.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel13.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel13.LocationFloat = New DevExpress.Utils.PointFloat(648.0276!, 114.479!)
        Me.XrLabel13.Name = "XrLabel13"
        Me.XrLabel13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel13.SizeF = New System.Drawing.SizeF(47.93463!, 28.54167!)
        Me.XrLabel13.StylePriority.UseBackColor = False
        Me.XrLabel13.StylePriority.UseBorderColor = False
        Me.XrLabel13.StylePriority.UseBorders = False
        Me.XrLabel13.StylePriority.UseFont = False
        Me.XrLabel13.StylePriority.UseForeColor = False
        Me.XrLabel13.StylePriority.UseTextAlignment = False
        Me.XrLabel13.Text = " : تلفن "
        Me.XrLabel13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel14
        '
        Me.XrLabel14.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel14.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel14.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel14.LocationFloat = New DevExpress.Utils.PointFloat(152.9026!, 64.39581!)
        Me.XrLabel14.Name = "XrLabel14"
        Me.XrLabel14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel14.SizeF = New System.Drawing.SizeF(63.55562!, 28.54167!)
        Me.XrLabel14.StylePriority.UseBackColor = False
        Me.XrLabel14.StylePriority.UseBorderColor = False
        Me.XrLabel14.StylePriority.UseBorders = False
        Me.XrLabel14.StylePriority.UseFont = False
        Me.XrLabel14.StylePriority.UseForeColor = False
        Me.XrLabel14.StylePriority.UseTextAlignment = False
        Me.XrLabel14.Text = " : کد پستی "
        Me.XrLabel14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel11
        '
        Me.XrLabel11.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel11.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel11.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel11.LocationFloat = New DevExpress.Utils.PointFloat(152.1276!, 114.479!)
        Me.XrLabel11.Name = "XrLabel11"
        Me.XrLabel11.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel11.SizeF = New System.Drawing.SizeF(140.4442!, 28.54163!)
        Me.XrLabel11.StylePriority.UseBackColor = False
        Me.XrLabel11.StylePriority.UseBorderColor = False
        Me.XrLabel11.StylePriority.UseBorders = False
        Me.XrLabel11.StylePriority.UseFont = False
        Me.XrLabel11.StylePriority.UseForeColor = False
        Me.XrLabel11.StylePriority.UseTextAlignment = False
        Me.XrLabel11.Text = " : همراه شبکه اجتماعی "
        Me.XrLabel11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel4
        '
        Me.XrLabel4.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel4.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel4.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel4.LocationFloat = New DevExpress.Utils.PointFloat(417.5694!, 114.479!)
        Me.XrLabel4.Name = "XrLabel4"
        Me.XrLabel4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel4.SizeF = New System.Drawing.SizeF(82.3096!, 28.54167!)
        Me.XrLabel4.StylePriority.UseBackColor = False
        Me.XrLabel4.StylePriority.UseBorderColor = False
        Me.XrLabel4.StylePriority.UseBorders = False
        Me.XrLabel4.StylePriority.UseFont = False
        Me.XrLabel4.StylePriority.UseForeColor = False
        Me.XrLabel4.StylePriority.UseTextAlignment = False
        Me.XrLabel4.Text = " : شماره همراه "
        Me.XrLabel4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'adres
        '
        Me.adres.BorderColor = System.Drawing.Color.DimGray
        Me.adres.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.adres.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.adres.ForeColor = System.Drawing.Color.Navy
        Me.adres.LocationFloat = New DevExpress.Utils.PointFloat(20.83327!, 163.2292!)
        Me.adres.Name = "adres"
        Me.adres.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.adres.SizeF = New System.Drawing.SizeF(607.9028!, 63.95834!)
        Me.adres.StylePriority.UseBackColor = False
        Me.adres.StylePriority.UseBorderColor = False
        Me.adres.StylePriority.UseBorders = False
        Me.adres.StylePriority.UseFont = False
        Me.adres.StylePriority.UseForeColor = False
        Me.adres.StylePriority.UseTextAlignment = False
        Me.adres.Text = "شهر نمونه - خیابان نمونه - پلاک 0"
        Me.adres.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'XrLabel2
        '
        Me.XrLabel2.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel2.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel2.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel2.LocationFloat = New DevExpress.Utils.PointFloat(365.6944!, 64.39574!)
        Me.XrLabel2.Name = "XrLabel2"
        Me.XrLabel2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel2.SizeF = New System.Drawing.SizeF(97.9346!, 28.54167!)
        Me.XrLabel2.StylePriority.UseBackColor = False
        Me.XrLabel2.StylePriority.UseBorderColor = False
        Me.XrLabel2.StylePriority.UseBorders = False
        Me.XrLabel2.StylePriority.UseFont = False
        Me.XrLabel2.StylePriority.UseForeColor = False
        Me.XrLabel2.StylePriority.UseTextAlignment = False
        Me.XrLabel2.Text = " : شماره شناسنامه "
        Me.XrLabel2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel9
        '
        Me.XrLabel9.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel9.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel9.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel9.LocationFloat = New DevExpress.Utils.PointFloat(633.543!, 64.39581!)
        Me.XrLabel9.Name = "XrLabel9"
        Me.XrLabel9.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel9.SizeF = New System.Drawing.SizeF(63.41931!, 28.54167!)
        Me.XrLabel9.StylePriority.UseBackColor = False
        Me.XrLabel9.StylePriority.UseBorderColor = False
        Me.XrLabel9.StylePriority.UseBorders = False
        Me.XrLabel9.StylePriority.UseFont = False
        Me.XrLabel9.StylePriority.UseForeColor = False
        Me.XrLabel9.StylePriority.UseTextAlignment = False
        Me.XrLabel9.Text = " : کد ملی "
        Me.XrLabel9.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel6
        '
        Me.XrLabel6.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel6.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel6.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel6.LocationFloat = New DevExpress.Utils.PointFloat(219.361!, 22.66668!)
        Me.XrLabel6.Name = "XrLabel6"
        Me.XrLabel6.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel6.SizeF = New System.Drawing.SizeF(53.14294!, 28.54166!)
        Me.XrLabel6.StylePriority.UseBackColor = False
        Me.XrLabel6.StylePriority.UseBorderColor = False
        Me.XrLabel6.StylePriority.UseBorders = False
        Me.XrLabel6.StylePriority.UseFont = False
        Me.XrLabel6.StylePriority.UseForeColor = False
        Me.XrLabel6.StylePriority.UseTextAlignment = False
        Me.XrLabel6.Text = " : فرزند "
        Me.XrLabel6.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel3
        '
        Me.XrLabel3.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel3.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel3.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel3.LocationFloat = New DevExpress.Utils.PointFloat(565.5025!, 20.66666!)
        Me.XrLabel3.Name = "XrLabel3"
        Me.XrLabel3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel3.SizeF = New System.Drawing.SizeF(134.3307!, 28.54167!)
        Me.XrLabel3.StylePriority.UseBackColor = False
        Me.XrLabel3.StylePriority.UseBorderColor = False
        Me.XrLabel3.StylePriority.UseBorders = False
        Me.XrLabel3.StylePriority.UseFont = False
        Me.XrLabel3.StylePriority.UseForeColor = False
        Me.XrLabel3.StylePriority.UseTextAlignment = False
        Me.XrLabel3.Text = " : نام و نام خانوادگی "
        Me.XrLabel3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel5
        '
        Me.XrLabel5.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel5.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel5.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel5.LocationFloat = New DevExpress.Utils.PointFloat(138.4973!, 17.93746!)
        Me.XrLabel5.Name = "XrLabel5"
        Me.XrLabel5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel5.SizeF = New System.Drawing.SizeF(81.12769!, 28.54167!)
        Me.XrLabel5.StylePriority.UseBackColor = False
        Me.XrLabel5.StylePriority.UseBorderColor = False
        Me.XrLabel5.StylePriority.UseBorders = False
        Me.XrLabel5.StylePriority.UseFont = False
        Me.XrLabel5.StylePriority.UseForeColor = False
        Me.XrLabel5.StylePriority.UseTextAlignment = False
        Me.XrLabel5.Text = " : تاریخ تنظیم "
        Me.XrLabel5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'tarikh
        '
        Me.tarikh.BorderColor = System.Drawing.Color.Black
        Me.tarikh.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.tarikh.BorderWidth = 2
        Me.tarikh.CanGrow = False
        Me.tarikh.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.tarikh.ForeColor = System.Drawing.Color.Black
        Me.tarikh.LocationFloat = New DevExpress.Utils.PointFloat(22.91667!, 15.93747!)
        Me.tarikh.Name = "tarikh"
        Me.tarikh.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.tarikh.SizeF = New System.Drawing.SizeF(113.5806!, 30.54166!)
        Me.tarikh.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.tarikh.StylePriority.UseBackColor = False
        Me.tarikh.StylePriority.UseBorderColor = False
        Me.tarikh.StylePriority.UseBorders = False
        Me.tarikh.StylePriority.UseBorderWidth = False
        Me.tarikh.StylePriority.UseFont = False
        Me.tarikh.StylePriority.UseForeColor = False
        Me.tarikh.StylePriority.UsePadding = False
        Me.tarikh.StylePriority.UseTextAlignment = False
        Me.tarikh.Text = "tarikh"
        Me.tarikh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'sherkat
        '
        Me.sherkat.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.sherkat.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.sherkat.BorderWidth = 2
        Me.sherkat.Font = New System.Drawing.Font("B Titr", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.sherkat.ForeColor = System.Drawing.Color.SteelBlue
        Me.sherkat.LocationFloat = New DevExpress.Utils.PointFloat(260.04!, 4.937477!)
        Me.sherkat.Name = "sherkat"
        Me.sherkat.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.sherkat.SizeF = New System.Drawing.SizeF(345.839!, 30.0!)
        Me.sherkat.StyleName = "Title"
        Me.sherkat.StylePriority.UseBackColor = False
        Me.sherkat.StylePriority.UseBorderColor = False
        Me.sherkat.StylePriority.UseBorderDashStyle = False
        Me.sherkat.StylePriority.UseBorders = False
        Me.sherkat.StylePriority.UseBorderWidth = False
        Me.sherkat.StylePriority.UseFont = False
        Me.sherkat.StylePriority.UseForeColor = False
        Me.sherkat.StylePriority.UsePadding = False
        Me.sherkat.StylePriority.UseTextAlignment = False
        Me.sherkat.Text = "نام فروشگاه"
        Me.sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomCenter
        '
        'XrLabel1
        '
        Me.XrLabel1.BorderWidth = 0
        Me.XrLabel1.Font = New System.Drawing.Font("B Nazanin Outline", 13.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel1.ForeColor = System.Drawing.Color.Olive
        Me.XrLabel1.LocationFloat = New DevExpress.Utils.PointFloat(260.815!, 40.85409!)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrLabel1.SizeF = New System.Drawing.SizeF(345.064!, 25.0!)
        Me.XrLabel1.StyleName = "Title"
        Me.XrLabel1.StylePriority.UseBackColor = False
        Me.XrLabel1.StylePriority.UseBorderColor = False
        Me.XrLabel1.StylePriority.UseBorderDashStyle = False
        Me.XrLabel1.StylePriority.UseBorderWidth = False
        Me.XrLabel1.StylePriority.UseFont = False
        Me.XrLabel1.StylePriority.UseForeColor = False
        Me.XrLabel1.StylePriority.UsePadding = False
        Me.XrLabel1.StylePriority.UseTextAlignment = False
        Me.XrLabel1.Text = "( طرح شناسائی اولاد - مشخصات فردی )"
        Me.XrLabel1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomCenter
        '
        'pic
        '
        Me.pic.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.pic.BorderWidth = 2
        Me.pic.LocationFloat = New DevExpress.Utils.PointFloat(661.4596!, 12.16672!)
        Me.pic.Name = "pic"
        Me.pic.SizeF = New System.Drawing.SizeF(80.0!, 79.58334!)
        Me.pic.Sizing = DevExpress.XtraPrinting.ImageSizeMode.StretchImage
        Me.pic.StylePriority.UseBorders = False
        Me.pic.StylePriority.UseBorderWidth = False
        '
        'XrLabel20
        '
        Me.XrLabel20.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel20.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel20.Font = New System.Drawing.Font("B Compset", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel20.LocationFloat = New DevExpress.Utils.PointFloat(43.74994!, 426.25!)
        Me.XrLabel20.Name = "XrLabel20"
        Me.XrLabel20.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel20.SizeF = New System.Drawing.SizeF(157.2916!, 23.0!)
        Me.XrLabel20.StylePriority.UseBackColor = False
        Me.XrLabel20.StylePriority.UseBorderColor = False
        Me.XrLabel20.StylePriority.UseBorders = False
        Me.XrLabel20.StylePriority.UseFont = False
        Me.XrLabel20.StylePriority.UseForeColor = False
        Me.XrLabel20.StylePriority.UseTextAlignment = False
        Me.XrLabel20.Text = "امضاء : تائید مشخصات"
        Me.XrLabel20.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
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
        Me.TopMarginBand1.HeightF = 10.625!
        Me.TopMarginBand1.Name = "TopMarginBand1"
        '
        'BottomMarginBand1
        '
        Me.BottomMarginBand1.HeightF = 1.08331!
        Me.BottomMarginBand1.Name = "BottomMarginBand1"
        '
        'ReportFooter
        '
        Me.ReportFooter.HeightF = 0.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'FormattingRule1
        '
        Me.FormattingRule1.Name = "FormattingRule1"
        '
        'PageFooter
        '
        Me.PageFooter.HeightF = 8.333333!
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
        'XrLabel10
        '
        Me.XrLabel10.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel10.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel10.BorderWidth = 1
        Me.XrLabel10.Font = New System.Drawing.Font("B Compset", 14.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel10.LocationFloat = New DevExpress.Utils.PointFloat(297.486!, 400.9167!)
        Me.XrLabel10.Name = "XrLabel10"
        Me.XrLabel10.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel10.SizeF = New System.Drawing.SizeF(467.514!, 78.62509!)
        Me.XrLabel10.StylePriority.UseBackColor = False
        Me.XrLabel10.StylePriority.UseBorderColor = False
        Me.XrLabel10.StylePriority.UseBorders = False
        Me.XrLabel10.StylePriority.UseBorderWidth = False
        Me.XrLabel10.StylePriority.UseFont = False
        Me.XrLabel10.StylePriority.UseForeColor = False
        Me.XrLabel10.StylePriority.UseTextAlignment = False
        Me.XrLabel10.Text = ": توضیحات"
        Me.XrLabel10.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'print_ashkhas
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.PageHeaderBand1, Me.TopMarginBand1, Me.BottomMarginBand1, Me.ReportFooter, Me.PageFooter})
        Me.CalculatedFields.AddRange(New DevExpress.XtraReports.UI.CalculatedField() {Me.CalculatedField1, Me.CalculatedField2})
        Me.FormattingRuleSheet.AddRange(New DevExpress.XtraReports.UI.FormattingRule() {Me.FormattingRule1})
        Me.Margins = New System.Drawing.Printing.Margins(26, 34, 11, 1)
        Me.PageHeight = 583
        Me.PageWidth = 827
        Me.PaperKind = System.Drawing.Printing.PaperKind.A5Rotated
        Me.ReportPrintOptions.DetailCountAtDesignTime = 1
        Me.StyleSheet.AddRange(New DevExpress.XtraReports.UI.XRControlStyle() {Me.Header, Me.TableHeader, Me.OddStyle, Me.EvenStyle, Me.Lines, Me.FooterLine, Me.Title, Me.FieldCaption, Me.PageInfo, Me.DataField})
        Me.Version = "13.1"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents OddStyle As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents EvenStyle As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents TableHeader As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents FooterLine As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents Lines As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents Header As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents PageHeaderBand1 As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell1 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell2 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell3 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableRow2 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell4 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell5 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell6 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents Title As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents FieldCaption As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents PageInfo As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents DataField As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents TopMarginBand1 As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents BottomMarginBand1 As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents PageFooter As DevExpress.XtraReports.UI.PageFooterBand
    Friend WithEvents CalculatedField1 As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents CalculatedField2 As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents XrLabel20 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPanel1 As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents XrLabel5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tarikh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sherkat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents pic As DevExpress.XtraReports.UI.XRPictureBox
    Private WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents FormattingRule1 As DevExpress.XtraReports.UI.FormattingRule
    Friend WithEvents XrLabel7 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents kod As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPanel2 As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents XrLabel13 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel14 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents adres As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel9 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel6 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents farzand As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents posti As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tel As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hamrah2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents shenasnameh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hamrah1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents meli As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents name1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel8 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel10 As DevExpress.XtraReports.UI.XRLabel
End Class
