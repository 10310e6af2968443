' Defines a DevExpress XtraReport whose layout consists of labels, panels and one table cell held
' as fields. The constructor calls InitializeComponent to build that layout, and Dispose tears it
' down. Class-level strings and a Boolean flag are kept alongside the controls as report state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class print_faktor_va_daryaft_vahed2_takhfif2
    Inherits DevExpress.XtraReports.UI.XtraReport

    'Required by the Report Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Control fields are declared WithEvents so that Handles clauses can bind to their events.
    ''' They are Friend, so other code in the same assembly can reach them, for example to set their
    ''' text before printing.
    ''' </summary>
    Friend WithEvents XrLabel5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel16 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents name_sherkat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel12 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPanel5 As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents XrPanel7 As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents address As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel58 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tel As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents shahr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel57 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents kod_posti As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel55 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sh_eghtesadi As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel53 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel50 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel48 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sh_sabt_meli As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel43 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ostan As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents kharidar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel47 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPanel6 As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents XrLabel2 As DevExpress.XtraReports.UI.XRLabel
    ''' <summary>
    ''' The froshandeh_-prefixed labels form a set that parallels the unprefixed value labels above,
    ''' such as tel, shahr, kod_posti and ostan.
    ''' </summary>
    Friend WithEvents froshandeh_tel As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents froshandeh_shahr As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel32 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents froshandeh_kod_posti As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel34 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents froshandeh_eghtesadi As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel36 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel37 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents froshandeh_adres As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel39 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents froshandeh_meli As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel62 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents froshandeh_ostan As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents nam_froshandeh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel66 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel6 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel8 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents row_text As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents text_vahed As DevExpress.XtraReports.UI.XRLabel
    ''' <summary>
    ''' This is the only table cell among the control fields; all the others are labels or panels.
    ''' </summary>
    Friend WithEvents XrTableCell10 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrLabel9 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel

    ''' <summary>
    ''' Dim at class level makes these fields Private to the report. Each string is Nothing until
    ''' something assigns it.
    ''' </summary>
    Dim _kharidar1, adress, _titr, tozih As String
    ''' <summary>
    ''' The flag starts False explicitly, and nothing in this part of the class changes it.
    ''' </summary>
    Dim _update_text As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, because the control fields stay Nothing until it creates
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components can be Nothing when no component needing disposal was added, so it is checked
        ' before use. It is released only when disposing is True, meaning an explicit Dispose call
        ' rather than finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the report's own resources are freed even when
        ' components is Nothing.
        MyBase.Dispose(disposing)
    End Sub
End Class
