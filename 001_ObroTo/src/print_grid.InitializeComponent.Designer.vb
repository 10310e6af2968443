Imports DevExpress.XtraReports.UI

Partial Class print_grid
    Inherits DevExpress.XtraReports.UI.XtraReport

    'NOTE: The following procedure is required by the report designer
    'It can be modified using the report designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim XrSummary1 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary3 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary4 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary5 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary2 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary6 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary7 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary8 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary9 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary10 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary11 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary12 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary13 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary14 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary15 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary16 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary17 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary18 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary19 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary20 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary21 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary22 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary23 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary24 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary25 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary26 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary27 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary28 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary29 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        OddStyle = New DevExpress.XtraReports.UI.XRControlStyle()
        EvenStyle = New DevExpress.XtraReports.UI.XRControlStyle()
        TableHeader = New DevExpress.XtraReports.UI.XRControlStyle()
        FooterLine = New DevExpress.XtraReports.UI.XRControlStyle()
        Lines = New DevExpress.XtraReports.UI.XRControlStyle()
        Detail = New DevExpress.XtraReports.UI.DetailBand()
        fild13 = New DevExpress.XtraReports.UI.XRLabel()
        fild12 = New DevExpress.XtraReports.UI.XRLabel()
        fild11 = New DevExpress.XtraReports.UI.XRLabel()
        fild10 = New DevExpress.XtraReports.UI.XRLabel()
        fild9 = New DevExpress.XtraReports.UI.XRLabel()
        fild8 = New DevExpress.XtraReports.UI.XRLabel()
        fild7 = New DevExpress.XtraReports.UI.XRLabel()
        fild6 = New DevExpress.XtraReports.UI.XRLabel()
        fild5 = New DevExpress.XtraReports.UI.XRLabel()
        fild4 = New DevExpress.XtraReports.UI.XRLabel()
        fild3 = New DevExpress.XtraReports.UI.XRLabel()
        fild2 = New DevExpress.XtraReports.UI.XRLabel()
        fild1 = New DevExpress.XtraReports.UI.XRLabel()
        fild0 = New DevExpress.XtraReports.UI.XRLabel()
        fild14 = New DevExpress.XtraReports.UI.XRLabel()
        Header = New DevExpress.XtraReports.UI.XRControlStyle()
        PageHeaderBand1 = New DevExpress.XtraReports.UI.PageHeaderBand()
        hed2 = New DevExpress.XtraReports.UI.XRLabel()
        hed1 = New DevExpress.XtraReports.UI.XRLabel()
        hed0 = New DevExpress.XtraReports.UI.XRLabel()
        hed6 = New DevExpress.XtraReports.UI.XRLabel()
        hed5 = New DevExpress.XtraReports.UI.XRLabel()
        hed3 = New DevExpress.XtraReports.UI.XRLabel()
        hed4 = New DevExpress.XtraReports.UI.XRLabel()
        hed10 = New DevExpress.XtraReports.UI.XRLabel()
        hed9 = New DevExpress.XtraReports.UI.XRLabel()
        hed7 = New DevExpress.XtraReports.UI.XRLabel()
        hed8 = New DevExpress.XtraReports.UI.XRLabel()
        hed12 = New DevExpress.XtraReports.UI.XRLabel()
        hed11 = New DevExpress.XtraReports.UI.XRLabel()
        hed13 = New DevExpress.XtraReports.UI.XRLabel()
        hed14 = New DevExpress.XtraReports.UI.XRLabel()
        text2 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel11 = New DevExpress.XtraReports.UI.XRLabel()
        tarikh_roz = New DevExpress.XtraReports.UI.XRLabel()
        text1 = New DevExpress.XtraReports.UI.XRLabel()
        sherkat = New DevExpress.XtraReports.UI.XRLabel()
        XrTableRow1 = New DevExpress.XtraReports.UI.XRTableRow()
        XrTableCell1 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell2 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell3 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableRow2 = New DevExpress.XtraReports.UI.XRTableRow()
        XrTableCell4 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell5 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell6 = New DevExpress.XtraReports.UI.XRTableCell()
        Title = New DevExpress.XtraReports.UI.XRControlStyle()
        FieldCaption = New DevExpress.XtraReports.UI.XRControlStyle()
        PageInfo = New DevExpress.XtraReports.UI.XRControlStyle()
        DataField = New DevExpress.XtraReports.UI.XRControlStyle()
        TopMarginBand1 = New DevExpress.XtraReports.UI.TopMarginBand()
        BottomMarginBand1 = New DevExpress.XtraReports.UI.BottomMarginBand()
        XrLabel15 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel14 = New DevExpress.XtraReports.UI.XRLabel()
        XrLabel13 = New DevExpress.XtraReports.UI.XRLabel()
        ReportFooter = New DevExpress.XtraReports.UI.ReportFooterBand()
        jam10 = New DevExpress.XtraReports.UI.XRLabel()
        jam0 = New DevExpress.XtraReports.UI.XRLabel()
        jam1 = New DevExpress.XtraReports.UI.XRLabel()
        jam2 = New DevExpress.XtraReports.UI.XRLabel()
        jam3 = New DevExpress.XtraReports.UI.XRLabel()
        jam4 = New DevExpress.XtraReports.UI.XRLabel()
        jam5 = New DevExpress.XtraReports.UI.XRLabel()
        jam6 = New DevExpress.XtraReports.UI.XRLabel()
        jam7 = New DevExpress.XtraReports.UI.XRLabel()
        jam8 = New DevExpress.XtraReports.UI.XRLabel()
        jam9 = New DevExpress.XtraReports.UI.XRLabel()
        jam14 = New DevExpress.XtraReports.UI.XRLabel()
        jam11 = New DevExpress.XtraReports.UI.XRLabel()
        jam12 = New DevExpress.XtraReports.UI.XRLabel()
        jam13 = New DevExpress.XtraReports.UI.XRLabel()
        PageFooter = New DevExpress.XtraReports.UI.PageFooterBand()
        name_user = New DevExpress.XtraReports.UI.XRLabel()
        jam_s3 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s12 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s11 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s14 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s9 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s8 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s7 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s6 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s5 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s4 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s13 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s2 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s1 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s0 = New DevExpress.XtraReports.UI.XRLabel()
        jam_s10 = New DevExpress.XtraReports.UI.XRLabel()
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
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.fild13, Me.fild12, Me.fild11, Me.fild10, Me.fild9, Me.fild8, Me.fild7, Me.fild6, Me.fild5, Me.fild4, Me.fild3, Me.fild2, Me.fild1, Me.fild0, Me.fild14})
        Me.Detail.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Detail.HeightF = 45.54168!
        Me.Detail.KeepTogether = True
        Me.Detail.KeepTogetherWithDetailReports = True
        Me.Detail.MultiColumn.Mode = DevExpress.XtraReports.UI.MultiColumnMode.UseColumnCount
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.StylePriority.UseBorders = False
        Me.Detail.StylePriority.UseFont = False
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'fild13
        '
        Me.fild13.BackColor = System.Drawing.Color.White
        Me.fild13.BorderColor = System.Drawing.Color.Navy
        Me.fild13.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild13.BorderWidth = 1
        Me.fild13.CanGrow = False
        Me.fild13.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild13", "{0:#,#}")})
        Me.fild13.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild13.ForeColor = System.Drawing.Color.Black
        Me.fild13.LocationFloat = New DevExpress.Utils.PointFloat(57.86307!, 0.0!)
        Me.fild13.Name = "fild13"
        Me.fild13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild13.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild13.StylePriority.UseBackColor = False
        Me.fild13.StylePriority.UseBorderColor = False
        Me.fild13.StylePriority.UseBorders = False
        Me.fild13.StylePriority.UseBorderWidth = False
        Me.fild13.StylePriority.UseFont = False
        Me.fild13.StylePriority.UseForeColor = False
        Me.fild13.StylePriority.UsePadding = False
        Me.fild13.StylePriority.UseTextAlignment = False
        Me.fild13.Text = "XrLabel2"
        Me.fild13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild13.Visible = False
        '
        'fild12
        '
        Me.fild12.BackColor = System.Drawing.Color.White
        Me.fild12.BorderColor = System.Drawing.Color.Navy
        Me.fild12.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild12.BorderWidth = 1
        Me.fild12.CanGrow = False
        Me.fild12.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild12", "{0:#,#}")})
        Me.fild12.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild12.ForeColor = System.Drawing.Color.Black
        Me.fild12.LocationFloat = New DevExpress.Utils.PointFloat(120.3631!, 0.0!)
        Me.fild12.Name = "fild12"
        Me.fild12.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild12.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild12.StylePriority.UseBackColor = False
        Me.fild12.StylePriority.UseBorderColor = False
        Me.fild12.StylePriority.UseBorders = False
        Me.fild12.StylePriority.UseBorderWidth = False
        Me.fild12.StylePriority.UseFont = False
        Me.fild12.StylePriority.UseForeColor = False
        Me.fild12.StylePriority.UsePadding = False
        Me.fild12.StylePriority.UseTextAlignment = False
        Me.fild12.Text = "XrLabel2"
        Me.fild12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild12.Visible = False
        '
        'fild11
        '
        Me.fild11.BackColor = System.Drawing.Color.White
        Me.fild11.BorderColor = System.Drawing.Color.Navy
        Me.fild11.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild11.BorderWidth = 1
        Me.fild11.CanGrow = False
        Me.fild11.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild11", "{0:#,#}")})
        Me.fild11.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild11.ForeColor = System.Drawing.Color.Black
        Me.fild11.LocationFloat = New DevExpress.Utils.PointFloat(179.2603!, 0.0!)
        Me.fild11.Name = "fild11"
        Me.fild11.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild11.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild11.StylePriority.UseBackColor = False
        Me.fild11.StylePriority.UseBorderColor = False
        Me.fild11.StylePriority.UseBorders = False
        Me.fild11.StylePriority.UseBorderWidth = False
        Me.fild11.StylePriority.UseFont = False
        Me.fild11.StylePriority.UseForeColor = False
        Me.fild11.StylePriority.UsePadding = False
        Me.fild11.StylePriority.UseTextAlignment = False
        Me.fild11.Text = "XrLabel2"
        Me.fild11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild11.Visible = False
        '
        'fild10
        '
        Me.fild10.BackColor = System.Drawing.Color.White
        Me.fild10.BorderColor = System.Drawing.Color.Navy
        Me.fild10.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild10.BorderWidth = 1
        Me.fild10.CanGrow = False
        Me.fild10.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild10", "{0:#,#}")})
        Me.fild10.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild10.ForeColor = System.Drawing.Color.Black
        Me.fild10.LocationFloat = New DevExpress.Utils.PointFloat(238.1576!, 0.0!)
        Me.fild10.Name = "fild10"
        Me.fild10.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild10.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild10.StylePriority.UseBackColor = False
        Me.fild10.StylePriority.UseBorderColor = False
        Me.fild10.StylePriority.UseBorders = False
        Me.fild10.StylePriority.UseBorderWidth = False
        Me.fild10.StylePriority.UseFont = False
        Me.fild10.StylePriority.UseForeColor = False
        Me.fild10.StylePriority.UsePadding = False
        Me.fild10.StylePriority.UseTextAlignment = False
        Me.fild10.Text = "XrLabel2"
        Me.fild10.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild10.Visible = False
        '
        'fild9
        '
        Me.fild9.BackColor = System.Drawing.Color.White
        Me.fild9.BorderColor = System.Drawing.Color.Navy
        Me.fild9.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild9.BorderWidth = 1
        Me.fild9.CanGrow = False
        Me.fild9.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild9", "{0:#,#}")})
        Me.fild9.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild9.ForeColor = System.Drawing.Color.Black
        Me.fild9.LocationFloat = New DevExpress.Utils.PointFloat(297.0549!, 0.0!)
        Me.fild9.Name = "fild9"
        Me.fild9.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild9.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild9.StylePriority.UseBackColor = False
        Me.fild9.StylePriority.UseBorderColor = False
        Me.fild9.StylePriority.UseBorders = False
        Me.fild9.StylePriority.UseBorderWidth = False
        Me.fild9.StylePriority.UseFont = False
        Me.fild9.StylePriority.UseForeColor = False
        Me.fild9.StylePriority.UsePadding = False
        Me.fild9.StylePriority.UseTextAlignment = False
        Me.fild9.Text = "XrLabel2"
        Me.fild9.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild9.Visible = False
        '
        'fild8
        '
        Me.fild8.BackColor = System.Drawing.Color.White
        Me.fild8.BorderColor = System.Drawing.Color.Navy
        Me.fild8.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild8.BorderWidth = 1
        Me.fild8.CanGrow = False
        Me.fild8.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild8", "{0:#,#}")})
        Me.fild8.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild8.ForeColor = System.Drawing.Color.Black
        Me.fild8.LocationFloat = New DevExpress.Utils.PointFloat(355.9521!, 0.0!)
        Me.fild8.Name = "fild8"
        Me.fild8.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild8.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild8.StylePriority.UseBackColor = False
        Me.fild8.StylePriority.UseBorderColor = False
        Me.fild8.StylePriority.UseBorders = False
        Me.fild8.StylePriority.UseBorderWidth = False
        Me.fild8.StylePriority.UseFont = False
        Me.fild8.StylePriority.UseForeColor = False
        Me.fild8.StylePriority.UsePadding = False
        Me.fild8.StylePriority.UseTextAlignment = False
        Me.fild8.Text = "XrLabel2"
        Me.fild8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild8.Visible = False
        '
        'fild7
        '
        Me.fild7.BackColor = System.Drawing.Color.White
        Me.fild7.BorderColor = System.Drawing.Color.Navy
        Me.fild7.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild7.BorderWidth = 1
        Me.fild7.CanGrow = False
        Me.fild7.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild7", "{0:#,#}")})
        Me.fild7.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild7.ForeColor = System.Drawing.Color.Black
        Me.fild7.LocationFloat = New DevExpress.Utils.PointFloat(414.8494!, 0.0!)
        Me.fild7.Name = "fild7"
        Me.fild7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild7.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild7.StylePriority.UseBackColor = False
        Me.fild7.StylePriority.UseBorderColor = False
        Me.fild7.StylePriority.UseBorders = False
        Me.fild7.StylePriority.UseBorderWidth = False
        Me.fild7.StylePriority.UseFont = False
        Me.fild7.StylePriority.UseForeColor = False
        Me.fild7.StylePriority.UsePadding = False
        Me.fild7.StylePriority.UseTextAlignment = False
        Me.fild7.Text = "XrLabel2"
        Me.fild7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild7.Visible = False
        '
        'fild6
        '
        Me.fild6.BackColor = System.Drawing.Color.White
        Me.fild6.BorderColor = System.Drawing.Color.Navy
        Me.fild6.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild6.BorderWidth = 1
        Me.fild6.CanGrow = False
        Me.fild6.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild6", "{0:#,#}")})
        Me.fild6.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild6.ForeColor = System.Drawing.Color.Black
        Me.fild6.LocationFloat = New DevExpress.Utils.PointFloat(473.7466!, 0.0!)
        Me.fild6.Name = "fild6"
        Me.fild6.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild6.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild6.StylePriority.UseBackColor = False
        Me.fild6.StylePriority.UseBorderColor = False
        Me.fild6.StylePriority.UseBorders = False
        Me.fild6.StylePriority.UseBorderWidth = False
        Me.fild6.StylePriority.UseFont = False
        Me.fild6.StylePriority.UseForeColor = False
        Me.fild6.StylePriority.UsePadding = False
        Me.fild6.StylePriority.UseTextAlignment = False
        Me.fild6.Text = "XrLabel2"
        Me.fild6.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild6.Visible = False
        '
        'fild5
        '
        Me.fild5.BackColor = System.Drawing.Color.White
        Me.fild5.BorderColor = System.Drawing.Color.Navy
        Me.fild5.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild5.BorderWidth = 1
        Me.fild5.CanGrow = False
        Me.fild5.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild5", "{0:#,#}")})
        Me.fild5.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild5.ForeColor = System.Drawing.Color.Black
        Me.fild5.LocationFloat = New DevExpress.Utils.PointFloat(532.6439!, 0.0!)
        Me.fild5.Name = "fild5"
        Me.fild5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild5.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild5.StylePriority.UseBackColor = False
        Me.fild5.StylePriority.UseBorderColor = False
        Me.fild5.StylePriority.UseBorders = False
        Me.fild5.StylePriority.UseBorderWidth = False
        Me.fild5.StylePriority.UseFont = False
        Me.fild5.StylePriority.UseForeColor = False
        Me.fild5.StylePriority.UsePadding = False
        Me.fild5.StylePriority.UseTextAlignment = False
        Me.fild5.Text = "XrLabel2"
        Me.fild5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild5.Visible = False
        '
        'fild4
        '
        Me.fild4.BackColor = System.Drawing.Color.White
        Me.fild4.BorderColor = System.Drawing.Color.Navy
        Me.fild4.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild4.BorderWidth = 1
        Me.fild4.CanGrow = False
        Me.fild4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild4", "{0:#,#}")})
        Me.fild4.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild4.ForeColor = System.Drawing.Color.Black
        Me.fild4.LocationFloat = New DevExpress.Utils.PointFloat(591.5411!, 0.0!)
        Me.fild4.Name = "fild4"
        Me.fild4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild4.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild4.StylePriority.UseBackColor = False
        Me.fild4.StylePriority.UseBorderColor = False
        Me.fild4.StylePriority.UseBorders = False
        Me.fild4.StylePriority.UseBorderWidth = False
        Me.fild4.StylePriority.UseFont = False
        Me.fild4.StylePriority.UseForeColor = False
        Me.fild4.StylePriority.UsePadding = False
        Me.fild4.StylePriority.UseTextAlignment = False
        Me.fild4.Text = "XrLabel2"
        Me.fild4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild4.Visible = False
        '
        'fild3
        '
        Me.fild3.BackColor = System.Drawing.Color.White
        Me.fild3.BorderColor = System.Drawing.Color.Navy
        Me.fild3.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild3.BorderWidth = 1
        Me.fild3.CanGrow = False
        Me.fild3.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild3", "{0:#,#}")})
        Me.fild3.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild3.ForeColor = System.Drawing.Color.Black
        Me.fild3.LocationFloat = New DevExpress.Utils.PointFloat(650.4384!, 0.0!)
        Me.fild3.Name = "fild3"
        Me.fild3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild3.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild3.StylePriority.UseBackColor = False
        Me.fild3.StylePriority.UseBorderColor = False
        Me.fild3.StylePriority.UseBorders = False
        Me.fild3.StylePriority.UseBorderWidth = False
        Me.fild3.StylePriority.UseFont = False
        Me.fild3.StylePriority.UseForeColor = False
        Me.fild3.StylePriority.UsePadding = False
        Me.fild3.StylePriority.UseTextAlignment = False
        Me.fild3.Text = "XrLabel2"
        Me.fild3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild3.Visible = False
        '
        'fild2
        '
        Me.fild2.BackColor = System.Drawing.Color.White
        Me.fild2.BorderColor = System.Drawing.Color.Navy
        Me.fild2.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild2.BorderWidth = 1
        Me.fild2.CanGrow = False
        Me.fild2.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild2", "{0:#,#}")})
        Me.fild2.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild2.ForeColor = System.Drawing.Color.Black
        Me.fild2.LocationFloat = New DevExpress.Utils.PointFloat(709.3356!, 0.0!)
        Me.fild2.Name = "fild2"
        Me.fild2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild2.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild2.StylePriority.UseBackColor = False
        Me.fild2.StylePriority.UseBorderColor = False
        Me.fild2.StylePriority.UseBorders = False
        Me.fild2.StylePriority.UseBorderWidth = False
        Me.fild2.StylePriority.UseFont = False
        Me.fild2.StylePriority.UseForeColor = False
        Me.fild2.StylePriority.UsePadding = False
        Me.fild2.StylePriority.UseTextAlignment = False
        Me.fild2.Text = "XrLabel2"
        Me.fild2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild2.Visible = False
        '
        'fild1
        '
        Me.fild1.BackColor = System.Drawing.Color.White
        Me.fild1.BorderColor = System.Drawing.Color.Navy
        Me.fild1.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild1.BorderWidth = 1
        Me.fild1.CanGrow = False
        Me.fild1.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild1", "{0:#,#}")})
        Me.fild1.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild1.ForeColor = System.Drawing.Color.Black
        Me.fild1.LocationFloat = New DevExpress.Utils.PointFloat(768.2329!, 0.0!)
        Me.fild1.Name = "fild1"
        Me.fild1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild1.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild1.StylePriority.UseBackColor = False
        Me.fild1.StylePriority.UseBorderColor = False
        Me.fild1.StylePriority.UseBorders = False
        Me.fild1.StylePriority.UseBorderWidth = False
        Me.fild1.StylePriority.UseFont = False
        Me.fild1.StylePriority.UseForeColor = False
        Me.fild1.StylePriority.UsePadding = False
        Me.fild1.StylePriority.UseTextAlignment = False
        Me.fild1.Text = "XrLabel2"
        Me.fild1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild1.Visible = False
        '
        'fild0
        '
        Me.fild0.BackColor = System.Drawing.Color.White
        Me.fild0.BorderColor = System.Drawing.Color.Navy
        Me.fild0.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild0.BorderWidth = 1
        Me.fild0.CanGrow = False
        Me.fild0.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild0", "{0:#,#}")})
        Me.fild0.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild0.ForeColor = System.Drawing.Color.Black
        Me.fild0.LocationFloat = New DevExpress.Utils.PointFloat(827.1301!, 0.0!)
        Me.fild0.Name = "fild0"
        Me.fild0.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild0.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild0.StylePriority.UseBackColor = False
        Me.fild0.StylePriority.UseBorderColor = False
        Me.fild0.StylePriority.UseBorders = False
        Me.fild0.StylePriority.UseBorderWidth = False
        Me.fild0.StylePriority.UseFont = False
        Me.fild0.StylePriority.UseForeColor = False
        Me.fild0.StylePriority.UsePadding = False
        Me.fild0.StylePriority.UseTextAlignment = False
        Me.fild0.Text = "XrLabel2"
        Me.fild0.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild0.Visible = False
        '
        'fild14
        '
        Me.fild14.BackColor = System.Drawing.Color.White
        Me.fild14.BorderColor = System.Drawing.Color.Navy
        Me.fild14.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.fild14.BorderWidth = 1
        Me.fild14.CanGrow = False
        Me.fild14.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild14", "{0:#,#}")})
        Me.fild14.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fild14.ForeColor = System.Drawing.Color.Black
        Me.fild14.LocationFloat = New DevExpress.Utils.PointFloat(2.568547!, 0.0!)
        Me.fild14.Name = "fild14"
        Me.fild14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.fild14.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.fild14.StylePriority.UseBackColor = False
        Me.fild14.StylePriority.UseBorderColor = False
        Me.fild14.StylePriority.UseBorders = False
        Me.fild14.StylePriority.UseBorderWidth = False
        Me.fild14.StylePriority.UseFont = False
        Me.fild14.StylePriority.UseForeColor = False
        Me.fild14.StylePriority.UsePadding = False
        Me.fild14.StylePriority.UseTextAlignment = False
        Me.fild14.Text = "fild14"
        Me.fild14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.fild14.Visible = False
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
        Me.PageHeaderBand1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.hed2, Me.hed1, Me.hed0, Me.hed6, Me.hed5, Me.hed3, Me.hed4, Me.hed10, Me.hed9, Me.hed7, Me.hed8, Me.hed12, Me.hed11, Me.hed13, Me.hed14, Me.text2, Me.XrLabel11, Me.tarikh_roz, Me.text1, Me.sherkat})
        Me.PageHeaderBand1.Font = New System.Drawing.Font("B nazanin", 9.75!)
        Me.PageHeaderBand1.HeightF = 151.5417!
        Me.PageHeaderBand1.Name = "PageHeaderBand1"
        Me.PageHeaderBand1.StylePriority.UseFont = False
        '
        'hed2
        '
        Me.hed2.BackColor = System.Drawing.Color.Teal
        Me.hed2.BorderColor = System.Drawing.Color.Navy
        Me.hed2.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed2.BorderWidth = 1
        Me.hed2.CanGrow = False
        Me.hed2.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed2.ForeColor = System.Drawing.Color.White
        Me.hed2.LocationFloat = New DevExpress.Utils.PointFloat(775.5968!, 95.66663!)
        Me.hed2.Multiline = True
        Me.hed2.Name = "hed2"
        Me.hed2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed2.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed2.StylePriority.UseBackColor = False
        Me.hed2.StylePriority.UseBorderColor = False
        Me.hed2.StylePriority.UseBorders = False
        Me.hed2.StylePriority.UseBorderWidth = False
        Me.hed2.StylePriority.UseFont = False
        Me.hed2.StylePriority.UseForeColor = False
        Me.hed2.StylePriority.UsePadding = False
        Me.hed2.StylePriority.UseTextAlignment = False
        Me.hed2.Text = "شرح بدهکار بستانکار"
        Me.hed2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed2.Visible = False
        '
        'hed1
        '
        Me.hed1.BackColor = System.Drawing.Color.Teal
        Me.hed1.BorderColor = System.Drawing.Color.Navy
        Me.hed1.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed1.BorderWidth = 1
        Me.hed1.CanGrow = False
        Me.hed1.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed1.ForeColor = System.Drawing.Color.White
        Me.hed1.LocationFloat = New DevExpress.Utils.PointFloat(840.2299!, 95.66663!)
        Me.hed1.Multiline = True
        Me.hed1.Name = "hed1"
        Me.hed1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed1.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed1.StylePriority.UseBackColor = False
        Me.hed1.StylePriority.UseBorderColor = False
        Me.hed1.StylePriority.UseBorders = False
        Me.hed1.StylePriority.UseBorderWidth = False
        Me.hed1.StylePriority.UseFont = False
        Me.hed1.StylePriority.UseForeColor = False
        Me.hed1.StylePriority.UsePadding = False
        Me.hed1.StylePriority.UseTextAlignment = False
        Me.hed1.Text = "شرح"
        Me.hed1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed1.Visible = False
        '
        'hed0
        '
        Me.hed0.BackColor = System.Drawing.Color.Teal
        Me.hed0.BorderColor = System.Drawing.Color.Navy
        Me.hed0.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed0.BorderWidth = 1
        Me.hed0.CanGrow = False
        Me.hed0.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed0.ForeColor = System.Drawing.Color.White
        Me.hed0.LocationFloat = New DevExpress.Utils.PointFloat(904.8629!, 95.66663!)
        Me.hed0.Multiline = True
        Me.hed0.Name = "hed0"
        Me.hed0.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed0.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed0.StylePriority.UseBackColor = False
        Me.hed0.StylePriority.UseBorderColor = False
        Me.hed0.StylePriority.UseBorders = False
        Me.hed0.StylePriority.UseBorderWidth = False
        Me.hed0.StylePriority.UseFont = False
        Me.hed0.StylePriority.UseForeColor = False
        Me.hed0.StylePriority.UsePadding = False
        Me.hed0.StylePriority.UseTextAlignment = False
        Me.hed0.Text = "شرح بدهکار بستانکار"
        Me.hed0.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed0.Visible = False
        '
        'hed6
        '
        Me.hed6.BackColor = System.Drawing.Color.Teal
        Me.hed6.BorderColor = System.Drawing.Color.Navy
        Me.hed6.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed6.BorderWidth = 1
        Me.hed6.CanGrow = False
        Me.hed6.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed6.ForeColor = System.Drawing.Color.White
        Me.hed6.LocationFloat = New DevExpress.Utils.PointFloat(517.0645!, 95.66663!)
        Me.hed6.Multiline = True
        Me.hed6.Name = "hed6"
        Me.hed6.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed6.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed6.StylePriority.UseBackColor = False
        Me.hed6.StylePriority.UseBorderColor = False
        Me.hed6.StylePriority.UseBorders = False
        Me.hed6.StylePriority.UseBorderWidth = False
        Me.hed6.StylePriority.UseFont = False
        Me.hed6.StylePriority.UseForeColor = False
        Me.hed6.StylePriority.UsePadding = False
        Me.hed6.StylePriority.UseTextAlignment = False
        Me.hed6.Text = "شرح بدهکار بستانکار"
        Me.hed6.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed6.Visible = False
        '
        'hed5
        '
        Me.hed5.BackColor = System.Drawing.Color.Teal
        Me.hed5.BorderColor = System.Drawing.Color.Navy
        Me.hed5.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed5.BorderWidth = 1
        Me.hed5.CanGrow = False
        Me.hed5.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed5.ForeColor = System.Drawing.Color.White
        Me.hed5.LocationFloat = New DevExpress.Utils.PointFloat(581.6976!, 95.66663!)
        Me.hed5.Multiline = True
        Me.hed5.Name = "hed5"
        Me.hed5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed5.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed5.StylePriority.UseBackColor = False
        Me.hed5.StylePriority.UseBorderColor = False
        Me.hed5.StylePriority.UseBorders = False
        Me.hed5.StylePriority.UseBorderWidth = False
        Me.hed5.StylePriority.UseFont = False
        Me.hed5.StylePriority.UseForeColor = False
        Me.hed5.StylePriority.UsePadding = False
        Me.hed5.StylePriority.UseTextAlignment = False
        Me.hed5.Text = "شرح"
        Me.hed5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed5.Visible = False
        '
        'hed3
        '
        Me.hed3.BackColor = System.Drawing.Color.Teal
        Me.hed3.BorderColor = System.Drawing.Color.Navy
        Me.hed3.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed3.BorderWidth = 1
        Me.hed3.CanGrow = False
        Me.hed3.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed3.ForeColor = System.Drawing.Color.White
        Me.hed3.LocationFloat = New DevExpress.Utils.PointFloat(710.9637!, 95.66663!)
        Me.hed3.Multiline = True
        Me.hed3.Name = "hed3"
        Me.hed3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed3.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed3.StylePriority.UseBackColor = False
        Me.hed3.StylePriority.UseBorderColor = False
        Me.hed3.StylePriority.UseBorders = False
        Me.hed3.StylePriority.UseBorderWidth = False
        Me.hed3.StylePriority.UseFont = False
        Me.hed3.StylePriority.UseForeColor = False
        Me.hed3.StylePriority.UsePadding = False
        Me.hed3.StylePriority.UseTextAlignment = False
        Me.hed3.Text = "شرح"
        Me.hed3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed3.Visible = False
        '
        'hed4
        '
        Me.hed4.BackColor = System.Drawing.Color.Teal
        Me.hed4.BorderColor = System.Drawing.Color.Navy
        Me.hed4.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed4.BorderWidth = 1
        Me.hed4.CanGrow = False
        Me.hed4.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed4.ForeColor = System.Drawing.Color.White
        Me.hed4.LocationFloat = New DevExpress.Utils.PointFloat(646.3306!, 95.66663!)
        Me.hed4.Multiline = True
        Me.hed4.Name = "hed4"
        Me.hed4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed4.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed4.StylePriority.UseBackColor = False
        Me.hed4.StylePriority.UseBorderColor = False
        Me.hed4.StylePriority.UseBorders = False
        Me.hed4.StylePriority.UseBorderWidth = False
        Me.hed4.StylePriority.UseFont = False
        Me.hed4.StylePriority.UseForeColor = False
        Me.hed4.StylePriority.UsePadding = False
        Me.hed4.StylePriority.UseTextAlignment = False
        Me.hed4.Text = "شرح بدهکار بستانکار"
        Me.hed4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed4.Visible = False
        '
        'hed10
        '
        Me.hed10.BackColor = System.Drawing.Color.Teal
        Me.hed10.BorderColor = System.Drawing.Color.Navy
        Me.hed10.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed10.BorderWidth = 1
        Me.hed10.CanGrow = False
        Me.hed10.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed10.ForeColor = System.Drawing.Color.White
        Me.hed10.LocationFloat = New DevExpress.Utils.PointFloat(258.5323!, 95.66663!)
        Me.hed10.Multiline = True
        Me.hed10.Name = "hed10"
        Me.hed10.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed10.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed10.StylePriority.UseBackColor = False
        Me.hed10.StylePriority.UseBorderColor = False
        Me.hed10.StylePriority.UseBorders = False
        Me.hed10.StylePriority.UseBorderWidth = False
        Me.hed10.StylePriority.UseFont = False
        Me.hed10.StylePriority.UseForeColor = False
        Me.hed10.StylePriority.UsePadding = False
        Me.hed10.StylePriority.UseTextAlignment = False
        Me.hed10.Text = "شرح بدهکار بستانکار"
        Me.hed10.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed10.Visible = False
        '
        'hed9
        '
        Me.hed9.BackColor = System.Drawing.Color.Teal
        Me.hed9.BorderColor = System.Drawing.Color.Navy
        Me.hed9.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed9.BorderWidth = 1
        Me.hed9.CanGrow = False
        Me.hed9.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed9.ForeColor = System.Drawing.Color.White
        Me.hed9.LocationFloat = New DevExpress.Utils.PointFloat(323.1653!, 95.66663!)
        Me.hed9.Multiline = True
        Me.hed9.Name = "hed9"
        Me.hed9.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed9.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed9.StylePriority.UseBackColor = False
        Me.hed9.StylePriority.UseBorderColor = False
        Me.hed9.StylePriority.UseBorders = False
        Me.hed9.StylePriority.UseBorderWidth = False
        Me.hed9.StylePriority.UseFont = False
        Me.hed9.StylePriority.UseForeColor = False
        Me.hed9.StylePriority.UsePadding = False
        Me.hed9.StylePriority.UseTextAlignment = False
        Me.hed9.Text = "شرح"
        Me.hed9.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed9.Visible = False
        '
        'hed7
        '
        Me.hed7.BackColor = System.Drawing.Color.Teal
        Me.hed7.BorderColor = System.Drawing.Color.Navy
        Me.hed7.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed7.BorderWidth = 1
        Me.hed7.CanGrow = False
        Me.hed7.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed7.ForeColor = System.Drawing.Color.White
        Me.hed7.LocationFloat = New DevExpress.Utils.PointFloat(452.4315!, 95.66663!)
        Me.hed7.Multiline = True
        Me.hed7.Name = "hed7"
        Me.hed7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed7.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed7.StylePriority.UseBackColor = False
        Me.hed7.StylePriority.UseBorderColor = False
        Me.hed7.StylePriority.UseBorders = False
        Me.hed7.StylePriority.UseBorderWidth = False
        Me.hed7.StylePriority.UseFont = False
        Me.hed7.StylePriority.UseForeColor = False
        Me.hed7.StylePriority.UsePadding = False
        Me.hed7.StylePriority.UseTextAlignment = False
        Me.hed7.Text = "شرح"
        Me.hed7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed7.Visible = False
        '
        'hed8
        '
        Me.hed8.BackColor = System.Drawing.Color.Teal
        Me.hed8.BorderColor = System.Drawing.Color.Navy
        Me.hed8.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed8.BorderWidth = 1
        Me.hed8.CanGrow = False
        Me.hed8.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed8.ForeColor = System.Drawing.Color.White
        Me.hed8.LocationFloat = New DevExpress.Utils.PointFloat(387.7984!, 95.66663!)
        Me.hed8.Multiline = True
        Me.hed8.Name = "hed8"
        Me.hed8.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed8.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed8.StylePriority.UseBackColor = False
        Me.hed8.StylePriority.UseBorderColor = False
        Me.hed8.StylePriority.UseBorders = False
        Me.hed8.StylePriority.UseBorderWidth = False
        Me.hed8.StylePriority.UseFont = False
        Me.hed8.StylePriority.UseForeColor = False
        Me.hed8.StylePriority.UsePadding = False
        Me.hed8.StylePriority.UseTextAlignment = False
        Me.hed8.Text = "شرح بدهکار بستانکار"
        Me.hed8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed8.Visible = False
        '
        'hed12
        '
        Me.hed12.BackColor = System.Drawing.Color.Teal
        Me.hed12.BorderColor = System.Drawing.Color.Navy
        Me.hed12.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed12.BorderWidth = 1
        Me.hed12.CanGrow = False
        Me.hed12.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed12.ForeColor = System.Drawing.Color.White
        Me.hed12.LocationFloat = New DevExpress.Utils.PointFloat(129.2661!, 95.66663!)
        Me.hed12.Multiline = True
        Me.hed12.Name = "hed12"
        Me.hed12.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed12.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed12.StylePriority.UseBackColor = False
        Me.hed12.StylePriority.UseBorderColor = False
        Me.hed12.StylePriority.UseBorders = False
        Me.hed12.StylePriority.UseBorderWidth = False
        Me.hed12.StylePriority.UseFont = False
        Me.hed12.StylePriority.UseForeColor = False
        Me.hed12.StylePriority.UsePadding = False
        Me.hed12.StylePriority.UseTextAlignment = False
        Me.hed12.Text = "شرح بدهکار بستانکار"
        Me.hed12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed12.Visible = False
        '
        'hed11
        '
        Me.hed11.BackColor = System.Drawing.Color.Teal
        Me.hed11.BorderColor = System.Drawing.Color.Navy
        Me.hed11.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed11.BorderWidth = 1
        Me.hed11.CanGrow = False
        Me.hed11.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed11.ForeColor = System.Drawing.Color.White
        Me.hed11.LocationFloat = New DevExpress.Utils.PointFloat(193.8992!, 95.66663!)
        Me.hed11.Multiline = True
        Me.hed11.Name = "hed11"
        Me.hed11.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed11.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed11.StylePriority.UseBackColor = False
        Me.hed11.StylePriority.UseBorderColor = False
        Me.hed11.StylePriority.UseBorders = False
        Me.hed11.StylePriority.UseBorderWidth = False
        Me.hed11.StylePriority.UseFont = False
        Me.hed11.StylePriority.UseForeColor = False
        Me.hed11.StylePriority.UsePadding = False
        Me.hed11.StylePriority.UseTextAlignment = False
        Me.hed11.Text = "شرح"
        Me.hed11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed11.Visible = False
        '
        'hed13
        '
        Me.hed13.BackColor = System.Drawing.Color.Teal
        Me.hed13.BorderColor = System.Drawing.Color.Navy
        Me.hed13.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed13.BorderWidth = 1
        Me.hed13.CanGrow = False
        Me.hed13.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed13.ForeColor = System.Drawing.Color.White
        Me.hed13.LocationFloat = New DevExpress.Utils.PointFloat(64.63307!, 95.66663!)
        Me.hed13.Multiline = True
        Me.hed13.Name = "hed13"
        Me.hed13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed13.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed13.StylePriority.UseBackColor = False
        Me.hed13.StylePriority.UseBorderColor = False
        Me.hed13.StylePriority.UseBorders = False
        Me.hed13.StylePriority.UseBorderWidth = False
        Me.hed13.StylePriority.UseFont = False
        Me.hed13.StylePriority.UseForeColor = False
        Me.hed13.StylePriority.UsePadding = False
        Me.hed13.StylePriority.UseTextAlignment = False
        Me.hed13.Text = "شرح"
        Me.hed13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed13.Visible = False
        '
        'hed14
        '
        Me.hed14.BackColor = System.Drawing.Color.Teal
        Me.hed14.BorderColor = System.Drawing.Color.Navy
        Me.hed14.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.hed14.BorderWidth = 1
        Me.hed14.CanGrow = False
        Me.hed14.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.hed14.ForeColor = System.Drawing.Color.White
        Me.hed14.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 95.66663!)
        Me.hed14.Multiline = True
        Me.hed14.Name = "hed14"
        Me.hed14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.hed14.SizeF = New System.Drawing.SizeF(50.0!, 55.54168!)
        Me.hed14.StylePriority.UseBackColor = False
        Me.hed14.StylePriority.UseBorderColor = False
        Me.hed14.StylePriority.UseBorders = False
        Me.hed14.StylePriority.UseBorderWidth = False
        Me.hed14.StylePriority.UseFont = False
        Me.hed14.StylePriority.UseForeColor = False
        Me.hed14.StylePriority.UsePadding = False
        Me.hed14.StylePriority.UseTextAlignment = False
        Me.hed14.Text = "شرح بدهکار بستانکار"
        Me.hed14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.hed14.Visible = False
        '
        'text2
        '
        Me.text2.BackColor = System.Drawing.Color.Empty
        Me.text2.BorderColor = System.Drawing.Color.DimGray
        Me.text2.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.text2.BorderWidth = 0
        Me.text2.Font = New System.Drawing.Font("B nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.text2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.text2.LocationFloat = New DevExpress.Utils.PointFloat(3.719203!, 40.99998!)
        Me.text2.Name = "text2"
        Me.text2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.text2.SizeF = New System.Drawing.SizeF(727.0366!, 30.54169!)
        Me.text2.StylePriority.UseBackColor = False
        Me.text2.StylePriority.UseBorderColor = False
        Me.text2.StylePriority.UseBorders = False
        Me.text2.StylePriority.UseBorderWidth = False
        Me.text2.StylePriority.UseFont = False
        Me.text2.StylePriority.UseForeColor = False
        Me.text2.StylePriority.UseTextAlignment = False
        Me.text2.Text = "آقای"
        Me.text2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel11
        '
        Me.XrLabel11.BackColor = System.Drawing.Color.Empty
        Me.XrLabel11.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel11.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel11.BorderWidth = 0
        Me.XrLabel11.Font = New System.Drawing.Font("B nazanin", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel11.ForeColor = System.Drawing.Color.Maroon
        Me.XrLabel11.LocationFloat = New DevExpress.Utils.PointFloat(107.7055!, 1.000007!)
        Me.XrLabel11.Name = "XrLabel11"
        Me.XrLabel11.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel11.SizeF = New System.Drawing.SizeF(96.87777!, 30.54168!)
        Me.XrLabel11.StylePriority.UseBackColor = False
        Me.XrLabel11.StylePriority.UseBorderColor = False
        Me.XrLabel11.StylePriority.UseBorders = False
        Me.XrLabel11.StylePriority.UseBorderWidth = False
        Me.XrLabel11.StylePriority.UseFont = False
        Me.XrLabel11.StylePriority.UseForeColor = False
        Me.XrLabel11.StylePriority.UseTextAlignment = False
        Me.XrLabel11.Text = "تاریخ تهیه گزارش"
        Me.XrLabel11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'tarikh_roz
        '
        Me.tarikh_roz.BackColor = System.Drawing.Color.Transparent
        Me.tarikh_roz.BorderColor = System.Drawing.Color.Khaki
        Me.tarikh_roz.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.tarikh_roz.BorderWidth = 0
        Me.tarikh_roz.CanGrow = False
        Me.tarikh_roz.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Bold)
        Me.tarikh_roz.ForeColor = System.Drawing.Color.DarkOrange
        Me.tarikh_roz.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 1.000007!)
        Me.tarikh_roz.Name = "tarikh_roz"
        Me.tarikh_roz.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.tarikh_roz.SizeF = New System.Drawing.SizeF(105.7055!, 30.54166!)
        Me.tarikh_roz.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100.0!)
        Me.tarikh_roz.StylePriority.UseBackColor = False
        Me.tarikh_roz.StylePriority.UseBorderColor = False
        Me.tarikh_roz.StylePriority.UseBorders = False
        Me.tarikh_roz.StylePriority.UseBorderWidth = False
        Me.tarikh_roz.StylePriority.UseFont = False
        Me.tarikh_roz.StylePriority.UseForeColor = False
        Me.tarikh_roz.StylePriority.UsePadding = False
        Me.tarikh_roz.StylePriority.UseTextAlignment = False
        Me.tarikh_roz.Text = "tarikh_roz"
        Me.tarikh_roz.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'text1
        '
        Me.text1.BackColor = System.Drawing.Color.Empty
        Me.text1.BorderColor = System.Drawing.Color.DimGray
        Me.text1.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.text1.BorderWidth = 0
        Me.text1.Font = New System.Drawing.Font("B nazanin", 14.0!, System.Drawing.FontStyle.Bold)
        Me.text1.ForeColor = System.Drawing.Color.Navy
        Me.text1.LocationFloat = New DevExpress.Utils.PointFloat(749.5054!, 39.99999!)
        Me.text1.Name = "text1"
        Me.text1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.text1.SizeF = New System.Drawing.SizeF(364.4946!, 30.54168!)
        Me.text1.StylePriority.UseBackColor = False
        Me.text1.StylePriority.UseBorderColor = False
        Me.text1.StylePriority.UseBorders = False
        Me.text1.StylePriority.UseBorderWidth = False
        Me.text1.StylePriority.UseFont = False
        Me.text1.StylePriority.UseForeColor = False
        Me.text1.StylePriority.UseTextAlignment = False
        Me.text1.Text = "صورت"
        Me.text1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'sherkat
        '
        Me.sherkat.BackColor = System.Drawing.Color.Empty
        Me.sherkat.BorderColor = System.Drawing.Color.DimGray
        Me.sherkat.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.sherkat.BorderWidth = 0
        Me.sherkat.Font = New System.Drawing.Font("B Titr", 18.0!, System.Drawing.FontStyle.Bold)
        Me.sherkat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.sherkat.LocationFloat = New DevExpress.Utils.PointFloat(221.9972!, 4.458332!)
        Me.sherkat.Name = "sherkat"
        Me.sherkat.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.sherkat.SizeF = New System.Drawing.SizeF(892.0028!, 26.54166!)
        Me.sherkat.StylePriority.UseBackColor = False
        Me.sherkat.StylePriority.UseBorderColor = False
        Me.sherkat.StylePriority.UseBorders = False
        Me.sherkat.StylePriority.UseBorderWidth = False
        Me.sherkat.StylePriority.UseFont = False
        Me.sherkat.StylePriority.UseForeColor = False
        Me.sherkat.StylePriority.UseTextAlignment = False
        Me.sherkat.Text = "شرکت "
        Me.sherkat.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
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
        Me.TopMarginBand1.HeightF = 9.375!
        Me.TopMarginBand1.Name = "TopMarginBand1"
        '
        'BottomMarginBand1
        '
        Me.BottomMarginBand1.HeightF = 30.20833!
        Me.BottomMarginBand1.Name = "BottomMarginBand1"
        '
        'XrLabel15
        '
        Me.XrLabel15.BackColor = System.Drawing.Color.Gold
        Me.XrLabel15.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel15.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel15.Font = New System.Drawing.Font("B nazanin", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel15.ForeColor = System.Drawing.Color.Black
        Me.XrLabel15.LocationFloat = New DevExpress.Utils.PointFloat(474.8972!, 70.12501!)
        Me.XrLabel15.Name = "XrLabel15"
        Me.XrLabel15.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel15.SizeF = New System.Drawing.SizeF(157.2916!, 23.0!)
        Me.XrLabel15.StylePriority.UseBackColor = False
        Me.XrLabel15.StylePriority.UseBorderColor = False
        Me.XrLabel15.StylePriority.UseBorders = False
        Me.XrLabel15.StylePriority.UseFont = False
        Me.XrLabel15.StylePriority.UseForeColor = False
        Me.XrLabel15.StylePriority.UseTextAlignment = False
        Me.XrLabel15.Text = "امضاء مدیر مالی"
        Me.XrLabel15.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel14
        '
        Me.XrLabel14.BackColor = System.Drawing.Color.Gold
        Me.XrLabel14.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel14.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel14.Font = New System.Drawing.Font("B nazanin", 9.75!, System.Drawing.FontStyle.Bold)
        Me.XrLabel14.ForeColor = System.Drawing.Color.Black
        Me.XrLabel14.LocationFloat = New DevExpress.Utils.PointFloat(47.29165!, 70.12501!)
        Me.XrLabel14.Name = "XrLabel14"
        Me.XrLabel14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel14.SizeF = New System.Drawing.SizeF(157.2916!, 23.0!)
        Me.XrLabel14.StylePriority.UseBackColor = False
        Me.XrLabel14.StylePriority.UseBorderColor = False
        Me.XrLabel14.StylePriority.UseBorders = False
        Me.XrLabel14.StylePriority.UseFont = False
        Me.XrLabel14.StylePriority.UseForeColor = False
        Me.XrLabel14.StylePriority.UseTextAlignment = False
        Me.XrLabel14.Text = "امضاء مدیر عامل"
        Me.XrLabel14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel13
        '
        Me.XrLabel13.BackColor = System.Drawing.Color.Gold
        Me.XrLabel13.BorderColor = System.Drawing.Color.DimGray
        Me.XrLabel13.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrLabel13.Font = New System.Drawing.Font("B nazanin", 9.75!, System.Drawing.FontStyle.Bold)
        Me.XrLabel13.ForeColor = System.Drawing.Color.Black
        Me.XrLabel13.LocationFloat = New DevExpress.Utils.PointFloat(968.4046!, 70.12501!)
        Me.XrLabel13.Name = "XrLabel13"
        Me.XrLabel13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel13.SizeF = New System.Drawing.SizeF(93.74994!, 23.0!)
        Me.XrLabel13.StylePriority.UseBackColor = False
        Me.XrLabel13.StylePriority.UseBorderColor = False
        Me.XrLabel13.StylePriority.UseBorders = False
        Me.XrLabel13.StylePriority.UseFont = False
        Me.XrLabel13.StylePriority.UseForeColor = False
        Me.XrLabel13.StylePriority.UseTextAlignment = False
        Me.XrLabel13.Text = " تهیه کننده "
        Me.XrLabel13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.jam10, Me.jam0, Me.jam1, Me.jam2, Me.jam3, Me.jam4, Me.jam5, Me.jam6, Me.jam7, Me.jam8, Me.jam9, Me.jam14, Me.jam11, Me.jam12, Me.jam13})
        Me.ReportFooter.HeightF = 45.54168!
        Me.ReportFooter.Name = "ReportFooter"
        Me.ReportFooter.Visible = False
        '
        'jam10
        '
        Me.jam10.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam10.BorderColor = System.Drawing.Color.White
        Me.jam10.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam10.BorderWidth = 1
        Me.jam10.CanGrow = False
        Me.jam10.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild10", "{0:#,#}")})
        Me.jam10.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam10.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam10.LocationFloat = New DevExpress.Utils.PointFloat(239.3083!, 0.0!)
        Me.jam10.Name = "jam10"
        Me.jam10.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam10.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary1.FormatString = "{0:#,#}"
        XrSummary1.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam10.Summary = XrSummary1
        Me.jam10.StylePriority.UseBackColor = False
        Me.jam10.StylePriority.UseBorderColor = False
        Me.jam10.StylePriority.UseBorders = False
        Me.jam10.StylePriority.UseBorderWidth = False
        Me.jam10.StylePriority.UseFont = False
        Me.jam10.StylePriority.UseForeColor = False
        Me.jam10.StylePriority.UsePadding = False
        Me.jam10.StylePriority.UseTextAlignment = False
        Me.jam10.Text = "jam10"
        Me.jam10.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam10.Visible = False
        '
        'jam0
        '
        Me.jam0.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam0.BorderColor = System.Drawing.Color.White
        Me.jam0.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam0.BorderWidth = 1
        Me.jam0.CanGrow = False
        Me.jam0.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam0.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam0.LocationFloat = New DevExpress.Utils.PointFloat(828.2808!, 0.0!)
        Me.jam0.Name = "jam0"
        Me.jam0.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam0.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary2.FormatString = "{0:#,#}"
        XrSummary2.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam0.Summary = XrSummary2
        Me.jam0.StylePriority.UseBackColor = False
        Me.jam0.StylePriority.UseBorderColor = False
        Me.jam0.StylePriority.UseBorders = False
        Me.jam0.StylePriority.UseBorderWidth = False
        Me.jam0.StylePriority.UseFont = False
        Me.jam0.StylePriority.UseForeColor = False
        Me.jam0.StylePriority.UsePadding = False
        Me.jam0.StylePriority.UseTextAlignment = False
        Me.jam0.Text = "جمع"
        Me.jam0.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam0.Visible = False
        '
        'jam1
        '
        Me.jam1.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam1.BorderColor = System.Drawing.Color.White
        Me.jam1.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam1.BorderWidth = 1
        Me.jam1.CanGrow = False
        Me.jam1.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild1", "{0:#,#}")})
        Me.jam1.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam1.LocationFloat = New DevExpress.Utils.PointFloat(769.3835!, 0.0!)
        Me.jam1.Name = "jam1"
        Me.jam1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam1.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary3.FormatString = "{0:#,#}"
        XrSummary3.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam1.Summary = XrSummary3
        Me.jam1.StylePriority.UseBackColor = False
        Me.jam1.StylePriority.UseBorderColor = False
        Me.jam1.StylePriority.UseBorders = False
        Me.jam1.StylePriority.UseBorderWidth = False
        Me.jam1.StylePriority.UseFont = False
        Me.jam1.StylePriority.UseForeColor = False
        Me.jam1.StylePriority.UsePadding = False
        Me.jam1.StylePriority.UseTextAlignment = False
        Me.jam1.Text = "XrLabel2"
        Me.jam1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam1.Visible = False
        '
        'jam2
        '
        Me.jam2.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam2.BorderColor = System.Drawing.Color.White
        Me.jam2.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam2.BorderWidth = 1
        Me.jam2.CanGrow = False
        Me.jam2.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild2", "{0:#,#}")})
        Me.jam2.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam2.LocationFloat = New DevExpress.Utils.PointFloat(710.4862!, 0.0!)
        Me.jam2.Name = "jam2"
        Me.jam2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam2.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary4.FormatString = "{0:#,#}"
        XrSummary4.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam2.Summary = XrSummary4
        Me.jam2.StylePriority.UseBackColor = False
        Me.jam2.StylePriority.UseBorderColor = False
        Me.jam2.StylePriority.UseBorders = False
        Me.jam2.StylePriority.UseBorderWidth = False
        Me.jam2.StylePriority.UseFont = False
        Me.jam2.StylePriority.UseForeColor = False
        Me.jam2.StylePriority.UsePadding = False
        Me.jam2.StylePriority.UseTextAlignment = False
        Me.jam2.Text = "XrLabel2"
        Me.jam2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam2.Visible = False
        '
        'jam3
        '
        Me.jam3.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam3.BorderColor = System.Drawing.Color.White
        Me.jam3.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam3.BorderWidth = 1
        Me.jam3.CanGrow = False
        Me.jam3.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild3", "{0:#,#}")})
        Me.jam3.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam3.LocationFloat = New DevExpress.Utils.PointFloat(651.5891!, 0.0!)
        Me.jam3.Name = "jam3"
        Me.jam3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam3.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary5.FormatString = "{0:#,#}"
        XrSummary5.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam3.Summary = XrSummary5
        Me.jam3.StylePriority.UseBackColor = False
        Me.jam3.StylePriority.UseBorderColor = False
        Me.jam3.StylePriority.UseBorders = False
        Me.jam3.StylePriority.UseBorderWidth = False
        Me.jam3.StylePriority.UseFont = False
        Me.jam3.StylePriority.UseForeColor = False
        Me.jam3.StylePriority.UsePadding = False
        Me.jam3.StylePriority.UseTextAlignment = False
        Me.jam3.Text = "XrLabel2"
        Me.jam3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam3.Visible = False
        '
        'jam4
        '
        Me.jam4.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam4.BorderColor = System.Drawing.Color.White
        Me.jam4.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam4.BorderWidth = 1
        Me.jam4.CanGrow = False
        Me.jam4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild4", "{0:#,#}")})
        Me.jam4.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam4.LocationFloat = New DevExpress.Utils.PointFloat(592.6917!, 0.0!)
        Me.jam4.Name = "jam4"
        Me.jam4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam4.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary6.FormatString = "{0:#,#}"
        XrSummary6.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam4.Summary = XrSummary6
        Me.jam4.StylePriority.UseBackColor = False
        Me.jam4.StylePriority.UseBorderColor = False
        Me.jam4.StylePriority.UseBorders = False
        Me.jam4.StylePriority.UseBorderWidth = False
        Me.jam4.StylePriority.UseFont = False
        Me.jam4.StylePriority.UseForeColor = False
        Me.jam4.StylePriority.UsePadding = False
        Me.jam4.StylePriority.UseTextAlignment = False
        Me.jam4.Text = "XrLabel2"
        Me.jam4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam4.Visible = False
        '
        'jam5
        '
        Me.jam5.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam5.BorderColor = System.Drawing.Color.White
        Me.jam5.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam5.BorderWidth = 1
        Me.jam5.CanGrow = False
        Me.jam5.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild5", "{0:#,#}")})
        Me.jam5.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam5.LocationFloat = New DevExpress.Utils.PointFloat(533.7946!, 0.0!)
        Me.jam5.Name = "jam5"
        Me.jam5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam5.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary7.FormatString = "{0:#,#}"
        XrSummary7.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam5.Summary = XrSummary7
        Me.jam5.StylePriority.UseBackColor = False
        Me.jam5.StylePriority.UseBorderColor = False
        Me.jam5.StylePriority.UseBorders = False
        Me.jam5.StylePriority.UseBorderWidth = False
        Me.jam5.StylePriority.UseFont = False
        Me.jam5.StylePriority.UseForeColor = False
        Me.jam5.StylePriority.UsePadding = False
        Me.jam5.StylePriority.UseTextAlignment = False
        Me.jam5.Text = "XrLabel2"
        Me.jam5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam5.Visible = False
        '
        'jam6
        '
        Me.jam6.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam6.BorderColor = System.Drawing.Color.White
        Me.jam6.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam6.BorderWidth = 1
        Me.jam6.CanGrow = False
        Me.jam6.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild6", "{0:#,#}")})
        Me.jam6.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam6.LocationFloat = New DevExpress.Utils.PointFloat(474.8973!, 0.0!)
        Me.jam6.Name = "jam6"
        Me.jam6.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam6.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary8.FormatString = "{0:#,#}"
        XrSummary8.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam6.Summary = XrSummary8
        Me.jam6.StylePriority.UseBackColor = False
        Me.jam6.StylePriority.UseBorderColor = False
        Me.jam6.StylePriority.UseBorders = False
        Me.jam6.StylePriority.UseBorderWidth = False
        Me.jam6.StylePriority.UseFont = False
        Me.jam6.StylePriority.UseForeColor = False
        Me.jam6.StylePriority.UsePadding = False
        Me.jam6.StylePriority.UseTextAlignment = False
        Me.jam6.Text = "XrLabel2"
        Me.jam6.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam6.Visible = False
        '
        'jam7
        '
        Me.jam7.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam7.BorderColor = System.Drawing.Color.White
        Me.jam7.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam7.BorderWidth = 1
        Me.jam7.CanGrow = False
        Me.jam7.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild7", "{0:#,#}")})
        Me.jam7.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam7.LocationFloat = New DevExpress.Utils.PointFloat(416.0001!, 0.0!)
        Me.jam7.Name = "jam7"
        Me.jam7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam7.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary9.FormatString = "{0:#,#}"
        XrSummary9.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam7.Summary = XrSummary9
        Me.jam7.StylePriority.UseBackColor = False
        Me.jam7.StylePriority.UseBorderColor = False
        Me.jam7.StylePriority.UseBorders = False
        Me.jam7.StylePriority.UseBorderWidth = False
        Me.jam7.StylePriority.UseFont = False
        Me.jam7.StylePriority.UseForeColor = False
        Me.jam7.StylePriority.UsePadding = False
        Me.jam7.StylePriority.UseTextAlignment = False
        Me.jam7.Text = "XrLabel2"
        Me.jam7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam7.Visible = False
        '
        'jam8
        '
        Me.jam8.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam8.BorderColor = System.Drawing.Color.White
        Me.jam8.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam8.BorderWidth = 1
        Me.jam8.CanGrow = False
        Me.jam8.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild8", "{0:#,#}")})
        Me.jam8.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam8.LocationFloat = New DevExpress.Utils.PointFloat(357.1028!, 0.0!)
        Me.jam8.Name = "jam8"
        Me.jam8.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam8.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary10.FormatString = "{0:#,#}"
        XrSummary10.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam8.Summary = XrSummary10
        Me.jam8.StylePriority.UseBackColor = False
        Me.jam8.StylePriority.UseBorderColor = False
        Me.jam8.StylePriority.UseBorders = False
        Me.jam8.StylePriority.UseBorderWidth = False
        Me.jam8.StylePriority.UseFont = False
        Me.jam8.StylePriority.UseForeColor = False
        Me.jam8.StylePriority.UsePadding = False
        Me.jam8.StylePriority.UseTextAlignment = False
        Me.jam8.Text = "XrLabel2"
        Me.jam8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam8.Visible = False
        '
        'jam9
        '
        Me.jam9.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam9.BorderColor = System.Drawing.Color.White
        Me.jam9.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam9.BorderWidth = 1
        Me.jam9.CanGrow = False
        Me.jam9.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild9", "{0:#,#}")})
        Me.jam9.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam9.LocationFloat = New DevExpress.Utils.PointFloat(298.2056!, 0.0!)
        Me.jam9.Name = "jam9"
        Me.jam9.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam9.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary11.FormatString = "{0:#,#}"
        XrSummary11.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam9.Summary = XrSummary11
        Me.jam9.StylePriority.UseBackColor = False
        Me.jam9.StylePriority.UseBorderColor = False
        Me.jam9.StylePriority.UseBorders = False
        Me.jam9.StylePriority.UseBorderWidth = False
        Me.jam9.StylePriority.UseFont = False
        Me.jam9.StylePriority.UseForeColor = False
        Me.jam9.StylePriority.UsePadding = False
        Me.jam9.StylePriority.UseTextAlignment = False
        Me.jam9.Text = "XrLabel2"
        Me.jam9.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam9.Visible = False
        '
        'jam14
        '
        Me.jam14.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam14.BorderColor = System.Drawing.Color.White
        Me.jam14.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam14.BorderWidth = 1
        Me.jam14.CanGrow = False
        Me.jam14.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild14", "{0:#,#}")})
        Me.jam14.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam14.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam14.LocationFloat = New DevExpress.Utils.PointFloat(3.719208!, 0.0!)
        Me.jam14.Name = "jam14"
        Me.jam14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam14.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary12.FormatString = "{0:#,#}"
        XrSummary12.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam14.Summary = XrSummary12
        Me.jam14.StylePriority.UseBackColor = False
        Me.jam14.StylePriority.UseBorderColor = False
        Me.jam14.StylePriority.UseBorders = False
        Me.jam14.StylePriority.UseBorderWidth = False
        Me.jam14.StylePriority.UseFont = False
        Me.jam14.StylePriority.UseForeColor = False
        Me.jam14.StylePriority.UsePadding = False
        Me.jam14.StylePriority.UseTextAlignment = False
        Me.jam14.Text = "fild14"
        Me.jam14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam14.Visible = False
        '
        'jam11
        '
        Me.jam11.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam11.BorderColor = System.Drawing.Color.White
        Me.jam11.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam11.BorderWidth = 1
        Me.jam11.CanGrow = False
        Me.jam11.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild11", "{0:#,#}")})
        Me.jam11.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam11.LocationFloat = New DevExpress.Utils.PointFloat(180.4109!, 0.0!)
        Me.jam11.Name = "jam11"
        Me.jam11.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam11.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary13.FormatString = "{0:#,#}"
        XrSummary13.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam11.Summary = XrSummary13
        Me.jam11.StylePriority.UseBackColor = False
        Me.jam11.StylePriority.UseBorderColor = False
        Me.jam11.StylePriority.UseBorders = False
        Me.jam11.StylePriority.UseBorderWidth = False
        Me.jam11.StylePriority.UseFont = False
        Me.jam11.StylePriority.UseForeColor = False
        Me.jam11.StylePriority.UsePadding = False
        Me.jam11.StylePriority.UseTextAlignment = False
        Me.jam11.Text = "XrLabel2"
        Me.jam11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam11.Visible = False
        '
        'jam12
        '
        Me.jam12.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam12.BorderColor = System.Drawing.Color.White
        Me.jam12.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam12.BorderWidth = 1
        Me.jam12.CanGrow = False
        Me.jam12.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild12")})
        Me.jam12.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam12.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam12.LocationFloat = New DevExpress.Utils.PointFloat(121.5138!, 0.0!)
        Me.jam12.Name = "jam12"
        Me.jam12.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam12.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary14.FormatString = "{0:#,#}"
        XrSummary14.IgnoreNullValues = True
        XrSummary14.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam12.Summary = XrSummary14
        Me.jam12.StylePriority.UseBackColor = False
        Me.jam12.StylePriority.UseBorderColor = False
        Me.jam12.StylePriority.UseBorders = False
        Me.jam12.StylePriority.UseBorderWidth = False
        Me.jam12.StylePriority.UseFont = False
        Me.jam12.StylePriority.UseForeColor = False
        Me.jam12.StylePriority.UsePadding = False
        Me.jam12.StylePriority.UseTextAlignment = False
        Me.jam12.Text = "jam12"
        Me.jam12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam12.Visible = False
        '
        'jam13
        '
        Me.jam13.BackColor = System.Drawing.Color.RoyalBlue
        Me.jam13.BorderColor = System.Drawing.Color.White
        Me.jam13.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam13.BorderWidth = 1
        Me.jam13.CanGrow = False
        Me.jam13.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild13")})
        Me.jam13.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam13.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.jam13.LocationFloat = New DevExpress.Utils.PointFloat(59.01373!, 0.0!)
        Me.jam13.Name = "jam13"
        Me.jam13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam13.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary15.FormatString = "{0:#,#}"
        XrSummary15.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam13.Summary = XrSummary15
        Me.jam13.StylePriority.UseBackColor = False
        Me.jam13.StylePriority.UseBorderColor = False
        Me.jam13.StylePriority.UseBorders = False
        Me.jam13.StylePriority.UseBorderWidth = False
        Me.jam13.StylePriority.UseFont = False
        Me.jam13.StylePriority.UseForeColor = False
        Me.jam13.StylePriority.UsePadding = False
        Me.jam13.StylePriority.UseTextAlignment = False
        Me.jam13.Text = "jam13"
        Me.jam13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam13.Visible = False
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.name_user, Me.jam_s3, Me.jam_s12, Me.jam_s11, Me.jam_s14, Me.jam_s9, Me.jam_s8, Me.jam_s7, Me.jam_s6, Me.jam_s5, Me.jam_s4, Me.jam_s13, Me.jam_s2, Me.jam_s1, Me.jam_s0, Me.jam_s10, Me.XrLabel13, Me.XrLabel15, Me.XrLabel14})
        Me.PageFooter.HeightF = 103.125!
        Me.PageFooter.Name = "PageFooter"
        '
        'name_user
        '
        Me.name_user.BackColor = System.Drawing.Color.Empty
        Me.name_user.BorderColor = System.Drawing.Color.DimGray
        Me.name_user.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.name_user.BorderWidth = 0
        Me.name_user.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.name_user.ForeColor = System.Drawing.Color.Olive
        Me.name_user.LocationFloat = New DevExpress.Utils.PointFloat(708.7671!, 72.12501!)
        Me.name_user.Name = "name_user"
        Me.name_user.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.name_user.SizeF = New System.Drawing.SizeF(249.0959!, 23.00002!)
        Me.name_user.StylePriority.UseBackColor = False
        Me.name_user.StylePriority.UseBorderColor = False
        Me.name_user.StylePriority.UseBorders = False
        Me.name_user.StylePriority.UseBorderWidth = False
        Me.name_user.StylePriority.UseFont = False
        Me.name_user.StylePriority.UseForeColor = False
        Me.name_user.StylePriority.UseTextAlignment = False
        Me.name_user.Text = "نام"
        Me.name_user.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'jam_s3
        '
        Me.jam_s3.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s3.BorderColor = System.Drawing.Color.White
        Me.jam_s3.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s3.BorderWidth = 1
        Me.jam_s3.CanGrow = False
        Me.jam_s3.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild3", "{0:#,#}")})
        Me.jam_s3.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s3.ForeColor = System.Drawing.Color.Black
        Me.jam_s3.LocationFloat = New DevExpress.Utils.PointFloat(647.8699!, 0.0!)
        Me.jam_s3.Name = "jam_s3"
        Me.jam_s3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s3.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary16.FormatString = "{0:#,#}"
        XrSummary16.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary16.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s3.Summary = XrSummary16
        Me.jam_s3.StylePriority.UseBackColor = False
        Me.jam_s3.StylePriority.UseBorderColor = False
        Me.jam_s3.StylePriority.UseBorders = False
        Me.jam_s3.StylePriority.UseBorderWidth = False
        Me.jam_s3.StylePriority.UseFont = False
        Me.jam_s3.StylePriority.UseForeColor = False
        Me.jam_s3.StylePriority.UsePadding = False
        Me.jam_s3.StylePriority.UseTextAlignment = False
        Me.jam_s3.Text = "XrLabel2"
        Me.jam_s3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s3.Visible = False
        '
        'jam_s12
        '
        Me.jam_s12.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s12.BorderColor = System.Drawing.Color.White
        Me.jam_s12.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s12.BorderWidth = 1
        Me.jam_s12.CanGrow = False
        Me.jam_s12.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild12")})
        Me.jam_s12.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s12.ForeColor = System.Drawing.Color.Black
        Me.jam_s12.LocationFloat = New DevExpress.Utils.PointFloat(117.7945!, 0.0!)
        Me.jam_s12.Name = "jam_s12"
        Me.jam_s12.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s12.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary17.FormatString = "{0:#,#}"
        XrSummary17.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary17.IgnoreNullValues = True
        XrSummary17.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s12.Summary = XrSummary17
        Me.jam_s12.StylePriority.UseBackColor = False
        Me.jam_s12.StylePriority.UseBorderColor = False
        Me.jam_s12.StylePriority.UseBorders = False
        Me.jam_s12.StylePriority.UseBorderWidth = False
        Me.jam_s12.StylePriority.UseFont = False
        Me.jam_s12.StylePriority.UseForeColor = False
        Me.jam_s12.StylePriority.UsePadding = False
        Me.jam_s12.StylePriority.UseTextAlignment = False
        Me.jam_s12.Text = "jam12"
        Me.jam_s12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s12.Visible = False
        '
        'jam_s11
        '
        Me.jam_s11.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s11.BorderColor = System.Drawing.Color.White
        Me.jam_s11.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s11.BorderWidth = 1
        Me.jam_s11.CanGrow = False
        Me.jam_s11.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild11", "{0:#,#}")})
        Me.jam_s11.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s11.ForeColor = System.Drawing.Color.Black
        Me.jam_s11.LocationFloat = New DevExpress.Utils.PointFloat(176.6918!, 0.0!)
        Me.jam_s11.Name = "jam_s11"
        Me.jam_s11.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s11.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary18.FormatString = "{0:#,#}"
        XrSummary18.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary18.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s11.Summary = XrSummary18
        Me.jam_s11.StylePriority.UseBackColor = False
        Me.jam_s11.StylePriority.UseBorderColor = False
        Me.jam_s11.StylePriority.UseBorders = False
        Me.jam_s11.StylePriority.UseBorderWidth = False
        Me.jam_s11.StylePriority.UseFont = False
        Me.jam_s11.StylePriority.UseForeColor = False
        Me.jam_s11.StylePriority.UsePadding = False
        Me.jam_s11.StylePriority.UseTextAlignment = False
        Me.jam_s11.Text = "XrLabel2"
        Me.jam_s11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s11.Visible = False
        '
        'jam_s14
        '
        Me.jam_s14.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s14.BorderColor = System.Drawing.Color.White
        Me.jam_s14.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s14.BorderWidth = 1
        Me.jam_s14.CanGrow = False
        Me.jam_s14.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild14", "{0:#,#}")})
        Me.jam_s14.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s14.ForeColor = System.Drawing.Color.Black
        Me.jam_s14.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.jam_s14.Name = "jam_s14"
        Me.jam_s14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s14.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary19.FormatString = "{0:#,#}"
        XrSummary19.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary19.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s14.Summary = XrSummary19
        Me.jam_s14.StylePriority.UseBackColor = False
        Me.jam_s14.StylePriority.UseBorderColor = False
        Me.jam_s14.StylePriority.UseBorders = False
        Me.jam_s14.StylePriority.UseBorderWidth = False
        Me.jam_s14.StylePriority.UseFont = False
        Me.jam_s14.StylePriority.UseForeColor = False
        Me.jam_s14.StylePriority.UsePadding = False
        Me.jam_s14.StylePriority.UseTextAlignment = False
        Me.jam_s14.Text = "fild14"
        Me.jam_s14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s14.Visible = False
        '
        'jam_s9
        '
        Me.jam_s9.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s9.BorderColor = System.Drawing.Color.White
        Me.jam_s9.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s9.BorderWidth = 1
        Me.jam_s9.CanGrow = False
        Me.jam_s9.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild9", "{0:#,#}")})
        Me.jam_s9.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s9.ForeColor = System.Drawing.Color.Black
        Me.jam_s9.LocationFloat = New DevExpress.Utils.PointFloat(294.4864!, 0.0!)
        Me.jam_s9.Name = "jam_s9"
        Me.jam_s9.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s9.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary20.FormatString = "{0:#,#}"
        XrSummary20.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary20.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s9.Summary = XrSummary20
        Me.jam_s9.StylePriority.UseBackColor = False
        Me.jam_s9.StylePriority.UseBorderColor = False
        Me.jam_s9.StylePriority.UseBorders = False
        Me.jam_s9.StylePriority.UseBorderWidth = False
        Me.jam_s9.StylePriority.UseFont = False
        Me.jam_s9.StylePriority.UseForeColor = False
        Me.jam_s9.StylePriority.UsePadding = False
        Me.jam_s9.StylePriority.UseTextAlignment = False
        Me.jam_s9.Text = "XrLabel2"
        Me.jam_s9.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s9.Visible = False
        '
        'jam_s8
        '
        Me.jam_s8.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s8.BorderColor = System.Drawing.Color.White
        Me.jam_s8.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s8.BorderWidth = 1
        Me.jam_s8.CanGrow = False
        Me.jam_s8.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild8", "{0:#,#}")})
        Me.jam_s8.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s8.ForeColor = System.Drawing.Color.Black
        Me.jam_s8.LocationFloat = New DevExpress.Utils.PointFloat(353.3835!, 0.0!)
        Me.jam_s8.Name = "jam_s8"
        Me.jam_s8.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s8.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary21.FormatString = "{0:#,#}"
        XrSummary21.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary21.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s8.Summary = XrSummary21
        Me.jam_s8.StylePriority.UseBackColor = False
        Me.jam_s8.StylePriority.UseBorderColor = False
        Me.jam_s8.StylePriority.UseBorders = False
        Me.jam_s8.StylePriority.UseBorderWidth = False
        Me.jam_s8.StylePriority.UseFont = False
        Me.jam_s8.StylePriority.UseForeColor = False
        Me.jam_s8.StylePriority.UsePadding = False
        Me.jam_s8.StylePriority.UseTextAlignment = False
        Me.jam_s8.Text = "XrLabel2"
        Me.jam_s8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s8.Visible = False
        '
        'jam_s7
        '
        Me.jam_s7.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s7.BorderColor = System.Drawing.Color.White
        Me.jam_s7.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s7.BorderWidth = 1
        Me.jam_s7.CanGrow = False
        Me.jam_s7.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild7", "{0:#,#}")})
        Me.jam_s7.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s7.ForeColor = System.Drawing.Color.Black
        Me.jam_s7.LocationFloat = New DevExpress.Utils.PointFloat(412.2809!, 0.0!)
        Me.jam_s7.Name = "jam_s7"
        Me.jam_s7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s7.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary22.FormatString = "{0:#,#}"
        XrSummary22.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary22.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s7.Summary = XrSummary22
        Me.jam_s7.StylePriority.UseBackColor = False
        Me.jam_s7.StylePriority.UseBorderColor = False
        Me.jam_s7.StylePriority.UseBorders = False
        Me.jam_s7.StylePriority.UseBorderWidth = False
        Me.jam_s7.StylePriority.UseFont = False
        Me.jam_s7.StylePriority.UseForeColor = False
        Me.jam_s7.StylePriority.UsePadding = False
        Me.jam_s7.StylePriority.UseTextAlignment = False
        Me.jam_s7.Text = "XrLabel2"
        Me.jam_s7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s7.Visible = False
        '
        'jam_s6
        '
        Me.jam_s6.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s6.BorderColor = System.Drawing.Color.White
        Me.jam_s6.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s6.BorderWidth = 1
        Me.jam_s6.CanGrow = False
        Me.jam_s6.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild6", "{0:#,#}")})
        Me.jam_s6.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s6.ForeColor = System.Drawing.Color.Black
        Me.jam_s6.LocationFloat = New DevExpress.Utils.PointFloat(471.1781!, 0.0!)
        Me.jam_s6.Name = "jam_s6"
        Me.jam_s6.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s6.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary23.FormatString = "{0:#,#}"
        XrSummary23.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary23.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s6.Summary = XrSummary23
        Me.jam_s6.StylePriority.UseBackColor = False
        Me.jam_s6.StylePriority.UseBorderColor = False
        Me.jam_s6.StylePriority.UseBorders = False
        Me.jam_s6.StylePriority.UseBorderWidth = False
        Me.jam_s6.StylePriority.UseFont = False
        Me.jam_s6.StylePriority.UseForeColor = False
        Me.jam_s6.StylePriority.UsePadding = False
        Me.jam_s6.StylePriority.UseTextAlignment = False
        Me.jam_s6.Text = "XrLabel2"
        Me.jam_s6.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s6.Visible = False
        '
        'jam_s5
        '
        Me.jam_s5.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s5.BorderColor = System.Drawing.Color.White
        Me.jam_s5.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s5.BorderWidth = 1
        Me.jam_s5.CanGrow = False
        Me.jam_s5.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild5", "{0:#,#}")})
        Me.jam_s5.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s5.ForeColor = System.Drawing.Color.Black
        Me.jam_s5.LocationFloat = New DevExpress.Utils.PointFloat(530.0753!, 0.0!)
        Me.jam_s5.Name = "jam_s5"
        Me.jam_s5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s5.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary24.FormatString = "{0:#,#}"
        XrSummary24.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary24.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s5.Summary = XrSummary24
        Me.jam_s5.StylePriority.UseBackColor = False
        Me.jam_s5.StylePriority.UseBorderColor = False
        Me.jam_s5.StylePriority.UseBorders = False
        Me.jam_s5.StylePriority.UseBorderWidth = False
        Me.jam_s5.StylePriority.UseFont = False
        Me.jam_s5.StylePriority.UseForeColor = False
        Me.jam_s5.StylePriority.UsePadding = False
        Me.jam_s5.StylePriority.UseTextAlignment = False
        Me.jam_s5.Text = "XrLabel2"
        Me.jam_s5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s5.Visible = False
        '
        'jam_s4
        '
        Me.jam_s4.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s4.BorderColor = System.Drawing.Color.White
        Me.jam_s4.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s4.BorderWidth = 1
        Me.jam_s4.CanGrow = False
        Me.jam_s4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild4", "{0:#,#}")})
        Me.jam_s4.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s4.ForeColor = System.Drawing.Color.Black
        Me.jam_s4.LocationFloat = New DevExpress.Utils.PointFloat(588.9725!, 0.0!)
        Me.jam_s4.Name = "jam_s4"
        Me.jam_s4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s4.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary25.FormatString = "{0:#,#}"
        XrSummary25.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary25.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s4.Summary = XrSummary25
        Me.jam_s4.StylePriority.UseBackColor = False
        Me.jam_s4.StylePriority.UseBorderColor = False
        Me.jam_s4.StylePriority.UseBorders = False
        Me.jam_s4.StylePriority.UseBorderWidth = False
        Me.jam_s4.StylePriority.UseFont = False
        Me.jam_s4.StylePriority.UseForeColor = False
        Me.jam_s4.StylePriority.UsePadding = False
        Me.jam_s4.StylePriority.UseTextAlignment = False
        Me.jam_s4.Text = "XrLabel2"
        Me.jam_s4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s4.Visible = False
        '
        'jam_s13
        '
        Me.jam_s13.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s13.BorderColor = System.Drawing.Color.White
        Me.jam_s13.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s13.BorderWidth = 1
        Me.jam_s13.CanGrow = False
        Me.jam_s13.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild13")})
        Me.jam_s13.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s13.ForeColor = System.Drawing.Color.Black
        Me.jam_s13.LocationFloat = New DevExpress.Utils.PointFloat(55.29454!, 0.0!)
        Me.jam_s13.Name = "jam_s13"
        Me.jam_s13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s13.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary26.FormatString = "{0:#,#}"
        XrSummary26.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary26.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s13.Summary = XrSummary26
        Me.jam_s13.StylePriority.UseBackColor = False
        Me.jam_s13.StylePriority.UseBorderColor = False
        Me.jam_s13.StylePriority.UseBorders = False
        Me.jam_s13.StylePriority.UseBorderWidth = False
        Me.jam_s13.StylePriority.UseFont = False
        Me.jam_s13.StylePriority.UseForeColor = False
        Me.jam_s13.StylePriority.UsePadding = False
        Me.jam_s13.StylePriority.UseTextAlignment = False
        Me.jam_s13.Text = "jam13"
        Me.jam_s13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s13.Visible = False
        '
        'jam_s2
        '
        Me.jam_s2.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s2.BorderColor = System.Drawing.Color.White
        Me.jam_s2.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s2.BorderWidth = 1
        Me.jam_s2.CanGrow = False
        Me.jam_s2.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild2", "{0:#,#}")})
        Me.jam_s2.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s2.ForeColor = System.Drawing.Color.Black
        Me.jam_s2.LocationFloat = New DevExpress.Utils.PointFloat(706.767!, 0.0!)
        Me.jam_s2.Name = "jam_s2"
        Me.jam_s2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s2.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary27.FormatString = "{0:#,#}"
        XrSummary27.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary27.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s2.Summary = XrSummary27
        Me.jam_s2.StylePriority.UseBackColor = False
        Me.jam_s2.StylePriority.UseBorderColor = False
        Me.jam_s2.StylePriority.UseBorders = False
        Me.jam_s2.StylePriority.UseBorderWidth = False
        Me.jam_s2.StylePriority.UseFont = False
        Me.jam_s2.StylePriority.UseForeColor = False
        Me.jam_s2.StylePriority.UsePadding = False
        Me.jam_s2.StylePriority.UseTextAlignment = False
        Me.jam_s2.Text = "XrLabel2"
        Me.jam_s2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s2.Visible = False
        '
        'jam_s1
        '
        Me.jam_s1.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s1.BorderColor = System.Drawing.Color.White
        Me.jam_s1.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s1.BorderWidth = 1
        Me.jam_s1.CanGrow = False
        Me.jam_s1.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild1", "{0:#,#}")})
        Me.jam_s1.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s1.ForeColor = System.Drawing.Color.Black
        Me.jam_s1.LocationFloat = New DevExpress.Utils.PointFloat(765.6643!, 0.0!)
        Me.jam_s1.Name = "jam_s1"
        Me.jam_s1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s1.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary28.FormatString = "{0:#,#}"
        XrSummary28.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary28.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s1.Summary = XrSummary28
        Me.jam_s1.StylePriority.UseBackColor = False
        Me.jam_s1.StylePriority.UseBorderColor = False
        Me.jam_s1.StylePriority.UseBorders = False
        Me.jam_s1.StylePriority.UseBorderWidth = False
        Me.jam_s1.StylePriority.UseFont = False
        Me.jam_s1.StylePriority.UseForeColor = False
        Me.jam_s1.StylePriority.UsePadding = False
        Me.jam_s1.StylePriority.UseTextAlignment = False
        Me.jam_s1.Text = "XrLabel2"
        Me.jam_s1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s1.Visible = False
        '
        'jam_s0
        '
        Me.jam_s0.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s0.BorderColor = System.Drawing.Color.White
        Me.jam_s0.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s0.BorderWidth = 1
        Me.jam_s0.CanGrow = False
        Me.jam_s0.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s0.ForeColor = System.Drawing.Color.Black
        Me.jam_s0.LocationFloat = New DevExpress.Utils.PointFloat(824.5615!, 0.0!)
        Me.jam_s0.Name = "jam_s0"
        Me.jam_s0.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s0.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        Me.jam_s0.StylePriority.UseBackColor = False
        Me.jam_s0.StylePriority.UseBorderColor = False
        Me.jam_s0.StylePriority.UseBorders = False
        Me.jam_s0.StylePriority.UseBorderWidth = False
        Me.jam_s0.StylePriority.UseFont = False
        Me.jam_s0.StylePriority.UseForeColor = False
        Me.jam_s0.StylePriority.UsePadding = False
        Me.jam_s0.StylePriority.UseTextAlignment = False
        Me.jam_s0.Text = "جمع"
        Me.jam_s0.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s0.Visible = False
        '
        'jam_s10
        '
        Me.jam_s10.BackColor = System.Drawing.Color.PowderBlue
        Me.jam_s10.BorderColor = System.Drawing.Color.White
        Me.jam_s10.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.jam_s10.BorderWidth = 1
        Me.jam_s10.CanGrow = False
        Me.jam_s10.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "fild10", "{0:#,#}")})
        Me.jam_s10.Font = New System.Drawing.Font("B nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.jam_s10.ForeColor = System.Drawing.Color.Black
        Me.jam_s10.LocationFloat = New DevExpress.Utils.PointFloat(235.5891!, 0.0!)
        Me.jam_s10.Name = "jam_s10"
        Me.jam_s10.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.jam_s10.SizeF = New System.Drawing.SizeF(50.0!, 45.54168!)
        XrSummary29.FormatString = "{0:#,#}"
        XrSummary29.Func = DevExpress.XtraReports.UI.SummaryFunc.RunningSum
        XrSummary29.Running = DevExpress.XtraReports.UI.SummaryRunning.Page
        Me.jam_s10.Summary = XrSummary29
        Me.jam_s10.StylePriority.UseBackColor = False
        Me.jam_s10.StylePriority.UseBorderColor = False
        Me.jam_s10.StylePriority.UseBorders = False
        Me.jam_s10.StylePriority.UseBorderWidth = False
        Me.jam_s10.StylePriority.UseFont = False
        Me.jam_s10.StylePriority.UseForeColor = False
        Me.jam_s10.StylePriority.UsePadding = False
        Me.jam_s10.StylePriority.UseTextAlignment = False
        Me.jam_s10.Text = "jam10"
        Me.jam_s10.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.jam_s10.Visible = False
        '
        'print_grid
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.PageHeaderBand1, Me.TopMarginBand1, Me.BottomMarginBand1, Me.ReportFooter, Me.PageFooter})
        Me.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right) _
                    Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.Margins = New System.Drawing.Printing.Margins(24, 21, 9, 30)
        Me.PageHeight = 1654
        Me.PageWidth = 1169
        Me.PaperKind = System.Drawing.Printing.PaperKind.A3
        Me.ReportPrintOptions.DetailCountAtDesignTime = 1
        Me.StyleSheet.AddRange(New DevExpress.XtraReports.UI.XRControlStyle() {Me.Header, Me.TableHeader, Me.OddStyle, Me.EvenStyle, Me.Lines, Me.FooterLine, Me.Title, Me.FieldCaption, Me.PageInfo, Me.DataField})
        Me.Version = "13.1"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
