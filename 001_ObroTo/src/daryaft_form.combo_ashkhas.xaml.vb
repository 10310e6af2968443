' Part of the daryaft_form partial class; when the user types a value not in the combo_ashkhas1
' list, the editor's ProcessNewValue event is routed to the parameterless
' combo_ashkhas1_ProcessNewValue routine.
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Grid
Imports sharik_sql
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Printing
Imports System.Windows.Input
Imports System.Windows
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Editors
Imports System.IO.Compression
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Drawing
Imports System.Windows.Controls
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports DevExpress.XtraReports
Partial Public Class daryaft_form
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' The Handles clause wires this at construction, so combo_ashkhas1 must be a WithEvents field
    ''' of this class.
    ''' </summary>
    Private Sub combo_ashkhas1_NewValue(ByVal sender As System.Windows.DependencyObject, ByVal e As DevExpress.Xpf.Editors.ProcessNewValueEventArgs) Handles combo_ashkhas1.ProcessNewValue
        ' Neither sender nor e is passed on, so the called routine cannot see e's entered text or
        ' set its Handled flag.
        combo_ashkhas1_ProcessNewValue()
    End Sub

End Class
