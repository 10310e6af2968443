<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_grid
    Inherits DevExpress.XtraReports.UI.XtraReport

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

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
    Friend WithEvents sherkat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel15 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel14 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel13 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents PageFooter As DevExpress.XtraReports.UI.PageFooterBand
    Friend WithEvents text1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tarikh_roz As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents text2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed14 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed0 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed6 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed10 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed9 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed7 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed8 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed12 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hed13 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild13 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild12 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild10 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild9 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild8 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild7 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild6 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild0 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fild14 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam10 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam0 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam6 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam7 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam8 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam9 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam14 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam12 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam13 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s12 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s14 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s9 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s8 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s7 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s6 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s13 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s0 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_s10 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents name_user As DevExpress.XtraReports.UI.XRLabel

End Class
