' Defines a DevExpress XtraReports report as a partial class: it declares the report's bands,
' named control styles, table rows and cells, labels, panels, a picture box, a formatting rule and
' calculated fields, and adds four public string properties and a private flag. The constructor
' only calls InitializeComponent, so every field below gets its instance and layout through that
' call before the report is used. Disposal follows the standard Component pattern, in which the
' designer container in components owns the child components and is disposed together with the
' report.
Imports DevExpress.Utils
Imports System.ComponentModel
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class print_faktor_va_daryaft_vahed2_takhfif
    Inherits DevExpress.XtraReports.UI.XtraReport

    ''' <summary>
    ''' InitializeComponent must run first in the constructor, because the WithEvents fields stay
    ''' Nothing until it assigns them, and any later access to them would throw
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose is called explicitly and False when called from a
        ' finalizer, where other managed objects may already be collected. The Nothing check
        ' covers a report whose container was never created.
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        ' The base call is outside the If so the XtraReport always releases its own resources, on
        ' both the explicit and the finalizer path.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Named XRControlStyle objects are shared by reference, so changing one here changes every
    ''' control that uses it, for example the alternating OddStyle and EvenStyle rows.
    ''' </summary>
    Friend WithEvents OddStyle As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents EvenStyle As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents TableHeader As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents FooterLine As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents Lines As DevExpress.XtraReports.UI.XRControlStyle
    ''' <summary>
    ''' Friend WithEvents lets code anywhere in the assembly reach each control directly, and lets
    ''' Handles clauses bind to its events. Assigning a new instance to one of these fields moves
    ''' those handlers onto the new object.
    ''' </summary>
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
    ''' <summary>
    ''' The XrTable holds the XrTableRow objects, and each row holds its XrTableCell objects, so
    ''' removing a row or a cell changes the column layout of the whole table.
    ''' </summary>
    Friend WithEvents XrTable1 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow3 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell19 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents ril_khales As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents takhfif As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTableCell9 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell8 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell13 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents nam_kala As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_tedad_kol As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_kol As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents PageFooter As DevExpress.XtraReports.UI.PageFooterBand
    ''' <summary>
    ''' CalculatedField values are evaluated per data row from an expression and can be bound like
    ''' ordinary data fields. No expression is assigned anywhere in this class.
    ''' </summary>
    Friend WithEvents CalculatedField1 As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents CalculatedField2 As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents row_text As DevExpress.XtraReports.UI.XRLabel
    ''' <summary>
    ''' VB allows this non-Latin identifier. If it is renamed, every reference to the field has to
    ''' be renamed along with it.
    ''' </summary>
    Friend WithEvents واحد As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents ril_nakhales As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents fi As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel20 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel14 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_horof As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPanel1 As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents sharh_faaliat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel16 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents name_sherkat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel12 As DevExpress.XtraReports.UI.XRLabel
    ''' <summary>
    ''' The XRPictureBox is declared like the labels, and its image is not set in this class.
    ''' </summary>
    Friend WithEvents arm As DevExpress.XtraReports.UI.XRPictureBox
    Friend WithEvents XrPanel2 As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents XrLabel22 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents bed_bes_ghabl As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents mandeh As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents daryaft_pardakht_emroz As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel13 As DevExpress.XtraReports.UI.XRLabel
    ''' <summary>
    ''' A FormattingRule applies its formatting to controls only when its condition evaluates true
    ''' for the current data. No condition is set in this class.
    ''' </summary>
    Friend WithEvents FormattingRule1 As DevExpress.XtraReports.UI.FormattingRule
    Friend WithEvents XrLabel7 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPanel3 As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents kharidar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel18 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents adres_kharidar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel17 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents adres As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel19 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents hamrah As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel21 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents saat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents daryaft As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents labe_daryaft As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents m_kol As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents m_joz As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents meghdar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTableCell7 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell12 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrLabel28 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel29 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_joze As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents mant As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTableCell15 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell14 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents jam_meghdar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel8 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents j_takhfif As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents j_kol As DevExpress.XtraReports.UI.XRLabel

    ''' <summary>
    ''' These auto-implemented properties are Nothing until a caller sets them, and no code in this
    ''' class reads them, so a caller that wants the values in the report must set them explicitly.
    ''' </summary>
    Public Property kharidar1 As String
    Public Property adress As String
    Public Property titr As String
    Public Property tozih As String


    ''' <summary>
    ''' The flag starts False, and because it is Private, only code inside this class, including its
    ''' other partial declarations, can read or change it.
    ''' </summary>
    Private _update_text As Boolean = False
End Class
