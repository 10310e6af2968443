' A designer-generated partial of a DevExpress XtraReport that declares the report's label, panel
' and table-cell controls as fields, plus a few private string fields and a Boolean flag. One
' group of labels carries the froshandeh_ prefix or nam_froshandeh, and a parallel group carries
' unprefixed names such as kharidar, ostan, shahr and tel. The constructor runs
' InitializeComponent, and Dispose releases the designer's component container along with the base
' report.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class print_faktor_kharid_marjoei_as_frosh
    Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' A disposing value of True means the call came from Dispose rather than a finalizer, so
        ' only then is it proper to release managed components. The Nothing check covers a
        ' designer that never created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This sits outside the If, so the base report cleans up its own resources on both the
        ' finalizer path and the Dispose path.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Report Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in any part of this partial class bind to these controls'
    ''' events. Friend makes the controls reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents XrLabel16 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents name_sherkat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel12 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel6 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel8 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents row_text As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents text_vahed As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTableCell10 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrPanel7 As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents XrLabel9 As DevExpress.XtraReports.UI.XRLabel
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
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel2 As DevExpress.XtraReports.UI.XRLabel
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

    ''' <summary>
    ''' A class-level Dim declares Private fields, and the single As String types all four, each
    ''' starting as Nothing.
    ''' </summary>
    Dim _kharidar1, _adress, _titr, _tozih As String
    ''' <summary>
    ''' Every new report instance starts with this flag False.
    ''' </summary>
    Dim _update_text As Boolean = False

    ''' <summary>
    ''' InitializeComponent runs first, so any controls it assigns exist before the caller gets the
    ''' report.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
