' Declares, as Friend WithEvents fields of the partial UserControl frosh_form_tala, references to
' its named visual elements: Images, Labels, TextBoxes, DevExpress TextEdit editors each followed
' by a GroupFrame or Label, tab controls, four DevExpress GridControls with their columns, views
' and summary items, and a Popup beside a ListBoxEdit. No logic runs here, and each field is
' Nothing until something assigns it, so reaching a member through an unassigned field throws a
' NullReferenceException. Because every field is WithEvents, a method in the class with a Handles
' clause on one of them is attached when the field gets an instance and detached when it is
' reassigned or set to Nothing.
Imports DevExpress.Xpf.Grid.LookUp
Imports DevExpress.Xpf.Grid
Imports DevExpress.Printing.Core.PrintingSystem
Imports System.Windows.Controls.Primitives


Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Typed as the containing class itself, so it can hold a reference to a frosh_form_tala
    ''' instance; VB accepts the letters of this identifier like any others, and code must spell it
    ''' exactly as declared.
    ''' </summary>
    Friend WithEvents فروش As frosh_form_tala
    Friend WithEvents titl_bala_frosh As System.Windows.Controls.TextBlock
    Friend WithEvents image_search As System.Windows.Controls.Image
    Friend WithEvents label_arzesh_roz As System.Windows.Controls.Label
    ''' <summary>
    ''' A DevExpress TextEdit rather than a WPF TextBox, so its value is read through EditValue or
    ''' Text; the same applies to every TextEdit field below.
    ''' </summary>
    Friend WithEvents ghimat_roz_tala As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents label_payam As System.Windows.Controls.Label
    Friend WithEvents stackPanel_ask As System.Windows.Controls.StackPanel
    Friend WithEvents shomareh As System.Windows.Controls.TextBox
    Friend WithEvents tarikh_persianDatePicker As taghvim_dravirix
    ''' <summary>
    ''' A WPF Image has no Click event, so a handler tied to this field or the Image fields after it
    ''' through Handles must use mouse events such as MouseLeftButtonUp.
    ''' </summary>
    Friend WithEvents factor_jadid As System.Windows.Controls.Image
    Friend WithEvents avalin_factor As System.Windows.Controls.Image
    Friend WithEvents ghbli As System.Windows.Controls.Image
    Friend WithEvents badi As System.Windows.Controls.Image
    Friend WithEvents akharin_factor As System.Windows.Controls.Image
    Friend WithEvents sabt_kol As System.Windows.Controls.Image
    Friend WithEvents delete_factor As System.Windows.Controls.Image
    Friend WithEvents bargasht_frosh As System.Windows.Controls.Image
    Friend WithEvents namayesh_motalebat As System.Windows.Controls.Image
    Friend WithEvents namayesh_motalebat_tala As System.Windows.Controls.Image
    Friend WithEvents namayesh_sorat_hesab As System.Windows.Controls.Image
    Friend WithEvents namayesh_sanad As System.Windows.Controls.Image
    Friend WithEvents namayesh_daryaft As System.Windows.Controls.Image
    Friend WithEvents namayesh_pardakht As System.Windows.Controls.Image
    Friend WithEvents image_print As System.Windows.Controls.Image
    Friend WithEvents image_excel As System.Windows.Controls.Image
    Friend WithEvents image_imail As System.Windows.Controls.Image
    Friend WithEvents image_refresh As System.Windows.Controls.Image
    Friend WithEvents image_exit As System.Windows.Controls.Image
    Friend WithEvents group_aks_kharidar As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents TextBox_ask As System.Windows.Controls.TextBox
    Friend WithEvents group_vorod_1 As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents image_yaddasht As System.Windows.Controls.Image
    Friend WithEvents label_kharidar As System.Windows.Controls.Label
    Friend WithEvents stack_ashkhas As System.Windows.Controls.StackPanel
    Friend WithEvents comboashkhas As combobox_dravirix
    Friend WithEvents TextBox_daraei As System.Windows.Controls.TextBox
    Friend WithEvents sabt_ashkhas As System.Windows.Controls.Image
    Friend WithEvents labeladdress As System.Windows.Controls.Label
    Friend WithEvents labelmobile As System.Windows.Controls.Label
    ''' <summary>
    ''' With nothing chosen, a standard WPF ComboBox reports SelectedIndex as -1 and SelectedItem as
    ''' Nothing, so code reading a choice must check for that first.
    ''' </summary>
    Friend WithEvents combo_noe_anbar As System.Windows.Controls.ComboBox
    Friend WithEvents label_sharh_frosh As System.Windows.Controls.Label
    Friend WithEvents sharh_kala_dar_in_kharid As DevExpress.Xpf.Editors.TextEdit
    ''' <summary>
    ''' tab_control is the DXTabControl, while tabControl1 through tabControl4 hold DXTabItem pages,
    ''' not tab controls; switching pages goes through the item fields or the control's
    ''' SelectedIndex.
    ''' </summary>
    Friend WithEvents tab_control As DevExpress.Xpf.Core.DXTabControl
    Friend WithEvents tabControl1 As DevExpress.Xpf.Core.DXTabItem
    Friend WithEvents group_vorod As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents stack_vorod_data As System.Windows.Controls.StackPanel
    Friend WithEvents stack_noe As System.Windows.Controls.StackPanel
    Friend WithEvents list_box_noe As System.Windows.Controls.ListBox
    ''' <summary>
    ''' Two ListBoxItem fields and two TextBlock fields follow, so each item and each text block can
    ''' be reached by name without indexing the ListBox's Items collection.
    ''' </summary>
    Friend WithEvents text_list11 As System.Windows.Controls.ListBoxItem
    Friend WithEvents text_noe1 As System.Windows.Controls.TextBlock
    Friend WithEvents text_list12 As System.Windows.Controls.ListBoxItem
    Friend WithEvents text_noe2 As System.Windows.Controls.TextBlock
    Friend WithEvents Label_noe As System.Windows.Controls.Label
    Friend WithEvents group_lookup_kala As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents stack_lookup_kala As System.Windows.Controls.StackPanel
    Friend WithEvents combokala As combobox_dravirix
    Friend WithEvents new_kala_afzodan As System.Windows.Controls.Image
    Friend WithEvents new_kala As System.Windows.Controls.Image
    Friend WithEvents group_tedad As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents tedad As DevExpress.Xpf.Editors.TextEdit
    ''' <summary>
    ''' A Primitives.Popup draws in its own layer above the control and shows only while its IsOpen
    ''' property is True.
    ''' </summary>
    Friend WithEvents popupWindow As System.Windows.Controls.Primitives.Popup
    ''' <summary>
    ''' ListBoxEdit is a DevExpress editor, so its choice is read through EditValue or SelectedItem,
    ''' unlike the WPF ListBox declared above.
    ''' </summary>
    Friend WithEvents ListBox_javaher As DevExpress.Xpf.Editors.ListBoxEdit
    Friend WithEvents group_vazn As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents vazn As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents group_ayar As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents ayar As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents mazaneh As mazanehgaram
    Friend WithEvents group_ang As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents ang As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents group_fi As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents fi As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents GroupFrame_ojrat As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents ojrat As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents group_ojrat_tala As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents ojrat_tala As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents group_arzesh_ezafeh As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents arzesh_ezafeh As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents group_darsad_sood As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents darsad_sood As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents group_arzesh As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents arzesh As DevExpress.Xpf.Editors.TextEdit
    ''' <summary>
    ''' CheckBox.IsChecked is a nullable Boolean, so a test needs a comparison with True or
    ''' GetValueOrDefault, and a three-state box can also report Nothing.
    ''' </summary>
    Friend WithEvents chek_ba_tala As System.Windows.Controls.CheckBox
    Friend WithEvents afzodan As System.Windows.Controls.Button
    Friend WithEvents chekbox_tak_vahed As System.Windows.Controls.CheckBox
    Friend WithEvents tedad_barkod_khan As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents tabControl2 As DevExpress.Xpf.Core.DXTabItem
    Friend WithEvents tabControl3 As DevExpress.Xpf.Core.DXTabItem
    Friend WithEvents tabControl4 As DevExpress.Xpf.Core.DXTabItem
    ''' <summary>
    ''' Declared as a GroupBox, a headered container, not as an Image.
    ''' </summary>
    Friend WithEvents image__kala As System.Windows.Controls.GroupBox
    Friend WithEvents tab_control_1 As DevExpress.Xpf.Core.DXTabControl
    Friend WithEvents tab_1 As DevExpress.Xpf.Core.DXTabItem
    Friend WithEvents group_grid As DevExpress.Xpf.Core.GroupFrame
    ''' <summary>
    ''' Two GridControl fields, grid0 and grid, sit side by side, and nothing in these declarations
    ''' ties the GridColumn fields that follow to one of them.
    ''' </summary>
    Friend WithEvents grid0 As DevExpress.Xpf.Grid.GridControl
    Friend WithEvents grid As DevExpress.Xpf.Grid.GridControl
    Friend WithEvents fild_id As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_noe_frosh As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_groh_kala_name As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_dasteh_kala_name As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_name_kala As DevExpress.Xpf.Grid.GridColumn
    ''' <summary>
    ''' SpinEditSettings describes an editor rather than being a live control: a grid column given
    ''' these settings builds the spin editor for its cells from them, so a change to its format
    ''' properties affects every cell that uses it.
    ''' </summary>
    Friend WithEvents tedad_format As DevExpress.Xpf.Editors.Settings.SpinEditSettings
    Friend WithEvents fild_vazn As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_ayar_tala As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_standard_vazn As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_ojrat_darsad_tala As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_ojrat_ril As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_sum_seton As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_fi As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_ghimat_ghabl_takhfif As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_darsad_takhfif As DevExpress.Xpf.Grid.GridColumn
    ''' <summary>
    ''' A TableView is the presentation layer of a GridControl; row focus, selection and in-place
    ''' editing events are raised on the view, not on the grid.
    ''' </summary>
    Friend WithEvents view As DevExpress.Xpf.Grid.TableView
    Friend WithEvents checbox_eslah As System.Windows.Controls.CheckBox
    ''' <summary>
    ''' A ContentPresenter has no Click event either, so any Handles-wired reaction to it must use
    ''' mouse events.
    ''' </summary>
    Friend WithEvents del_record As System.Windows.Controls.ContentPresenter
    Friend WithEvents label_darsad_amani As System.Windows.Controls.Label
    Friend WithEvents darsad_amani As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents image_afzodani As System.Windows.Controls.Image
    Friend WithEvents sabt As cheksabt
    Friend WithEvents image_talaei As System.Windows.Controls.Image
    Friend WithEvents stac_daryaft1 As System.Windows.Controls.StackPanel
    Friend WithEvents stac_daryaft As System.Windows.Controls.StackPanel
    Friend WithEvents combo_daryaft As System.Windows.Controls.ComboBox
    Friend WithEvents stac_dar_entezar As System.Windows.Controls.StackPanel
    Friend WithEvents button_daryaft As System.Windows.Controls.Button
    Friend WithEvents factor_jadid1 As System.Windows.Controls.Image
    Friend WithEvents tab_2 As DevExpress.Xpf.Core.DXTabItem
    Friend WithEvents tab_3 As DevExpress.Xpf.Core.DXTabItem
    Friend WithEvents tab5 As DevExpress.Xpf.Core.DXTabItem
    ''' <summary>
    ''' A plain WPF layout Grid, unlike the DevExpress GridControl fields, so it arranges child
    ''' elements and holds no data rows.
    ''' </summary>
    Friend WithEvents grid_javaher As System.Windows.Controls.Grid
    ''' <summary>
    ''' Labels only display; code updates them by assigning Content, which accepts any object and
    ''' shows its string form.
    ''' </summary>
    Friend WithEvents j_vazn_sang_ghirat As System.Windows.Controls.Label
    Friend WithEvents j_vazn_sang_garam As System.Windows.Controls.Label
    Friend WithEvents j_vazn_ghabli As System.Windows.Controls.Label
    Friend WithEvents j_vazn_jam_ghabli As System.Windows.Controls.Label
    Friend WithEvents j_vazn_feli As System.Windows.Controls.Label
    Friend WithEvents group_kasri As System.Windows.Controls.GroupBox
    Friend WithEvents j_vazn_kasri As System.Windows.Controls.Label
    Friend WithEvents j_vazn_tala As System.Windows.Controls.Label
    Friend WithEvents lab_name_javaher As System.Windows.Controls.Label
    Friend WithEvents textbox_sharh_javaher As System.Windows.Controls.TextBox
    Friend WithEvents image_exit_javaher As System.Windows.Controls.Image
    Friend WithEvents group_kaghaz_bad As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents group_javaher As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents grid_sang As DevExpress.Xpf.Grid.GridControl
    ''' <summary>
    ''' A GridSummaryItem computes an aggregate, such as a Sum, over one field of its grid's rows
    ''' and is recalculated by the grid as rows change; the result is read from the grid, not kept
    ''' in this field.
    ''' </summary>
    Friend WithEvents jam_ril_sang As DevExpress.Xpf.Grid.GridSummaryItem
    Friend WithEvents name_sang_fild As DevExpress.Xpf.Grid.GridColumn
    ''' <summary>
    ''' ComboBoxEditSettings gives a grid column a drop-down cell editor, and its ItemsSource
    ''' supplies the choices shown in every cell that uses these settings.
    ''' </summary>
    Friend WithEvents combo_sang As DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings
    Friend WithEvents view_sang As DevExpress.Xpf.Grid.TableView
    ''' <summary>
    ''' Repeats the grid_sang group's set of types: a GridControl, a GridSummaryItem, a GridColumn,
    ''' ComboBoxEditSettings and a TableView, so both groups can be driven in the same way.
    ''' </summary>
    Friend WithEvents grid_ojrat As DevExpress.Xpf.Grid.GridControl
    Friend WithEvents jam_ril_ojrat As DevExpress.Xpf.Grid.GridSummaryItem
    Friend WithEvents name_ojrat_fild As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents combo_ojrat As DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings
    Friend WithEvents view_ojrat As DevExpress.Xpf.Grid.TableView
    Friend WithEvents group_garam_s_o As DevExpress.Xpf.Core.GroupFrame
    ''' <summary>
    ''' From here each GroupFrame field is followed by a single Label or TextEdit, so showing or
    ''' hiding a frame and reading its value go through separate fields.
    ''' </summary>
    Friend WithEvents ght_shodeh_vahed As System.Windows.Controls.Label
    Friend WithEvents group_j_s_o As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents jam_sang_ojrat As System.Windows.Controls.Label
    Friend WithEvents group_m_s_o As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents mandeh_sang_ojrat As System.Windows.Controls.Label
    Friend WithEvents group_n_f_v As DevExpress.Xpf.Core.GroupFrame
    ''' <summary>
    ''' A value read through Text arrives as a string, so numeric use of these editors needs an
    ''' explicit conversion.
    ''' </summary>
    Friend WithEvents TextBox_nerkh_frosh As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents group_n_f_k As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents TextBox_nerkh_frosh_kol As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents group_n_f_tala As DevExpress.Xpf.Core.GroupFrame
    Friend WithEvents TextBox_nerkh_frosh_ba_tala As DevExpress.Xpf.Editors.TextEdit
    Friend WithEvents image_kharid As System.Windows.Controls.Image
    Friend WithEvents image_takhfif As System.Windows.Controls.Image
    ''' <summary>
    ''' A disabled WPF element receives no mouse input, so setting IsEnabled to False on this or any
    ''' Image field stops its Handles-wired mouse handlers from running.
    ''' </summary>
    Friend WithEvents image_noe_chap As System.Windows.Controls.Image

End Class
