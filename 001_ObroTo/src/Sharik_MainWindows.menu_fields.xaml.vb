' Declares the window's control references and holds one routine that forwards text from a box to
' view_form_select. The fields cover a context menu and its menu items, a grid row definition and
' a label, a DockLayoutManager with two auto-hide groups and a layout panel, and a stack panel
' with a set of images. Declaring them WithEvents lets any Handles clause in the partial class
' bind to their events. The routine reads wind_nemoneh_box, passes a non-empty value on with a
' fixed second argument of 30, then empties the box.
Imports DevExpress.Xpf.Grid
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.Xpf.LayoutControl
Imports DevExpress.Xpf.Charts
Imports DevExpress.Xpf.Gauges



Imports System.Windows.Threading
Imports System.Windows.Resources
Partial Public Class Sharik_MainWindows

    ''' <summary>
    ''' Context menu and the MenuItem fields that follow. The numeric suffixes are not declared in
    ''' order, so search by name rather than by position.
    ''' </summary>
    Friend WithEvents ContextMenu_1 As System.Windows.Controls.ContextMenu
    Friend WithEvents Tite1_01 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_02 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_03 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_13 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_04 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_06 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_07 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_10 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_11 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite2_1 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_42 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_41 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_43 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_05 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite3 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_08 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_09 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_33 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_52 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_51 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite51_15 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_60 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_61 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_12 As System.Windows.Controls.MenuItem
    Friend WithEvents Tite1_99 As System.Windows.Controls.MenuItem
    Friend WithEvents row0 As System.Windows.Controls.RowDefinition
    Friend WithEvents label_size As System.Windows.Controls.Label
    ''' <summary>
    ''' Docking manager, with the two AutoHideGroup fields and the layout panel below, is the
    ''' container side of the window layout.
    ''' </summary>
    Friend WithEvents Manager As DevExpress.Xpf.Docking.DockLayoutManager
    Friend WithEvents Atuo1 As DevExpress.Xpf.Docking.AutoHideGroup
    Friend WithEvents Atuo2 As DevExpress.Xpf.Docking.AutoHideGroup
    Friend WithEvents LayoutPanel_itemha As DevExpress.Xpf.Docking.LayoutPanel
    ''' <summary>
    ''' Stack panel declared just before the Image fields that follow it.
    ''' </summary>
    Friend WithEvents scat_item As System.Windows.Controls.StackPanel
    Friend WithEvents image_ashkhas As System.Windows.Controls.Image
    Friend WithEvents image_kala As System.Windows.Controls.Image
    Friend WithEvents image_barkod As System.Windows.Controls.Image
    Friend WithEvents image_kharid As System.Windows.Controls.Image
    Friend WithEvents image_bargasht_frosh As System.Windows.Controls.Image
    Friend WithEvents image_frosh As System.Windows.Controls.Image
    Friend WithEvents image_pardakht As System.Windows.Controls.Image
    Friend WithEvents image_daryaft As System.Windows.Controls.Image
    Friend WithEvents image_motalebat_ril As System.Windows.Controls.Image
    Friend WithEvents image_motalebat_tala As System.Windows.Controls.Image
    Friend WithEvents image_sorat_hesab As System.Windows.Controls.Image
    Friend WithEvents image_keybord As System.Windows.Controls.Image

#Region "callbac kharid form"

    ''' <summary>
    ''' Works as a one-shot callback: it consumes the box text once and leaves the box empty, so the
    ''' same value is not handled twice.
    ''' </summary>
    Private Sub _MenuItem_Click_DataChanged()

        ' With an empty box this returns without calling view_form_select.
        If wind_nemoneh_box.Text = "" Then Exit Sub
        view_form_select(wind_nemoneh_box.Text, 30)
        ' Clearing after the call means a repeat invocation with no new text stops at the empty
        ' check above instead of reopening the same selection.
        wind_nemoneh_box.Text = ""


    End Sub

#End Region


End Class
