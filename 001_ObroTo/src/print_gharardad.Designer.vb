<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_gharardad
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(print_gharardad))
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel5 = New DevExpress.XtraReports.UI.XRLabel()
        Me.shomareh = New DevExpress.XtraReports.UI.XRLabel()
        Me.tarikh = New DevExpress.XtraReports.UI.XRLabel()
        Me.titr = New DevExpress.XtraReports.UI.XRLabel()
        Me.matn = New DevExpress.XtraReports.UI.XRLabel()
        Me.TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel1, Me.XrLabel5, Me.shomareh, Me.tarikh, Me.titr, Me.matn})
        Me.Detail.HeightF = 1098.666!
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.SnapLinePadding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'XrLabel1
        '
        Me.XrLabel1.Font = New System.Drawing.Font("B Traffic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel1.LocationFloat = New DevExpress.Utils.PointFloat(249.7083!, 9.0!)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel1.SizeF = New System.Drawing.SizeF(282.2917!, 23.0!)
        Me.XrLabel1.StylePriority.UseFont = False
        Me.XrLabel1.StylePriority.UseTextAlignment = False
        Me.XrLabel1.Text = "قرارداد نگهداری کالا در سردخانه "
        Me.XrLabel1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel5
        '
        Me.XrLabel5.Font = New System.Drawing.Font("B Sina", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.XrLabel5.LocationFloat = New DevExpress.Utils.PointFloat(327.75!, 34.0!)
        Me.XrLabel5.Name = "XrLabel5"
        Me.XrLabel5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel5.SizeF = New System.Drawing.SizeF(147.9166!, 23.0!)
        Me.XrLabel5.StylePriority.UseFont = False
        Me.XrLabel5.StylePriority.UseTextAlignment = False
        Me.XrLabel5.Text = "یسمه تعالی"
        Me.XrLabel5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'shomareh
        '
        Me.shomareh.Font = New System.Drawing.Font("B Traffic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.shomareh.LocationFloat = New DevExpress.Utils.PointFloat(60.41667!, 32.0!)
        Me.shomareh.Name = "shomareh"
        Me.shomareh.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.shomareh.SizeF = New System.Drawing.SizeF(157.2916!, 23.0!)
        Me.shomareh.StylePriority.UseFont = False
        Me.shomareh.StylePriority.UseTextAlignment = False
        Me.shomareh.Text = "شماره : 1"
        Me.shomareh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'tarikh
        '
        Me.tarikh.Font = New System.Drawing.Font("B Traffic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.tarikh.LocationFloat = New DevExpress.Utils.PointFloat(60.41667!, 9.0!)
        Me.tarikh.Name = "tarikh"
        Me.tarikh.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.tarikh.SizeF = New System.Drawing.SizeF(157.2916!, 23.0!)
        Me.tarikh.StylePriority.UseFont = False
        Me.tarikh.StylePriority.UseTextAlignment = False
        Me.tarikh.Text = "تاریخ : 1398/05/15"
        Me.tarikh.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'titr
        '
        Me.titr.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.titr.LocationFloat = New DevExpress.Utils.PointFloat(601.0416!, 9.0!)
        Me.titr.Name = "titr"
        Me.titr.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.titr.SizeF = New System.Drawing.SizeF(188.5417!, 48.0!)
        Me.titr.StylePriority.UseFont = False
        Me.titr.StylePriority.UsePadding = False
        Me.titr.StylePriority.UseTextAlignment = False
        Me.titr.Text = "شرکت نمونه تولید کننده انواع خرما"
        Me.titr.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'matn
        '
        Me.matn.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.[Double]
        Me.matn.Borders = DevExpress.XtraPrinting.BorderSide.All
        Me.matn.BorderWidth = 4
        Me.matn.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.matn.KeepTogether = True
        Me.matn.LocationFloat = New DevExpress.Utils.PointFloat(40.625!, 57.00002!)
        Me.matn.Multiline = True
        Me.matn.Name = "matn"
        Me.matn.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 5, 5, 5, 100.0!)
        Me.matn.SizeF = New System.Drawing.SizeF(748.9583!, 1041.666!)
        Me.matn.SnapLineMargin = New DevExpress.XtraPrinting.PaddingInfo(1, 1, 1, 1, 100.0!)
        Me.matn.StylePriority.UseBorderDashStyle = False
        Me.matn.StylePriority.UseBorders = False
        Me.matn.StylePriority.UseBorderWidth = False
        Me.matn.StylePriority.UseFont = False
        Me.matn.StylePriority.UsePadding = False
        Me.matn.StylePriority.UseTextAlignment = False
        Me.matn.Text = resources.GetString("matn.Text")
        Me.matn.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 0.0!
        Me.TopMargin.Name = "TopMargin"
        Me.TopMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.TopMargin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 20.83333!
        Me.BottomMargin.Name = "BottomMargin"
        Me.BottomMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.BottomMargin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'print_gharardad
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.TopMargin, Me.BottomMargin})
        Me.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 21)
        Me.PageHeight = 1169
        Me.PageWidth = 827
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.Version = "13.1"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents matn As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents shomareh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tarikh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents titr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
End Class
