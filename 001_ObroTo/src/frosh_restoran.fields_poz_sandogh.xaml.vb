' Holds the WPF user control's named controls as Friend WithEvents fields, so other parts of the
' partial class can read them and bind handlers with Handles clauses. Assigning a new object to
' any field moves those handlers to it.
Partial Public Class frosh_restoran
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents chek_groh_entekhabi As System.Windows.Controls.CheckBox
    Friend WithEvents chek_groh_entekhabi_kol As System.Windows.Controls.CheckBox
    Friend WithEvents chek_groh_asli As System.Windows.Controls.CheckBox
    Friend WithEvents chek_groh_trazo As System.Windows.Controls.CheckBox
    Friend WithEvents button_popup_close As System.Windows.Controls.Button
    ''' <summary>
    ''' WPF unchecks the other radio buttons only when they share a GroupName or parent panel.
    ''' </summary>
    Friend WithEvents not_poz As System.Windows.Controls.RadioButton
    Friend WithEvents melat_poz_service As System.Windows.Controls.RadioButton
    Friend WithEvents melat_poz_com As System.Windows.Controls.RadioButton
    Friend WithEvents melat_poz_tcpip As System.Windows.Controls.RadioButton
    Friend WithEvents keshavarzi_poz As System.Windows.Controls.RadioButton
    ''' <summary>
    ''' Text is a String, so a numeric value needs parsing that can fail on empty or non-numeric
    ''' input.
    ''' </summary>
    Friend WithEvents port_keshavarzi As System.Windows.Controls.TextBox
    Friend WithEvents butt_start_servise As System.Windows.Controls.Button
    Friend WithEvents butt_sabt_kol As System.Windows.Controls.Button
    ''' <summary>
    ''' DevExpress docking elements: an auto-hide group and a layout panel, next to a flow layout
    ''' control.
    ''' </summary>
    Friend WithEvents Atuo2 As DevExpress.Xpf.Docking.AutoHideGroup
    Friend WithEvents tasvieh As DevExpress.Xpf.Docking.LayoutPanel
    Friend WithEvents LayoutControl_tasvieh_nashodeh As DevExpress.Xpf.LayoutControl.FlowLayoutControl
    Friend WithEvents stak_asli_kol As System.Windows.Controls.StackPanel
    Friend WithEvents tab_item As frosh_restoran_item_tab
    ''' <summary>
    ''' Declared as a TextBox, so its value comes from Text, not from a selected item.
    ''' </summary>
    Friend WithEvents combo_shomareh As System.Windows.Controls.TextBox
    Friend WithEvents label_shomareh As System.Windows.Controls.Label
    Friend WithEvents label_tarikh As System.Windows.Controls.Label
    Friend WithEvents stac_badi_ghabli As System.Windows.Controls.StackPanel
    ''' <summary>
    ''' WPF Image has no Click event, so clicks on these images arrive through mouse events such as
    ''' MouseLeftButtonUp.
    ''' </summary>
    Friend WithEvents list_factor As System.Windows.Controls.Image
    Friend WithEvents factor_jadid As System.Windows.Controls.Image
    Friend WithEvents image_tasvieh_nashodeh As System.Windows.Controls.Image
    Friend WithEvents form_frosh_kharid_sayer1 As form_frosh_kharid_sayer
    Friend WithEvents image_bargasht As System.Windows.Controls.Image
    Friend WithEvents image_print As System.Windows.Controls.Image
    Friend WithEvents image_karbar_exit As System.Windows.Controls.Image
    ''' <summary>
    ''' A WPF Popup appears only while IsOpen is True.
    ''' </summary>
    Friend WithEvents popup_exit_karbar As System.Windows.Controls.Primitives.Popup
    Friend WithEvents label_ As System.Windows.Controls.Label
    ''' <summary>
    ''' DevExpress TextEdit exposes its content through EditValue as well as Text.
    ''' </summary>
    Friend WithEvents text_mojodi_sandogh As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents combo_sandoghdar As combobox_dravirix
    Friend WithEvents button_tahvil_sandogh As System.Windows.Controls.Button
    Friend WithEvents button_cancel_sandogh As System.Windows.Controls.Button
    Friend WithEvents image_telegram As System.Windows.Controls.Image
    Friend WithEvents titl_bala_frosh As System.Windows.Controls.Label
    Friend WithEvents factor_jadid2 As System.Windows.Controls.Button
    Friend WithEvents label_barkod_tedad As System.Windows.Controls.Label

End Class
