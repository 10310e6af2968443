Imports DevExpress.Printing.Utils
Imports DevExpress.XtraEditors.DXErrorProvider
Imports System.Security.Cryptography
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports devexpress.Data.Filtering
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Grid
Imports System.Drawing.Printing
Imports DevExpress.Printing.Core
Imports Intek.PcPosLibrary
Imports System.Management
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.IO
Imports PcPosLibrary
Imports Welrarel_sql

Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl


#Region "DEFINE"

    ''' <summary>
    ''' RaiseEvent on this event does nothing when no handler is attached, so raising it before a
    ''' host subscribes has no effect and throws nothing.
    ''' </summary>
    Public Event exit_karbar_Event As exit_karbar_EventEventHandler
    Private afzodani As Boolean
    Private n_poz As Integer
    Private port_com As String
    Private matn_payan_poz As String
    ''' <summary>
    ''' This is the Windows virtual-key code of the Tab key. It is held as a Byte because
    ''' virtual-key codes fit in one byte (0 to 255).
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    Private _eslah As Boolean
    Private new_record As Boolean
    ''' <summary>
    ''' A ReadOnly field can be set only by an initializer or a constructor of this class. None of
    ''' the ReadOnly fields here has an initializer, so each keeps its type default (Nothing, 0 or
    ''' False) unless a constructor assigns it.
    ''' </summary>
    Private ReadOnly _dasteh_kala_name As String
    Private ReadOnly _groh_kala_name As String
    Private ReadOnly _weight_name As String
    Private ReadOnly _kala_id As Integer
    Private ReadOnly noe_tasvieh As Integer
    Private old_name As String
    Private Grid_SelectedI_temChanged As Boolean
    Private taghir_sanad As Boolean
    Private insert_rec As Boolean
    Private factor_insert As Boolean
    Private old_text_darsad As String
    Private _id As String
    Private _lookup_kala_PreviewMouseDown As Boolean
    Private combo_not_chage As Boolean
    Private factor_new As Boolean
    Private jadid_aval As Boolean
    ''' <summary>
    ''' This is a public field with no property around it. Outside code can write any string, or
    ''' Nothing, straight into it, and it starts as Nothing.
    ''' </summary>
    Public tarikh As String
    Private tarikh_shomareh_old As String

    Private _Content As Object
    Private combokala__GotFocus As Boolean
    Private darayaft_shod As Boolean


    Private _text As String
    Private mLeftCtrlDown As Boolean
    ''' <summary>
    ''' Key fields start as Key.None (0) until a key is stored in them.
    ''' </summary>
    Private old_key As Key
    Private old_chap_auto As Boolean
    Private zaman_ghabl As Integer
    Private key_old As Key

    Private ReadOnly name_textbox_edit As String
    Private ReadOnly text_textbox_edit As String
    Private input_zod As Boolean
    Private ersal_imail As Boolean
    Private noe_tel As Integer
    Private menu_tasvieh_nashodeh As Boolean
    Private ok_sanad As Boolean
    Private fi_arzesh_close As Boolean
    Private ReadOnly popup_chang As Boolean
    Private my_Content As Object
    Private tedad_entekhab As Double
    Private akharin_mablagh_ersali_to_poz As Double
    Private ReadOnly not_edit_poz As Boolean

    ''' <summary>
    ''' Friend WithEvents fields stay Nothing until the XAML is loaded and connected through
    ''' IComponentConnector. Assigning one in VB moves any Handles handlers from the old object to
    ''' the new one, so reassigning a field also moves its event wiring.
    ''' </summary>
    Friend WithEvents path_titl As System.Windows.Shapes.Path
    Friend WithEvents titl_bala_frosh As System.Windows.Controls.TextBlock
    Friend WithEvents image_no_tasvieh As System.Windows.Controls.Image
    Friend WithEvents image_barkodkhan As System.Windows.Controls.Image
    Friend WithEvents image_search As System.Windows.Controls.Image
    Friend WithEvents label_arzesh_roz As System.Windows.Controls.Label
    Friend WithEvents ghimat_roz_tala As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents image_chart As System.Windows.Controls.Image
    Friend WithEvents daryaft_rozaneh As System.Windows.Controls.Image
    Friend WithEvents image_karbar_exit As System.Windows.Controls.Image
    Friend WithEvents popup_itemha As System.Windows.Controls.Primitives.Popup
    Friend WithEvents stack_add_kala As System.Windows.Controls.StackPanel
    Friend WithEvents chek_size_lebel As System.Windows.Controls.CheckBox
    Friend WithEvents chek_nam_kharidar_focus As System.Windows.Controls.CheckBox
    Friend WithEvents button_popup_close As System.Windows.Controls.Button
    Friend WithEvents popup_exit_karbar As System.Windows.Controls.Primitives.Popup
    Friend WithEvents label_ As System.Windows.Controls.Label
    Friend WithEvents text_mojodi_sandogh As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents combo_sandoghdar As combobox_dravirix
    Friend WithEvents button_tahvil_sandogh As System.Windows.Controls.Button
    Friend WithEvents button_cancel_sandogh As System.Windows.Controls.Button
    Friend WithEvents stackPanel_ask As System.Windows.Controls.StackPanel
    Friend WithEvents combo_shomareh As System.Windows.Controls.TextBox
    Friend WithEvents label_shomareh As System.Windows.Controls.Label
    Friend WithEvents label_tarikh As System.Windows.Controls.Label
    Friend WithEvents stac_badi_ghabli As System.Windows.Controls.StackPanel
    Friend WithEvents list_factor As System.Windows.Controls.Image
    Friend WithEvents factor_jadid As System.Windows.Controls.Image
    Friend WithEvents avalin_factor As System.Windows.Controls.Image
    Friend WithEvents ghbli As System.Windows.Controls.Image
    Friend WithEvents badi As System.Windows.Controls.Image
    Friend WithEvents akharin_factor As System.Windows.Controls.Image
    Friend WithEvents sabt_kol As System.Windows.Controls.Image
    Friend WithEvents delete_factor As System.Windows.Controls.Image
    Friend WithEvents image_bargasht As System.Windows.Controls.Image
    Friend WithEvents namayesh_motalebat As System.Windows.Controls.Image
    Friend WithEvents namayesh_motalebat_tala As System.Windows.Controls.Image
    Friend WithEvents namayesh_sorat_hesab As System.Windows.Controls.Image
    Friend WithEvents namayesh_sanad As System.Windows.Controls.Image
    Friend WithEvents namayesh_daryaft As System.Windows.Controls.Image
    Friend WithEvents namayesh_pardakht As System.Windows.Controls.Image
    Friend WithEvents image_excel As System.Windows.Controls.Image
    Friend WithEvents image_print As System.Windows.Controls.Image
    Friend WithEvents image_imail As System.Windows.Controls.Image
    Friend WithEvents image_telegram As System.Windows.Controls.Image
    Friend WithEvents TextBox_ask As System.Windows.Controls.TextBox
    Friend WithEvents stack_bala As System.Windows.Controls.StackPanel
    Friend WithEvents group_vorod_1 As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents image_yaddasht As System.Windows.Controls.Image
    Friend WithEvents label_kharidar As System.Windows.Controls.Label
    Friend WithEvents stack_ashkhas As System.Windows.Controls.StackPanel
    Friend WithEvents TextBox_daraei As System.Windows.Controls.TextBox
    Friend WithEvents sabt_ashkhas As System.Windows.Controls.Image
    Friend WithEvents labeladdress As System.Windows.Controls.Label
    Friend WithEvents labelmobile As System.Windows.Controls.Label
    Friend WithEvents label_name_anbar As System.Windows.Controls.Label
    Friend WithEvents stac_barcod As System.Windows.Controls.StackPanel
    Friend WithEvents group_vorod As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents vrod_etelaat As System.Windows.Controls.StackPanel
    Friend WithEvents stack_vorod_data As System.Windows.Controls.StackPanel
    Friend WithEvents group_lookup_kala As System.Windows.Controls.Label
    Friend WithEvents stack_lookup_kala As System.Windows.Controls.StackPanel
    Friend WithEvents group_tedad As System.Windows.Controls.Label
    Friend WithEvents mandeh_mojodi As ProgressBarEdit_dravirix
    Friend WithEvents tedad_farei As karton_adad
    Friend WithEvents stak_fi_frosh As System.Windows.Controls.StackPanel
    Friend WithEvents box_arz As arz_ril
    Friend WithEvents group_fi As System.Windows.Controls.Label
    Friend WithEvents fi As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents group_arzesh As System.Windows.Controls.Label
    Friend WithEvents arzesh As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents chek_ba_tala As System.Windows.Controls.CheckBox
    Friend WithEvents afzodan As System.Windows.Controls.Button
    Friend WithEvents Stac_fi_arzesh_close As System.Windows.Controls.StackPanel
    Friend WithEvents image_fi_arzesh_close As System.Windows.Controls.Image
    Friend WithEvents image_fi_arzesh_open As System.Windows.Controls.Image
    Friend WithEvents image__kala As System.Windows.Controls.GroupBox
    Friend WithEvents tab_control_1 As DevExpress.Xpf.Core.DXTabControl
    Friend WithEvents tab_1 As DevExpress.Xpf.Core.DXTabItem
    Friend WithEvents group_grid As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents popup_eslah As System.Windows.Controls.Primitives.Popup
    Friend WithEvents stack_eslah_grid As System.Windows.Controls.StackPanel
    Friend WithEvents image_grid_del As System.Windows.Controls.Image
    Friend WithEvents image_kart_anbar As System.Windows.Controls.Image
    Friend WithEvents lab_tedad_eslah As System.Windows.Controls.Label
    Friend WithEvents tedad_eslah As DevExpress.Xpf.Editors.PopupCalcEdit
    Friend WithEvents fi_eslah As DevExpress.Xpf.Editors.PopupCalcEdit
    Friend WithEvents arzesh_eslah As DevExpress.Xpf.Editors.PopupCalcEdit
    Friend WithEvents eslah_grid As System.Windows.Controls.Button
    Friend WithEvents exit_popup As System.Windows.Controls.Button
    Friend WithEvents grid0 As DevExpress.Xpf.Grid.GridControl
    Friend WithEvents fild_id As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents ezafeh_kasr As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_groh_kala_name As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_dasteh_kala_name As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_name_kala As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_sharh_kala_dar_in_kharid As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_tedad2 As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_fi As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_mojodi As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_arz As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_fi_arz As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_arzesh_arz As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents mandeh_jam As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents checbox_eslah As System.Windows.Controls.CheckBox
    Friend WithEvents del_record As System.Windows.Controls.ContentPresenter
    Friend WithEvents ghofl As System.Windows.Controls.Border
    Friend WithEvents label_darsad_amani As System.Windows.Controls.Label
    Friend WithEvents darsad_amani As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents image_fix As System.Windows.Controls.Image
    Friend WithEvents image_afzodani As System.Windows.Controls.Image
    Friend WithEvents stac_takhfif As System.Windows.Controls.StackPanel
    Friend WithEvents takhfif1 As System.Windows.Controls.Border
    Friend WithEvents takhfif2 As System.Windows.Controls.Border
    Friend WithEvents takhfif3 As System.Windows.Controls.Border
    Friend WithEvents takhfif4 As System.Windows.Controls.Border
    Friend WithEvents sabt As cheksabt
    Friend WithEvents image_talaei As System.Windows.Controls.Image
    Friend WithEvents stac_daryaft1 As System.Windows.Controls.StackPanel
    Friend WithEvents stac_daryaft As System.Windows.Controls.StackPanel
    Friend WithEvents lab_daryaft As System.Windows.Controls.Label
    Friend WithEvents image_sandogh As System.Windows.Controls.Image
    Friend WithEvents text_temp As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents mandeh_pardakht_nashodeh As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents combo_daryaft As combobox_dravirix
    Friend WithEvents stac_dar_entezar As System.Windows.Controls.StackPanel
    Friend WithEvents button_daryaft As System.Windows.Controls.Button
    Friend WithEvents form_frosh_kharid_sayer1 As form_frosh_kharid_sayer
    Friend WithEvents factor_jadid1 As System.Windows.Controls.Image
    Friend WithEvents tab_2 As DevExpress.Xpf.Core.DXTabItem
    Friend WithEvents tab_3 As DevExpress.Xpf.Core.DXTabItem
    Friend WithEvents image_kharid As System.Windows.Controls.Image
    Friend WithEvents image_marjoe As System.Windows.Controls.Image
    Friend WithEvents image_takhfif As System.Windows.Controls.Image
    Friend WithEvents image_noe_chap As System.Windows.Controls.Image
    Friend WithEvents stack_joze As System.Windows.Controls.StackPanel
    Friend WithEvents stack_groh_riz As DevExpress.Xpf.LayoutControl.FlowLayoutControl
    Friend WithEvents Tile2 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents stack_poz As System.Windows.Controls.StackPanel



#End Region

#Region "PUBLIC"

    ''' <summary>
    ''' This is a plain wrapper over _noe_daraei with no range check and no change notification. Any
    ''' Integer, including 0 or a negative value, is stored as given, and nothing bound to the
    ''' property is told that it changed.
    ''' </summary>
    Public Property noe_daraei As Integer
        Get
            Return _noe_daraei
        End Get
        Set(ByVal value As Integer)
            _noe_daraei = value
        End Set
    End Property


#End Region

End Class
