Partial Class print_gozaresh_jameh_kharid
    Inherits DevExpress.XtraReports.UI.XtraReport

    'NOTE: The following procedure is required by the report designer
    'It can be modified using the report designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        DataField = New DevExpress.XtraReports.UI.XRControlStyle()
        PageInfo = New DevExpress.XtraReports.UI.XRControlStyle()
        FieldCaption = New DevExpress.XtraReports.UI.XRControlStyle()
        Title = New DevExpress.XtraReports.UI.XRControlStyle()
        BottomMarginBand1 = New DevExpress.XtraReports.UI.BottomMarginBand()
        TopMarginBand1 = New DevExpress.XtraReports.UI.TopMarginBand()
        PageFooterBand1 = New DevExpress.XtraReports.UI.PageFooterBand()
        XrLine1 = New DevExpress.XtraReports.UI.XRLine()
        Detail = New DevExpress.XtraReports.UI.DetailBand()
        name_kala = New DevExpress.XtraReports.UI.XRLabel()
        vahed = New DevExpress.XtraReports.UI.XRLabel()
        t_1 = New DevExpress.XtraReports.UI.XRLabel()
        f_1 = New DevExpress.XtraReports.UI.XRLabel()
        r_1 = New DevExpress.XtraReports.UI.XRLabel()
        m_1 = New DevExpress.XtraReports.UI.XRLabel()
        fi_1 = New DevExpress.XtraReports.UI.XRLabel()
        t_2 = New DevExpress.XtraReports.UI.XRLabel()
        f_2 = New DevExpress.XtraReports.UI.XRLabel()
        r_2 = New DevExpress.XtraReports.UI.XRLabel()
        m_2 = New DevExpress.XtraReports.UI.XRLabel()
        fi_2 = New DevExpress.XtraReports.UI.XRLabel()
        t_3 = New DevExpress.XtraReports.UI.XRLabel()
        f_3 = New DevExpress.XtraReports.UI.XRLabel()
        r_3 = New DevExpress.XtraReports.UI.XRLabel()
        m_3 = New DevExpress.XtraReports.UI.XRLabel()
        fi_3 = New DevExpress.XtraReports.UI.XRLabel()
        t_4 = New DevExpress.XtraReports.UI.XRLabel()
        f_4 = New DevExpress.XtraReports.UI.XRLabel()
        r_4 = New DevExpress.XtraReports.UI.XRLabel()
        m_4 = New DevExpress.XtraReports.UI.XRLabel()
        fi_4 = New DevExpress.XtraReports.UI.XRLabel()
        fi_5 = New DevExpress.XtraReports.UI.XRLabel()
        m_5 = New DevExpress.XtraReports.UI.XRLabel()
        r_5 = New DevExpress.XtraReports.UI.XRLabel()
        f_5 = New DevExpress.XtraReports.UI.XRLabel()
        t_5 = New DevExpress.XtraReports.UI.XRLabel()
        PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand()
        name_sherkat = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel33 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel34 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel35 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel36 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel37 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel38 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel39 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel40 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel41 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel42 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel25 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel26 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel27 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel28 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel29 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel30 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel11 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel88 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel21 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel3 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        XrPageInfo2 = New DevExpress.XtraReports.UI.XRPageInfo()
        XrLabel17 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel32 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel2 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel4 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel16 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel15 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel14 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel13 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel12 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel5 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel31 = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'DataField
        '
        DataField.BackColor = System.Drawing.Color.Transparent
        DataField.BorderColor = System.Drawing.Color.Black
        DataField.Borders = DevExpress.XtraPrinting.BorderSide.None
        DataField.BorderWidth = 1.0!
        DataField.Font = New System.Drawing.Font("Times New Roman", 10.0!)
        DataField.ForeColor = System.Drawing.Color.Black
        DataField.Name = "DataField"
        DataField.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        '
        'PageInfo
        '
        PageInfo.BackColor = System.Drawing.Color.Transparent
        PageInfo.BorderColor = System.Drawing.Color.Black
        PageInfo.Borders = DevExpress.XtraPrinting.BorderSide.None
        PageInfo.BorderWidth = 1.0!
        PageInfo.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Bold)
        PageInfo.ForeColor = System.Drawing.Color.Black
        PageInfo.Name = "PageInfo"
        '
        'FieldCaption
        '
        FieldCaption.BackColor = System.Drawing.Color.Transparent
        FieldCaption.BorderColor = System.Drawing.Color.Black
        FieldCaption.Borders = DevExpress.XtraPrinting.BorderSide.None
        FieldCaption.BorderWidth = 1.0!
        FieldCaption.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        FieldCaption.ForeColor = System.Drawing.Color.Maroon
        FieldCaption.Name = "FieldCaption"
        '
        'Title
        '
        Title.BackColor = System.Drawing.Color.Transparent
        Title.BorderColor = System.Drawing.Color.Black
        Title.Borders = DevExpress.XtraPrinting.BorderSide.None
        Title.BorderWidth = 1.0!
        Title.Font = New System.Drawing.Font("Times New Roman", 20.0!, System.Drawing.FontStyle.Bold)
        Title.ForeColor = System.Drawing.Color.Maroon
        Title.Name = "Title"
        '
        'BottomMarginBand1
        '
        BottomMarginBand1.HeightF = 10.75004!
        BottomMarginBand1.Name = "BottomMarginBand1"
        '
        'TopMarginBand1
        '
        TopMarginBand1.HeightF = 22.0!
        TopMarginBand1.Name = "TopMarginBand1"
        '
        'PageFooterBand1
        '
        PageFooterBand1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {XrLine1})
        PageFooterBand1.HeightF = 27.0833!
        PageFooterBand1.Name = "PageFooterBand1"
        '
        'XrLine1
        '
        XrLine1.BackColor = System.Drawing.Color.Black
        XrLine1.LocationFloat = New DevExpress.Utils.PointFloat(5.5631E-05!, 0!)
        XrLine1.Name = "XrLine1"
        XrLine1.SizeF = New System.Drawing.SizeF(1123.583!, 2.166667!)
        XrLine1.StylePriority.UseBackColor = False
        '
        'Detail
        '
        Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {name_kala, vahed, t_1, f_1, r_1, m_1, fi_1, t_2, f_2, r_2, m_2, fi_2, t_3, f_3, r_3, m_3, fi_3, t_4, f_4, r_4, m_4, fi_4, fi_5, m_5, r_5, f_5, t_5})
        Detail.HeightF = 50.0!
        Detail.Name = "Detail"
        Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'name_kala
        '
        name_kala.BackColor = System.Drawing.Color.White
        name_kala.Borders = DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Left
        name_kala.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.name_kala", "{0:#,#}")})
        name_kala.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        name_kala.ForeColor = System.Drawing.Color.Black
        name_kala.LocationFloat = New DevExpress.Utils.PointFloat(941.9946!, 0!)
        name_kala.Name = "name_kala"
        name_kala.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        name_kala.SizeF = New System.Drawing.SizeF(181.5887!, 50.0!)
        name_kala.StyleName = "FieldCaption"
        name_kala.StylePriority.UseBackColor = False
        name_kala.StylePriority.UseBorders = False
        name_kala.StylePriority.UseFont = False
        name_kala.StylePriority.UseForeColor = False
        name_kala.StylePriority.UseTextAlignment = False
        name_kala.Text = "t_m"
        name_kala.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        name_kala.WordWrap = False
        '
        'vahed
        '
        vahed.BackColor = System.Drawing.Color.White
        vahed.Borders = DevExpress.XtraPrinting.BorderSide.Top
        vahed.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.vahed", "{0:#,#}")})
        vahed.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        vahed.ForeColor = System.Drawing.Color.Black
        vahed.LocationFloat = New DevExpress.Utils.PointFloat(906.6456!, 0!)
        vahed.Name = "vahed"
        vahed.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        vahed.SizeF = New System.Drawing.SizeF(35.349!, 50.0!)
        vahed.StyleName = "FieldCaption"
        vahed.StylePriority.UseBackColor = False
        vahed.StylePriority.UseBorders = False
        vahed.StylePriority.UseFont = False
        vahed.StylePriority.UseForeColor = False
        vahed.StylePriority.UseTextAlignment = False
        vahed.Text = "t_m"
        vahed.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        vahed.WordWrap = False
        '
        't_1
        '
        t_1.BackColor = System.Drawing.Color.White
        t_1.Borders = DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Top
        t_1.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.t_1", "{0:#,#}")})
        t_1.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        t_1.ForeColor = System.Drawing.Color.Black
        t_1.LocationFloat = New DevExpress.Utils.PointFloat(859.2607!, 0!)
        t_1.Name = "t_1"
        t_1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        t_1.SizeF = New System.Drawing.SizeF(47.38489!, 25.0!)
        t_1.StyleName = "FieldCaption"
        t_1.StylePriority.UseBackColor = False
        t_1.StylePriority.UseBorders = False
        t_1.StylePriority.UseFont = False
        t_1.StylePriority.UseForeColor = False
        t_1.StylePriority.UseTextAlignment = False
        t_1.Text = "t_m"
        t_1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        t_1.WordWrap = False
        '
        'f_1
        '
        f_1.BackColor = System.Drawing.Color.White
        f_1.Borders = DevExpress.XtraPrinting.BorderSide.Top
        f_1.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.f_1", "{0:#,#}")})
        f_1.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        f_1.ForeColor = System.Drawing.Color.Black
        f_1.LocationFloat = New DevExpress.Utils.PointFloat(725.8749!, 0!)
        f_1.Name = "f_1"
        f_1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        f_1.SizeF = New System.Drawing.SizeF(131.7501!, 25.0!)
        f_1.StyleName = "FieldCaption"
        f_1.StylePriority.UseBackColor = False
        f_1.StylePriority.UseBorderDashStyle = False
        f_1.StylePriority.UseBorders = False
        f_1.StylePriority.UseFont = False
        f_1.StylePriority.UseForeColor = False
        f_1.StylePriority.UseTextAlignment = False
        f_1.Text = "r_m"
        f_1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        f_1.WordWrap = False
        '
        'r_1
        '
        r_1.BackColor = System.Drawing.Color.White
        r_1.Borders = DevExpress.XtraPrinting.BorderSide.Right
        r_1.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.r_1", "{0:#,#}")})
        r_1.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        r_1.ForeColor = System.Drawing.Color.Black
        r_1.LocationFloat = New DevExpress.Utils.PointFloat(725.8752!, 25.0!)
        r_1.Name = "r_1"
        r_1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        r_1.SizeF = New System.Drawing.SizeF(85.625!, 25.0!)
        r_1.StyleName = "FieldCaption"
        r_1.StylePriority.UseBackColor = False
        r_1.StylePriority.UseBorders = False
        r_1.StylePriority.UseFont = False
        r_1.StylePriority.UseForeColor = False
        r_1.StylePriority.UseTextAlignment = False
        r_1.Text = "r_m"
        r_1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        r_1.WordWrap = False
        '
        'm_1
        '
        m_1.BackColor = System.Drawing.Color.White
        m_1.Borders = DevExpress.XtraPrinting.BorderSide.Right
        m_1.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.m_1", "{0:#,#}")})
        m_1.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        m_1.ForeColor = System.Drawing.Color.Black
        m_1.LocationFloat = New DevExpress.Utils.PointFloat(859.2607!, 25.0!)
        m_1.Name = "m_1"
        m_1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        m_1.SizeF = New System.Drawing.SizeF(47.38483!, 25.0!)
        m_1.StyleName = "FieldCaption"
        m_1.StylePriority.UseBackColor = False
        m_1.StylePriority.UseBorders = False
        m_1.StylePriority.UseFont = False
        m_1.StylePriority.UseForeColor = False
        m_1.StylePriority.UseTextAlignment = False
        m_1.Text = "t_m"
        m_1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        m_1.WordWrap = False
        '
        'fi_1
        '
        fi_1.BackColor = System.Drawing.Color.PeachPuff
        fi_1.Borders = DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Top
        fi_1.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.fi_1", "{0:#,#}")})
        fi_1.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        fi_1.ForeColor = System.Drawing.Color.Black
        fi_1.LocationFloat = New DevExpress.Utils.PointFloat(811.5001!, 25.0!)
        fi_1.Name = "fi_1"
        fi_1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        fi_1.SizeF = New System.Drawing.SizeF(47.07275!, 25.0!)
        fi_1.StyleName = "FieldCaption"
        fi_1.StylePriority.UseBackColor = False
        fi_1.StylePriority.UseBorders = False
        fi_1.StylePriority.UseFont = False
        fi_1.StylePriority.UseForeColor = False
        fi_1.StylePriority.UseTextAlignment = False
        fi_1.Text = "t_m"
        fi_1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        fi_1.WordWrap = False
        '
        't_2
        '
        t_2.BackColor = System.Drawing.Color.White
        t_2.Borders = DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Top
        t_2.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.t_2", "{0:#,#}")})
        t_2.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        t_2.ForeColor = System.Drawing.Color.Black
        t_2.LocationFloat = New DevExpress.Utils.PointFloat(675.4901!, 0!)
        t_2.Name = "t_2"
        t_2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        t_2.SizeF = New System.Drawing.SizeF(49.38489!, 25.0!)
        t_2.StyleName = "FieldCaption"
        t_2.StylePriority.UseBackColor = False
        t_2.StylePriority.UseBorders = False
        t_2.StylePriority.UseFont = False
        t_2.StylePriority.UseForeColor = False
        t_2.StylePriority.UseTextAlignment = False
        t_2.Text = "t_m"
        t_2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        t_2.WordWrap = False
        '
        'f_2
        '
        f_2.BackColor = System.Drawing.Color.White
        f_2.Borders = DevExpress.XtraPrinting.BorderSide.Top
        f_2.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.f_2", "{0:#,#}")})
        f_2.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        f_2.ForeColor = System.Drawing.Color.Black
        f_2.LocationFloat = New DevExpress.Utils.PointFloat(543.74!, 0!)
        f_2.Name = "f_2"
        f_2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        f_2.SizeF = New System.Drawing.SizeF(131.7501!, 25.0!)
        f_2.StyleName = "FieldCaption"
        f_2.StylePriority.UseBackColor = False
        f_2.StylePriority.UseBorders = False
        f_2.StylePriority.UseFont = False
        f_2.StylePriority.UseForeColor = False
        f_2.StylePriority.UseTextAlignment = False
        f_2.Text = "r_m"
        f_2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        f_2.WordWrap = False
        '
        'r_2
        '
        r_2.BackColor = System.Drawing.Color.White
        r_2.Borders = DevExpress.XtraPrinting.BorderSide.Right
        r_2.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.r_2", "{0:#,#}")})
        r_2.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        r_2.ForeColor = System.Drawing.Color.Black
        r_2.LocationFloat = New DevExpress.Utils.PointFloat(544.0521!, 25.0!)
        r_2.Name = "r_2"
        r_2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        r_2.SizeF = New System.Drawing.SizeF(84.37019!, 25.0!)
        r_2.StyleName = "FieldCaption"
        r_2.StylePriority.UseBackColor = False
        r_2.StylePriority.UseBorders = False
        r_2.StylePriority.UseFont = False
        r_2.StylePriority.UseForeColor = False
        r_2.StylePriority.UseTextAlignment = False
        r_2.Text = "r_m"
        r_2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        r_2.WordWrap = False
        '
        'm_2
        '
        m_2.BackColor = System.Drawing.Color.White
        m_2.Borders = DevExpress.XtraPrinting.BorderSide.Right
        m_2.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.m_2", "{0:#,#}")})
        m_2.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        m_2.ForeColor = System.Drawing.Color.Black
        m_2.LocationFloat = New DevExpress.Utils.PointFloat(675.4901!, 25.0!)
        m_2.Name = "m_2"
        m_2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        m_2.SizeF = New System.Drawing.SizeF(49.38495!, 25.0!)
        m_2.StyleName = "FieldCaption"
        m_2.StylePriority.UseBackColor = False
        m_2.StylePriority.UseBorders = False
        m_2.StylePriority.UseFont = False
        m_2.StylePriority.UseForeColor = False
        m_2.StylePriority.UseTextAlignment = False
        m_2.Text = "t_m"
        m_2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        m_2.WordWrap = False
        '
        'fi_2
        '
        fi_2.BackColor = System.Drawing.Color.PeachPuff
        fi_2.Borders = DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Top
        fi_2.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.fi_2", "{0:#,#}")})
        fi_2.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        fi_2.ForeColor = System.Drawing.Color.Black
        fi_2.LocationFloat = New DevExpress.Utils.PointFloat(628.7295!, 25.0!)
        fi_2.Name = "fi_2"
        fi_2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        fi_2.SizeF = New System.Drawing.SizeF(46.76056!, 25.0!)
        fi_2.StyleName = "FieldCaption"
        fi_2.StylePriority.UseBackColor = False
        fi_2.StylePriority.UseBorders = False
        fi_2.StylePriority.UseFont = False
        fi_2.StylePriority.UseForeColor = False
        fi_2.StylePriority.UseTextAlignment = False
        fi_2.Text = "t_m"
        fi_2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        fi_2.WordWrap = False
        '
        't_3
        '
        t_3.BackColor = System.Drawing.Color.White
        t_3.Borders = DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Top
        t_3.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.t_3", "{0:#,#}")})
        t_3.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        t_3.ForeColor = System.Drawing.Color.Black
        t_3.LocationFloat = New DevExpress.Utils.PointFloat(495.239!, 0!)
        t_3.Name = "t_3"
        t_3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        t_3.SizeF = New System.Drawing.SizeF(48.07263!, 25.0!)
        t_3.StyleName = "FieldCaption"
        t_3.StylePriority.UseBackColor = False
        t_3.StylePriority.UseBorders = False
        t_3.StylePriority.UseFont = False
        t_3.StylePriority.UseForeColor = False
        t_3.StylePriority.UseTextAlignment = False
        t_3.Text = "t_m"
        t_3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        t_3.WordWrap = False
        '
        'f_3
        '
        f_3.BackColor = System.Drawing.Color.White
        f_3.Borders = DevExpress.XtraPrinting.BorderSide.Top
        f_3.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.f_3", "{0:#,#}")})
        f_3.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        f_3.ForeColor = System.Drawing.Color.Black
        f_3.LocationFloat = New DevExpress.Utils.PointFloat(362.5412!, 0!)
        f_3.Name = "f_3"
        f_3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        f_3.SizeF = New System.Drawing.SizeF(132.6978!, 25.0!)
        f_3.StyleName = "FieldCaption"
        f_3.StylePriority.UseBackColor = False
        f_3.StylePriority.UseBorders = False
        f_3.StylePriority.UseFont = False
        f_3.StylePriority.UseForeColor = False
        f_3.StylePriority.UseTextAlignment = False
        f_3.Text = "r_m"
        f_3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        f_3.WordWrap = False
        '
        'r_3
        '
        r_3.BackColor = System.Drawing.Color.White
        r_3.Borders = DevExpress.XtraPrinting.BorderSide.Right
        r_3.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.r_3", "{0:#,#}")})
        r_3.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        r_3.ForeColor = System.Drawing.Color.Black
        r_3.LocationFloat = New DevExpress.Utils.PointFloat(362.5412!, 25.0!)
        r_3.Name = "r_3"
        r_3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        r_3.SizeF = New System.Drawing.SizeF(82.37!, 25.0!)
        r_3.StyleName = "FieldCaption"
        r_3.StylePriority.UseBackColor = False
        r_3.StylePriority.UseBorders = False
        r_3.StylePriority.UseFont = False
        r_3.StylePriority.UseForeColor = False
        r_3.StylePriority.UseTextAlignment = False
        r_3.Text = "r_m"
        r_3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        r_3.WordWrap = False
        '
        'm_3
        '
        m_3.BackColor = System.Drawing.Color.White
        m_3.Borders = DevExpress.XtraPrinting.BorderSide.Right
        m_3.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.m_3", "{0:#,#}")})
        m_3.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        m_3.ForeColor = System.Drawing.Color.Black
        m_3.LocationFloat = New DevExpress.Utils.PointFloat(495.9269!, 25.0!)
        m_3.Name = "m_3"
        m_3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        m_3.SizeF = New System.Drawing.SizeF(47.3848!, 25.0!)
        m_3.StyleName = "FieldCaption"
        m_3.StylePriority.UseBackColor = False
        m_3.StylePriority.UseBorders = False
        m_3.StylePriority.UseFont = False
        m_3.StylePriority.UseForeColor = False
        m_3.StylePriority.UseTextAlignment = False
        m_3.Text = "t_m"
        m_3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        m_3.WordWrap = False
        '
        'fi_3
        '
        fi_3.BackColor = System.Drawing.Color.PeachPuff
        fi_3.Borders = DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Top
        fi_3.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.fi_3", "{0:#,#}")})
        fi_3.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        fi_3.ForeColor = System.Drawing.Color.Black
        fi_3.LocationFloat = New DevExpress.Utils.PointFloat(445.2184!, 25.0!)
        fi_3.Name = "fi_3"
        fi_3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        fi_3.SizeF = New System.Drawing.SizeF(50.02063!, 25.0!)
        fi_3.StyleName = "FieldCaption"
        fi_3.StylePriority.UseBackColor = False
        fi_3.StylePriority.UseBorders = False
        fi_3.StylePriority.UseFont = False
        fi_3.StylePriority.UseForeColor = False
        fi_3.StylePriority.UseTextAlignment = False
        fi_3.Text = "t_m"
        fi_3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        fi_3.WordWrap = False
        '
        't_4
        '
        t_4.BackColor = System.Drawing.Color.White
        t_4.Borders = DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Top
        t_4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.t_4", "{0:#,#}")})
        t_4.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        t_4.ForeColor = System.Drawing.Color.Black
        t_4.LocationFloat = New DevExpress.Utils.PointFloat(313.1562!, 0!)
        t_4.Name = "t_4"
        t_4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        t_4.SizeF = New System.Drawing.SizeF(48.38504!, 25.0!)
        t_4.StyleName = "FieldCaption"
        t_4.StylePriority.UseBackColor = False
        t_4.StylePriority.UseBorders = False
        t_4.StylePriority.UseFont = False
        t_4.StylePriority.UseForeColor = False
        t_4.StylePriority.UseTextAlignment = False
        t_4.Text = "t_m"
        t_4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        t_4.WordWrap = False
        '
        'f_4
        '
        f_4.BackColor = System.Drawing.Color.White
        f_4.Borders = DevExpress.XtraPrinting.BorderSide.Top
        f_4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.f_4", "{0:#,#}")})
        f_4.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        f_4.ForeColor = System.Drawing.Color.Black
        f_4.LocationFloat = New DevExpress.Utils.PointFloat(181.4061!, 0!)
        f_4.Name = "f_4"
        f_4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        f_4.SizeF = New System.Drawing.SizeF(131.7501!, 25.0!)
        f_4.StyleName = "FieldCaption"
        f_4.StylePriority.UseBackColor = False
        f_4.StylePriority.UseBorders = False
        f_4.StylePriority.UseFont = False
        f_4.StylePriority.UseForeColor = False
        f_4.StylePriority.UseTextAlignment = False
        f_4.Text = "r_m"
        f_4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        f_4.WordWrap = False
        '
        'r_4
        '
        r_4.BackColor = System.Drawing.Color.White
        r_4.Borders = DevExpress.XtraPrinting.BorderSide.Right
        r_4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.r_4", "{0:#,#}")})
        r_4.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        r_4.ForeColor = System.Drawing.Color.Black
        r_4.LocationFloat = New DevExpress.Utils.PointFloat(181.7182!, 25.0!)
        r_4.Name = "r_4"
        r_4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        r_4.SizeF = New System.Drawing.SizeF(84.67738!, 25.0!)
        r_4.StyleName = "FieldCaption"
        r_4.StylePriority.UseBackColor = False
        r_4.StylePriority.UseBorders = False
        r_4.StylePriority.UseFont = False
        r_4.StylePriority.UseForeColor = False
        r_4.StylePriority.UseTextAlignment = False
        r_4.Text = "r_m"
        r_4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        r_4.WordWrap = False
        '
        'm_4
        '
        m_4.BackColor = System.Drawing.Color.White
        m_4.Borders = DevExpress.XtraPrinting.BorderSide.Right
        m_4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.m_4", "{0:#,#}")})
        m_4.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        m_4.ForeColor = System.Drawing.Color.Black
        m_4.LocationFloat = New DevExpress.Utils.PointFloat(313.4683!, 25.0!)
        m_4.Name = "m_4"
        m_4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        m_4.SizeF = New System.Drawing.SizeF(48.07294!, 25.0!)
        m_4.StyleName = "FieldCaption"
        m_4.StylePriority.UseBackColor = False
        m_4.StylePriority.UseBorders = False
        m_4.StylePriority.UseFont = False
        m_4.StylePriority.UseForeColor = False
        m_4.StylePriority.UseTextAlignment = False
        m_4.Text = "t_m"
        m_4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        m_4.WordWrap = False
        '
        'fi_4
        '
        fi_4.BackColor = System.Drawing.Color.PeachPuff
        fi_4.Borders = DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Top
        fi_4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.fi_4", "{0:#,#}")})
        fi_4.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        fi_4.ForeColor = System.Drawing.Color.Black
        fi_4.LocationFloat = New DevExpress.Utils.PointFloat(266.3956!, 25.0!)
        fi_4.Name = "fi_4"
        fi_4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        fi_4.SizeF = New System.Drawing.SizeF(47.07278!, 25.0!)
        fi_4.StyleName = "FieldCaption"
        fi_4.StylePriority.UseBackColor = False
        fi_4.StylePriority.UseBorders = False
        fi_4.StylePriority.UseFont = False
        fi_4.StylePriority.UseForeColor = False
        fi_4.StylePriority.UseTextAlignment = False
        fi_4.Text = "t_m"
        fi_4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        fi_4.WordWrap = False
        '
        'fi_5
        '
        fi_5.BackColor = System.Drawing.Color.PeachPuff
        fi_5.Borders = DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Top
        fi_5.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.fi_5", "{0:#,#}")})
        fi_5.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        fi_5.ForeColor = System.Drawing.Color.Black
        fi_5.LocationFloat = New DevExpress.Utils.PointFloat(86.62507!, 25.0!)
        fi_5.Name = "fi_5"
        fi_5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        fi_5.SizeF = New System.Drawing.SizeF(47.07278!, 25.0!)
        fi_5.StyleName = "FieldCaption"
        fi_5.StylePriority.UseBackColor = False
        fi_5.StylePriority.UseBorders = False
        fi_5.StylePriority.UseFont = False
        fi_5.StylePriority.UseForeColor = False
        fi_5.StylePriority.UseTextAlignment = False
        fi_5.Text = "t_m"
        fi_5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        fi_5.WordWrap = False
        '
        'm_5
        '
        m_5.BackColor = System.Drawing.Color.White
        m_5.Borders = DevExpress.XtraPrinting.BorderSide.Right
        m_5.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.m_5", "{0:#,#}")})
        m_5.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        m_5.ForeColor = System.Drawing.Color.Black
        m_5.LocationFloat = New DevExpress.Utils.PointFloat(133.6978!, 25.0!)
        m_5.Name = "m_5"
        m_5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        m_5.SizeF = New System.Drawing.SizeF(47.07278!, 25.0!)
        m_5.StyleName = "FieldCaption"
        m_5.StylePriority.UseBackColor = False
        m_5.StylePriority.UseBorders = False
        m_5.StylePriority.UseFont = False
        m_5.StylePriority.UseForeColor = False
        m_5.StylePriority.UseTextAlignment = False
        m_5.Text = "t_m"
        m_5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        m_5.WordWrap = False
        '
        'r_5
        '
        r_5.BackColor = System.Drawing.Color.White
        r_5.Borders = DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right
        r_5.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.r_5", "{0:#,#}")})
        r_5.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        r_5.ForeColor = System.Drawing.Color.Black
        r_5.LocationFloat = New DevExpress.Utils.PointFloat(1.947713!, 25.0!)
        r_5.Name = "r_5"
        r_5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        r_5.SizeF = New System.Drawing.SizeF(84.37019!, 25.0!)
        r_5.StyleName = "FieldCaption"
        r_5.StylePriority.UseBackColor = False
        r_5.StylePriority.UseBorders = False
        r_5.StylePriority.UseFont = False
        r_5.StylePriority.UseForeColor = False
        r_5.StylePriority.UseTextAlignment = False
        r_5.Text = "r_m"
        r_5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        r_5.WordWrap = False
        '
        'f_5
        '
        f_5.BackColor = System.Drawing.Color.White
        f_5.Borders = DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top
        f_5.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.f_5", "{0:#,#}")})
        f_5.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        f_5.ForeColor = System.Drawing.Color.Black
        f_5.LocationFloat = New DevExpress.Utils.PointFloat(1.635567!, 0!)
        f_5.Name = "f_5"
        f_5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        f_5.SizeF = New System.Drawing.SizeF(131.7501!, 25.0!)
        f_5.StyleName = "FieldCaption"
        f_5.StylePriority.UseBackColor = False
        f_5.StylePriority.UseBorders = False
        f_5.StylePriority.UseFont = False
        f_5.StylePriority.UseForeColor = False
        f_5.StylePriority.UseTextAlignment = False
        f_5.Text = "r_m"
        f_5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        f_5.WordWrap = False
        '
        't_5
        '
        t_5.BackColor = System.Drawing.Color.White
        t_5.Borders = DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Top
        t_5.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "_temphoghogh.t_5", "{0:#,#}")})
        t_5.Font = New System.Drawing.Font("B Nazanin", 9.0!, System.Drawing.FontStyle.Bold)
        t_5.ForeColor = System.Drawing.Color.Black
        t_5.LocationFloat = New DevExpress.Utils.PointFloat(133.3857!, 0!)
        t_5.Name = "t_5"
        t_5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        t_5.SizeF = New System.Drawing.SizeF(47.07278!, 25.0!)
        t_5.StyleName = "FieldCaption"
        t_5.StylePriority.UseBackColor = False
        t_5.StylePriority.UseBorders = False
        t_5.StylePriority.UseFont = False
        t_5.StylePriority.UseForeColor = False
        t_5.StylePriority.UseTextAlignment = False
        t_5.Text = "t_m"
        t_5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        t_5.WordWrap = False
        '
        'PageHeader
        '
        PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {name_sherkat, XrLabel33, XrLabel34, XrLabel35, XrLabel36, XrLabel37, XrLabel38, XrLabel39, XrLabel40, XrLabel41, XrLabel42, XrLabel25, XrLabel26, XrLabel27, XrLabel28, XrLabel29, XrLabel30, XrLabel11, XrLabel88, XrLabel21, XrLabel3, XrLabel1, XrPageInfo2, XrLabel17, XrLabel32, XrLabel2, XrLabel4, XrLabel16, XrLabel15, XrLabel14, XrLabel13, XrLabel12, XrLabel5, XrLabel31})
        PageHeader.HeightF = 109.6696!
        PageHeader.Name = "PageHeader"
        '
        'name_sherkat
        '
        name_sherkat.BackColor = System.Drawing.Color.White
        name_sherkat.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold)
        name_sherkat.ForeColor = System.Drawing.Color.Navy
        name_sherkat.LocationFloat = New DevExpress.Utils.PointFloat(91.82695!, 0!)
        name_sherkat.Name = "name_sherkat"
        name_sherkat.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        name_sherkat.SizeF = New System.Drawing.SizeF(1025.381!, 30.88136!)
        name_sherkat.StyleName = "Title"
        name_sherkat.StylePriority.UseBackColor = False
        name_sherkat.StylePriority.UseFont = False
        name_sherkat.StylePriority.UseForeColor = False
        name_sherkat.StylePriority.UseTextAlignment = False
        name_sherkat.Text = "نام شرکت "
        name_sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'XrLabel33
        '
        XrLabel33.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel33.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel33.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel33.ForeColor = System.Drawing.Color.Black
        XrLabel33.LocationFloat = New DevExpress.Utils.PointFloat(680.0105!, 90.66956!)
        XrLabel33.Name = "XrLabel33"
        XrLabel33.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel33.SizeF = New System.Drawing.SizeF(46.07275!, 19.0!)
        XrLabel33.StyleName = "FieldCaption"
        XrLabel33.StylePriority.UseBackColor = False
        XrLabel33.StylePriority.UseBorders = False
        XrLabel33.StylePriority.UseFont = False
        XrLabel33.StylePriority.UseForeColor = False
        XrLabel33.StylePriority.UseTextAlignment = False
        XrLabel33.Text = "مقدار"
        XrLabel33.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel33.WordWrap = False
        '
        'XrLabel34
        '
        XrLabel34.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel34.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel34.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel34.ForeColor = System.Drawing.Color.Black
        XrLabel34.LocationFloat = New DevExpress.Utils.PointFloat(545.3128!, 89.66954!)
        XrLabel34.Name = "XrLabel34"
        XrLabel34.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel34.SizeF = New System.Drawing.SizeF(85.625!, 19.0!)
        XrLabel34.StyleName = "FieldCaption"
        XrLabel34.StylePriority.UseBackColor = False
        XrLabel34.StylePriority.UseBorders = False
        XrLabel34.StylePriority.UseFont = False
        XrLabel34.StylePriority.UseForeColor = False
        XrLabel34.StylePriority.UseTextAlignment = False
        XrLabel34.Text = "ریال"
        XrLabel34.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel34.WordWrap = False
        '
        'XrLabel35
        '
        XrLabel35.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel35.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel35.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel35.ForeColor = System.Drawing.Color.Black
        XrLabel35.LocationFloat = New DevExpress.Utils.PointFloat(630.9377!, 89.66954!)
        XrLabel35.Name = "XrLabel35"
        XrLabel35.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel35.SizeF = New System.Drawing.SizeF(47.07276!, 19.0!)
        XrLabel35.StyleName = "FieldCaption"
        XrLabel35.StylePriority.UseBackColor = False
        XrLabel35.StylePriority.UseBorders = False
        XrLabel35.StylePriority.UseFont = False
        XrLabel35.StylePriority.UseForeColor = False
        XrLabel35.StylePriority.UseTextAlignment = False
        XrLabel35.Text = "فی"
        XrLabel35.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel35.WordWrap = False
        '
        'XrLabel36
        '
        XrLabel36.BackColor = System.Drawing.Color.LightGray
        XrLabel36.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel36.Font = New System.Drawing.Font("B Traffic", 9.0!, System.Drawing.FontStyle.Bold)
        XrLabel36.ForeColor = System.Drawing.Color.Black
        XrLabel36.LocationFloat = New DevExpress.Utils.PointFloat(545.3127!, 43.88137!)
        XrLabel36.Name = "XrLabel36"
        XrLabel36.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel36.SizeF = New System.Drawing.SizeF(180.7706!, 25.0!)
        XrLabel36.StyleName = "FieldCaption"
        XrLabel36.StylePriority.UseBackColor = False
        XrLabel36.StylePriority.UseBorders = False
        XrLabel36.StylePriority.UseFont = False
        XrLabel36.StylePriority.UseForeColor = False
        XrLabel36.StylePriority.UseTextAlignment = False
        XrLabel36.Text = "خرید دوم"
        XrLabel36.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel36.WordWrap = False
        '
        'XrLabel37
        '
        XrLabel37.BackColor = System.Drawing.Color.LightGray
        XrLabel37.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel37.Font = New System.Drawing.Font("B Traffic", 9.0!, System.Drawing.FontStyle.Bold)
        XrLabel37.ForeColor = System.Drawing.Color.Black
        XrLabel37.LocationFloat = New DevExpress.Utils.PointFloat(727.0833!, 43.88134!)
        XrLabel37.Name = "XrLabel37"
        XrLabel37.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel37.SizeF = New System.Drawing.SizeF(180.7706!, 25.0!)
        XrLabel37.StyleName = "FieldCaption"
        XrLabel37.StylePriority.UseBackColor = False
        XrLabel37.StylePriority.UseBorders = False
        XrLabel37.StylePriority.UseFont = False
        XrLabel37.StylePriority.UseForeColor = False
        XrLabel37.StylePriority.UseTextAlignment = False
        XrLabel37.Text = "خرید اول"
        XrLabel37.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel37.WordWrap = False
        '
        'XrLabel38
        '
        XrLabel38.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel38.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel38.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel38.ForeColor = System.Drawing.Color.Black
        XrLabel38.LocationFloat = New DevExpress.Utils.PointFloat(812.7084!, 90.66949!)
        XrLabel38.Name = "XrLabel38"
        XrLabel38.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel38.SizeF = New System.Drawing.SizeF(47.07276!, 19.0!)
        XrLabel38.StyleName = "FieldCaption"
        XrLabel38.StylePriority.UseBackColor = False
        XrLabel38.StylePriority.UseBorders = False
        XrLabel38.StylePriority.UseFont = False
        XrLabel38.StylePriority.UseForeColor = False
        XrLabel38.StylePriority.UseTextAlignment = False
        XrLabel38.Text = "فی"
        XrLabel38.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel38.WordWrap = False
        '
        'XrLabel39
        '
        XrLabel39.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel39.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel39.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel39.ForeColor = System.Drawing.Color.Black
        XrLabel39.LocationFloat = New DevExpress.Utils.PointFloat(727.0834!, 90.66949!)
        XrLabel39.Name = "XrLabel39"
        XrLabel39.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel39.SizeF = New System.Drawing.SizeF(85.625!, 19.0!)
        XrLabel39.StyleName = "FieldCaption"
        XrLabel39.StylePriority.UseBackColor = False
        XrLabel39.StylePriority.UseBorders = False
        XrLabel39.StylePriority.UseFont = False
        XrLabel39.StylePriority.UseForeColor = False
        XrLabel39.StylePriority.UseTextAlignment = False
        XrLabel39.Text = "ریال"
        XrLabel39.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel39.WordWrap = False
        '
        'XrLabel40
        '
        XrLabel40.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel40.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel40.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel40.ForeColor = System.Drawing.Color.Black
        XrLabel40.LocationFloat = New DevExpress.Utils.PointFloat(861.7812!, 90.66956!)
        XrLabel40.Name = "XrLabel40"
        XrLabel40.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel40.SizeF = New System.Drawing.SizeF(46.07275!, 19.0!)
        XrLabel40.StyleName = "FieldCaption"
        XrLabel40.StylePriority.UseBackColor = False
        XrLabel40.StylePriority.UseBorders = False
        XrLabel40.StylePriority.UseFont = False
        XrLabel40.StylePriority.UseForeColor = False
        XrLabel40.StylePriority.UseTextAlignment = False
        XrLabel40.Text = "مقدار"
        XrLabel40.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel40.WordWrap = False
        '
        'XrLabel41
        '
        XrLabel41.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel41.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel41.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel41.ForeColor = System.Drawing.Color.Black
        XrLabel41.LocationFloat = New DevExpress.Utils.PointFloat(860.469!, 70.66955!)
        XrLabel41.Name = "XrLabel41"
        XrLabel41.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel41.SizeF = New System.Drawing.SizeF(47.38489!, 19.0!)
        XrLabel41.StyleName = "FieldCaption"
        XrLabel41.StylePriority.UseBackColor = False
        XrLabel41.StylePriority.UseBorders = False
        XrLabel41.StylePriority.UseFont = False
        XrLabel41.StylePriority.UseForeColor = False
        XrLabel41.StylePriority.UseTextAlignment = False
        XrLabel41.Text = "تاریخ"
        XrLabel41.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel41.WordWrap = False
        '
        'XrLabel42
        '
        XrLabel42.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel42.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel42.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel42.ForeColor = System.Drawing.Color.Black
        XrLabel42.LocationFloat = New DevExpress.Utils.PointFloat(727.0834!, 70.66955!)
        XrLabel42.Name = "XrLabel42"
        XrLabel42.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel42.SizeF = New System.Drawing.SizeF(132.6978!, 19.0!)
        XrLabel42.StyleName = "FieldCaption"
        XrLabel42.StylePriority.UseBackColor = False
        XrLabel42.StylePriority.UseBorders = False
        XrLabel42.StylePriority.UseFont = False
        XrLabel42.StylePriority.UseForeColor = False
        XrLabel42.StylePriority.UseTextAlignment = False
        XrLabel42.Text = "نام فروشنده"
        XrLabel42.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel42.WordWrap = False
        '
        'XrLabel25
        '
        XrLabel25.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel25.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel25.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel25.ForeColor = System.Drawing.Color.Black
        XrLabel25.LocationFloat = New DevExpress.Utils.PointFloat(363.7495!, 70.66952!)
        XrLabel25.Name = "XrLabel25"
        XrLabel25.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel25.SizeF = New System.Drawing.SizeF(132.6978!, 19.0!)
        XrLabel25.StyleName = "FieldCaption"
        XrLabel25.StylePriority.UseBackColor = False
        XrLabel25.StylePriority.UseBorders = False
        XrLabel25.StylePriority.UseFont = False
        XrLabel25.StylePriority.UseForeColor = False
        XrLabel25.StylePriority.UseTextAlignment = False
        XrLabel25.Text = "نام فروشنده"
        XrLabel25.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel25.WordWrap = False
        '
        'XrLabel26
        '
        XrLabel26.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel26.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel26.ForeColor = System.Drawing.Color.Black
        XrLabel26.LocationFloat = New DevExpress.Utils.PointFloat(497.1352!, 70.66955!)
        XrLabel26.Name = "XrLabel26"
        XrLabel26.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel26.SizeF = New System.Drawing.SizeF(47.38489!, 19.0!)
        XrLabel26.StyleName = "FieldCaption"
        XrLabel26.StylePriority.UseBackColor = False
        XrLabel26.StylePriority.UseBorders = False
        XrLabel26.StylePriority.UseFont = False
        XrLabel26.StylePriority.UseForeColor = False
        XrLabel26.StylePriority.UseTextAlignment = False
        XrLabel26.Text = "تاریخ"
        XrLabel26.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel26.WordWrap = False
        '
        'XrLabel27
        '
        XrLabel27.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel27.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel27.ForeColor = System.Drawing.Color.Black
        XrLabel27.LocationFloat = New DevExpress.Utils.PointFloat(498.4473!, 90.66953!)
        XrLabel27.Name = "XrLabel27"
        XrLabel27.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel27.SizeF = New System.Drawing.SizeF(46.07275!, 19.0!)
        XrLabel27.StyleName = "FieldCaption"
        XrLabel27.StylePriority.UseBackColor = False
        XrLabel27.StylePriority.UseBorders = False
        XrLabel27.StylePriority.UseFont = False
        XrLabel27.StylePriority.UseForeColor = False
        XrLabel27.StylePriority.UseTextAlignment = False
        XrLabel27.Text = "مقدار"
        XrLabel27.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel27.WordWrap = False
        '
        'XrLabel28
        '
        XrLabel28.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel28.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel28.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel28.ForeColor = System.Drawing.Color.Black
        XrLabel28.LocationFloat = New DevExpress.Utils.PointFloat(363.7495!, 90.66947!)
        XrLabel28.Name = "XrLabel28"
        XrLabel28.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel28.SizeF = New System.Drawing.SizeF(85.625!, 19.0!)
        XrLabel28.StyleName = "FieldCaption"
        XrLabel28.StylePriority.UseBackColor = False
        XrLabel28.StylePriority.UseBorders = False
        XrLabel28.StylePriority.UseFont = False
        XrLabel28.StylePriority.UseForeColor = False
        XrLabel28.StylePriority.UseTextAlignment = False
        XrLabel28.Text = "ریال"
        XrLabel28.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel28.WordWrap = False
        '
        'XrLabel29
        '
        XrLabel29.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel29.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel29.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel29.ForeColor = System.Drawing.Color.Black
        XrLabel29.LocationFloat = New DevExpress.Utils.PointFloat(449.3746!, 90.66947!)
        XrLabel29.Name = "XrLabel29"
        XrLabel29.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel29.SizeF = New System.Drawing.SizeF(47.07276!, 19.0!)
        XrLabel29.StyleName = "FieldCaption"
        XrLabel29.StylePriority.UseBackColor = False
        XrLabel29.StylePriority.UseBorders = False
        XrLabel29.StylePriority.UseFont = False
        XrLabel29.StylePriority.UseForeColor = False
        XrLabel29.StylePriority.UseTextAlignment = False
        XrLabel29.Text = "فی"
        XrLabel29.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel29.WordWrap = False
        '
        'XrLabel30
        '
        XrLabel30.BackColor = System.Drawing.Color.LightGray
        XrLabel30.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel30.Font = New System.Drawing.Font("B Traffic", 9.0!, System.Drawing.FontStyle.Bold)
        XrLabel30.ForeColor = System.Drawing.Color.Black
        XrLabel30.LocationFloat = New DevExpress.Utils.PointFloat(363.7495!, 43.88134!)
        XrLabel30.Name = "XrLabel30"
        XrLabel30.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel30.SizeF = New System.Drawing.SizeF(180.7706!, 25.0!)
        XrLabel30.StyleName = "FieldCaption"
        XrLabel30.StylePriority.UseBackColor = False
        XrLabel30.StylePriority.UseBorders = False
        XrLabel30.StylePriority.UseFont = False
        XrLabel30.StylePriority.UseForeColor = False
        XrLabel30.StylePriority.UseTextAlignment = False
        XrLabel30.Text = "خرید سوم"
        XrLabel30.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel30.WordWrap = False
        '
        'XrLabel11
        '
        XrLabel11.BackColor = System.Drawing.Color.LightGray
        XrLabel11.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel11.Font = New System.Drawing.Font("B Traffic", 9.0!, System.Drawing.FontStyle.Bold)
        XrLabel11.ForeColor = System.Drawing.Color.Black
        XrLabel11.LocationFloat = New DevExpress.Utils.PointFloat(181.9789!, 43.88136!)
        XrLabel11.Name = "XrLabel11"
        XrLabel11.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel11.SizeF = New System.Drawing.SizeF(180.7706!, 25.0!)
        XrLabel11.StyleName = "FieldCaption"
        XrLabel11.StylePriority.UseBackColor = False
        XrLabel11.StylePriority.UseBorders = False
        XrLabel11.StylePriority.UseFont = False
        XrLabel11.StylePriority.UseForeColor = False
        XrLabel11.StylePriority.UseTextAlignment = False
        XrLabel11.Text = "خرید چهارم"
        XrLabel11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel11.WordWrap = False
        '
        'XrLabel88
        '
        XrLabel88.BackColor = System.Drawing.Color.LightGray
        XrLabel88.Borders = DevExpress.XtraPrinting.BorderSide.All
        XrLabel88.Font = New System.Drawing.Font("B Traffic", 9.0!, System.Drawing.FontStyle.Bold)
        XrLabel88.ForeColor = System.Drawing.Color.Black
        XrLabel88.LocationFloat = New DevExpress.Utils.PointFloat(1.208313!, 44.88136!)
        XrLabel88.Name = "XrLabel88"
        XrLabel88.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel88.SizeF = New System.Drawing.SizeF(180.7706!, 25.0!)
        XrLabel88.StyleName = "FieldCaption"
        XrLabel88.StylePriority.UseBackColor = False
        XrLabel88.StylePriority.UseBorders = False
        XrLabel88.StylePriority.UseFont = False
        XrLabel88.StylePriority.UseForeColor = False
        XrLabel88.StylePriority.UseTextAlignment = False
        XrLabel88.Text = "خرید آخر"
        XrLabel88.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel88.WordWrap = False
        '
        'XrLabel21
        '
        XrLabel21.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel21.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Left) _
            Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        XrLabel21.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        XrLabel21.ForeColor = System.Drawing.Color.Black
        XrLabel21.LocationFloat = New DevExpress.Utils.PointFloat(943.2029!, 43.88135!)
        XrLabel21.Name = "XrLabel21"
        XrLabel21.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel21.SizeF = New System.Drawing.SizeF(181.5887!, 65.78815!)
        XrLabel21.StyleName = "FieldCaption"
        XrLabel21.StylePriority.UseBackColor = False
        XrLabel21.StylePriority.UseBorders = False
        XrLabel21.StylePriority.UseFont = False
        XrLabel21.StylePriority.UseForeColor = False
        XrLabel21.StylePriority.UseTextAlignment = False
        XrLabel21.Text = "نام"
        XrLabel21.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel21.WordWrap = False
        '
        'XrLabel3
        '
        XrLabel3.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel3.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel3.ForeColor = System.Drawing.Color.Black
        XrLabel3.LocationFloat = New DevExpress.Utils.PointFloat(87.83338!, 90.6695!)
        XrLabel3.Name = "XrLabel3"
        XrLabel3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel3.SizeF = New System.Drawing.SizeF(47.07276!, 19.0!)
        XrLabel3.StyleName = "FieldCaption"
        XrLabel3.StylePriority.UseBackColor = False
        XrLabel3.StylePriority.UseBorders = False
        XrLabel3.StylePriority.UseFont = False
        XrLabel3.StylePriority.UseForeColor = False
        XrLabel3.StylePriority.UseTextAlignment = False
        XrLabel3.Text = "فی"
        XrLabel3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel3.WordWrap = False
        '
        'XrLabel1
        '
        XrLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel1.Borders = CType((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        XrLabel1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel1.ForeColor = System.Drawing.Color.Black
        XrLabel1.LocationFloat = New DevExpress.Utils.PointFloat(1.208361!, 90.6695!)
        XrLabel1.Name = "XrLabel1"
        XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel1.SizeF = New System.Drawing.SizeF(86.31786!, 19.0!)
        XrLabel1.StyleName = "FieldCaption"
        XrLabel1.StylePriority.UseBackColor = False
        XrLabel1.StylePriority.UseBorders = False
        XrLabel1.StylePriority.UseFont = False
        XrLabel1.StylePriority.UseForeColor = False
        XrLabel1.StylePriority.UseTextAlignment = False
        XrLabel1.Text = "ریال"
        XrLabel1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel1.WordWrap = False
        '
        'XrPageInfo2
        '
        XrPageInfo2.Font = New System.Drawing.Font("B Nazanin", 10.0!, System.Drawing.FontStyle.Bold)
        XrPageInfo2.Format = "صفحه {0} از {1}"
        XrPageInfo2.LocationFloat = New DevExpress.Utils.PointFloat(11.20831!, 4.0!)
        XrPageInfo2.Name = "XrPageInfo2"
        XrPageInfo2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrPageInfo2.SizeF = New System.Drawing.SizeF(78.63559!, 30.88136!)
        XrPageInfo2.StyleName = "PageInfo"
        XrPageInfo2.StylePriority.UseFont = False
        XrPageInfo2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'XrLabel17
        '
        XrLabel17.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel17.Borders = DevExpress.XtraPrinting.BorderSide.Top
        XrLabel17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel17.ForeColor = System.Drawing.Color.Black
        XrLabel17.LocationFloat = New DevExpress.Utils.PointFloat(907.8539!, 43.88135!)
        XrLabel17.Name = "XrLabel17"
        XrLabel17.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel17.SizeF = New System.Drawing.SizeF(35.34888!, 64.78816!)
        XrLabel17.StyleName = "FieldCaption"
        XrLabel17.StylePriority.UseBackColor = False
        XrLabel17.StylePriority.UseBorders = False
        XrLabel17.StylePriority.UseFont = False
        XrLabel17.StylePriority.UseForeColor = False
        XrLabel17.StylePriority.UseTextAlignment = False
        XrLabel17.Text = "واحد"
        XrLabel17.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel17.WordWrap = False
        '
        'XrLabel32
        '
        XrLabel32.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel32.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel32.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel32.ForeColor = System.Drawing.Color.Black
        XrLabel32.LocationFloat = New DevExpress.Utils.PointFloat(678.6984!, 70.66958!)
        XrLabel32.Name = "XrLabel32"
        XrLabel32.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel32.SizeF = New System.Drawing.SizeF(47.38489!, 19.0!)
        XrLabel32.StyleName = "FieldCaption"
        XrLabel32.StylePriority.UseBackColor = False
        XrLabel32.StylePriority.UseBorders = False
        XrLabel32.StylePriority.UseFont = False
        XrLabel32.StylePriority.UseForeColor = False
        XrLabel32.StylePriority.UseTextAlignment = False
        XrLabel32.Text = "تاریخ"
        XrLabel32.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel32.WordWrap = False
        '
        'XrLabel2
        '
        XrLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel2.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel2.ForeColor = System.Drawing.Color.Black
        XrLabel2.LocationFloat = New DevExpress.Utils.PointFloat(134.9061!, 90.66953!)
        XrLabel2.Name = "XrLabel2"
        XrLabel2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel2.SizeF = New System.Drawing.SizeF(47.07276!, 19.0!)
        XrLabel2.StyleName = "FieldCaption"
        XrLabel2.StylePriority.UseBackColor = False
        XrLabel2.StylePriority.UseBorders = False
        XrLabel2.StylePriority.UseFont = False
        XrLabel2.StylePriority.UseForeColor = False
        XrLabel2.StylePriority.UseTextAlignment = False
        XrLabel2.Text = "مقدار"
        XrLabel2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel2.WordWrap = False
        '
        'XrLabel4
        '
        XrLabel4.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel4.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel4.ForeColor = System.Drawing.Color.Black
        XrLabel4.LocationFloat = New DevExpress.Utils.PointFloat(1.208369!, 71.66954!)
        XrLabel4.Name = "XrLabel4"
        XrLabel4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel4.SizeF = New System.Drawing.SizeF(133.3856!, 19.0!)
        XrLabel4.StyleName = "FieldCaption"
        XrLabel4.StylePriority.UseBackColor = False
        XrLabel4.StylePriority.UseBorders = False
        XrLabel4.StylePriority.UseFont = False
        XrLabel4.StylePriority.UseForeColor = False
        XrLabel4.StylePriority.UseTextAlignment = False
        XrLabel4.Text = "نام فروشنده"
        XrLabel4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel4.WordWrap = False
        '
        'XrLabel16
        '
        XrLabel16.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel16.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel16.ForeColor = System.Drawing.Color.Black
        XrLabel16.LocationFloat = New DevExpress.Utils.PointFloat(181.9789!, 70.66956!)
        XrLabel16.Name = "XrLabel16"
        XrLabel16.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel16.SizeF = New System.Drawing.SizeF(132.6978!, 19.0!)
        XrLabel16.StyleName = "FieldCaption"
        XrLabel16.StylePriority.UseBackColor = False
        XrLabel16.StylePriority.UseBorders = False
        XrLabel16.StylePriority.UseFont = False
        XrLabel16.StylePriority.UseForeColor = False
        XrLabel16.StylePriority.UseTextAlignment = False
        XrLabel16.Text = "نام فروشنده"
        XrLabel16.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel16.WordWrap = False
        '
        'XrLabel15
        '
        XrLabel15.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel15.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel15.ForeColor = System.Drawing.Color.Black
        XrLabel15.LocationFloat = New DevExpress.Utils.PointFloat(315.3646!, 70.66956!)
        XrLabel15.Name = "XrLabel15"
        XrLabel15.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel15.SizeF = New System.Drawing.SizeF(47.38489!, 19.0!)
        XrLabel15.StyleName = "FieldCaption"
        XrLabel15.StylePriority.UseBackColor = False
        XrLabel15.StylePriority.UseBorders = False
        XrLabel15.StylePriority.UseFont = False
        XrLabel15.StylePriority.UseForeColor = False
        XrLabel15.StylePriority.UseTextAlignment = False
        XrLabel15.Text = "تاریخ"
        XrLabel15.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel15.WordWrap = False
        '
        'XrLabel14
        '
        XrLabel14.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel14.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel14.ForeColor = System.Drawing.Color.Black
        XrLabel14.LocationFloat = New DevExpress.Utils.PointFloat(316.6767!, 90.66954!)
        XrLabel14.Name = "XrLabel14"
        XrLabel14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel14.SizeF = New System.Drawing.SizeF(46.07275!, 19.0!)
        XrLabel14.StyleName = "FieldCaption"
        XrLabel14.StylePriority.UseBackColor = False
        XrLabel14.StylePriority.UseBorders = False
        XrLabel14.StylePriority.UseFont = False
        XrLabel14.StylePriority.UseForeColor = False
        XrLabel14.StylePriority.UseTextAlignment = False
        XrLabel14.Text = "مقدار"
        XrLabel14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel14.WordWrap = False
        '
        'XrLabel13
        '
        XrLabel13.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel13.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel13.ForeColor = System.Drawing.Color.Black
        XrLabel13.LocationFloat = New DevExpress.Utils.PointFloat(181.9789!, 89.66951!)
        XrLabel13.Name = "XrLabel13"
        XrLabel13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel13.SizeF = New System.Drawing.SizeF(85.625!, 19.0!)
        XrLabel13.StyleName = "FieldCaption"
        XrLabel13.StylePriority.UseBackColor = False
        XrLabel13.StylePriority.UseBorders = False
        XrLabel13.StylePriority.UseFont = False
        XrLabel13.StylePriority.UseForeColor = False
        XrLabel13.StylePriority.UseTextAlignment = False
        XrLabel13.Text = "ریال"
        XrLabel13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel13.WordWrap = False
        '
        'XrLabel12
        '
        XrLabel12.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel12.Borders = DevExpress.XtraPrinting.BorderSide.Right
        XrLabel12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel12.ForeColor = System.Drawing.Color.Black
        XrLabel12.LocationFloat = New DevExpress.Utils.PointFloat(267.6039!, 89.66951!)
        XrLabel12.Name = "XrLabel12"
        XrLabel12.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel12.SizeF = New System.Drawing.SizeF(47.07276!, 19.0!)
        XrLabel12.StyleName = "FieldCaption"
        XrLabel12.StylePriority.UseBackColor = False
        XrLabel12.StylePriority.UseBorders = False
        XrLabel12.StylePriority.UseFont = False
        XrLabel12.StylePriority.UseForeColor = False
        XrLabel12.StylePriority.UseTextAlignment = False
        XrLabel12.Text = "فی"
        XrLabel12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel12.WordWrap = False
        '
        'XrLabel5
        '
        XrLabel5.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel5.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel5.ForeColor = System.Drawing.Color.Black
        XrLabel5.LocationFloat = New DevExpress.Utils.PointFloat(134.594!, 71.66954!)
        XrLabel5.Name = "XrLabel5"
        XrLabel5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel5.SizeF = New System.Drawing.SizeF(47.07276!, 19.0!)
        XrLabel5.StyleName = "FieldCaption"
        XrLabel5.StylePriority.UseBackColor = False
        XrLabel5.StylePriority.UseBorders = False
        XrLabel5.StylePriority.UseFont = False
        XrLabel5.StylePriority.UseForeColor = False
        XrLabel5.StylePriority.UseTextAlignment = False
        XrLabel5.Text = "تاریخ"
        XrLabel5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel5.WordWrap = False
        '
        'XrLabel31
        '
        XrLabel31.BackColor = System.Drawing.Color.WhiteSmoke
        XrLabel31.Borders = CType((DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        XrLabel31.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        XrLabel31.ForeColor = System.Drawing.Color.Black
        XrLabel31.LocationFloat = New DevExpress.Utils.PointFloat(545.3128!, 70.66958!)
        XrLabel31.Name = "XrLabel31"
        XrLabel31.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        XrLabel31.SizeF = New System.Drawing.SizeF(132.6978!, 19.0!)
        XrLabel31.StyleName = "FieldCaption"
        XrLabel31.StylePriority.UseBackColor = False
        XrLabel31.StylePriority.UseBorders = False
        XrLabel31.StylePriority.UseFont = False
        XrLabel31.StylePriority.UseForeColor = False
        XrLabel31.StylePriority.UseTextAlignment = False
        XrLabel31.Text = "نام فروشنده"
        XrLabel31.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrLabel31.WordWrap = False
        '
        'print_gozaresh_jameh_kharid
        '
        Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Detail, PageFooterBand1, TopMarginBand1, BottomMarginBand1, PageHeader})
        Me.Font = New System.Drawing.Font("B Traffic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Landscape = True
        Margins = New System.Drawing.Printing.Margins(24, 19, 22, 11)
        PageHeight = 827
        PageWidth = 1169
        PaperKind = System.Drawing.Printing.PaperKind.A4
        StyleSheet.AddRange(New DevExpress.XtraReports.UI.XRControlStyle() {DataField, PageInfo, FieldCaption, Title})
        Version = "13.1"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub


End Class
