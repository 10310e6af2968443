Imports Microsoft.VisualBasic
Imports System
Imports System.Windows
Imports System.Windows.Controls

Imports System.Data.SqlClient



Imports Microsoft.Win32
Imports System.Globalization.CultureInfo


Imports System.Windows.Media.Animation


Imports DevExpress.XtraPrinting
Imports DevExpress.Xpf.Printing
Imports DevExpress.XtraReports
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Grid

Imports DevExpress.Xpf.Grid.Internal

Imports System.Management

Imports DevExpress.Xpf.Bars

Imports Intek.PcPosLibrary


Partial Public Class marjoei_moshtari
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Friend WithEvents lets Handles clauses elsewhere in this partial class attach event handlers
    ''' to these controls; assigning a new instance to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents chek_ba_tala As System.Windows.Controls.CheckBox

    Friend WithEvents tab_1 As DevExpress.Xpf.Core.DXTabItem

    Friend WithEvents Group_grid As DevExpress.Xpf.Core.GroupFrame

    ''' <summary>
    ''' The GridColumn fields hold references to grid columns, so code can read or change a column's
    ''' settings at run time.
    ''' </summary>
    Friend WithEvents fild_kod_noe_kharid As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents fild_name_kala As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents fild_sharh_kala_dar_in_kharid As DevExpress.Xpf.Grid.GridColumn

    ''' <summary>
    ''' SpinEditSettings is an editor settings object, not a column; it takes effect only once
    ''' assigned as a column's EditSettings.
    ''' </summary>
    Friend WithEvents tedad_format As DevExpress.Xpf.Editors.Settings.SpinEditSettings

    Friend WithEvents fild_ojrat_ril As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents fild_fi As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents fild_ghimat_ghabl_takhfif As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents fild_darsad_takhfif As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents fild_arzesh_kol As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents fild_pish_farz_1_frosh As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents label_darsad_amani As System.Windows.Controls.Label

    Friend WithEvents image_afzodani As System.Windows.Controls.Image

    ''' <summary>
    ''' PopupCalcEdit is a numeric editor with a drop-down calculator; the entered amount is read
    ''' from its EditValue.
    ''' </summary>
    Friend WithEvents mablagh_sarshekan As DevExpress.Xpf.Editors.PopupCalcEdit

    Friend WithEvents mandeh_pardakht_nashodeh As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents button_pardakht As System.Windows.Controls.Button

    Friend WithEvents arzesh_gozari_frosh As System.Windows.Controls.Button

    ''' <summary>
    ''' Typed as a Button, so handlers bound through Handles use Button events such as Click.
    ''' </summary>
    Friend WithEvents image_porsant As System.Windows.Controls.Button

    ''' <summary>
    ''' Each DXTabItem field lets code select or change a tab page directly.
    ''' </summary>
    Friend WithEvents tab_2 As DevExpress.Xpf.Core.DXTabItem

    Friend WithEvents tab_3 As DevExpress.Xpf.Core.DXTabItem

    Friend WithEvents tab_4 As DevExpress.Xpf.Core.DXTabItem

End Class
