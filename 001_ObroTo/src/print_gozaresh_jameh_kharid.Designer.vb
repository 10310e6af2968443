<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_gozaresh_jameh_kharid
   Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the XtraReport designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataField As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents PageInfo As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents FieldCaption As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents Title As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents BottomMarginBand1 As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents TopMarginBand1 As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents PageFooterBand1 As DevExpress.XtraReports.UI.PageFooterBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents f_5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents t_5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLine1 As DevExpress.XtraReports.UI.XRLine
    Friend WithEvents fi_5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents m_5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents r_5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents name_kala As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents vahed As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents t_1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents f_1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents r_1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents m_1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fi_1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents t_2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents f_2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents r_2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents m_2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fi_2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents t_3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents f_3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents r_3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents m_3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fi_3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents t_4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents f_4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents r_4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents m_4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fi_4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents name_sherkat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel33 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel34 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel35 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel36 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel37 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel38 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel39 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel40 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel41 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel42 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel25 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel26 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel27 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel28 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel29 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel30 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel88 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel21 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPageInfo2 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents XrLabel17 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel32 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel16 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel15 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel14 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel13 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel12 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel31 As DevExpress.XtraReports.UI.XRLabel
End Class
