' Declares the named elements of a WPF user control for the partial class frosh_restoran, each as
' a Friend WithEvents field so that methods in the class can handle their events with Handles
' clauses. The fields cover a DevExpress docking layout (a layout manager, an auto-hide group and
' a layout panel), DevExpress grid columns and standard WPF images, check boxes, a text box,
' labels, stack panels, borders and a button. Because every field is WithEvents, assigning a
' different control to one of them moves any Handles-bound handlers from the old control to the
' new one. No logic, shared state or call order is set up here beyond these references.
Partial Public Class frosh_restoran
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Manager is the root DockLayoutManager, and the auto-hide group and layout panel declared
    ''' next are docking items that it arranges.
    ''' </summary>
    Friend WithEvents Manager As DevExpress.Xpf.Docking.DockLayoutManager
    Friend WithEvents Atuo1 As DevExpress.Xpf.Docking.AutoHideGroup
    Friend WithEvents itemha As DevExpress.Xpf.Docking.LayoutPanel
    Friend WithEvents image_add_kala As System.Windows.Controls.Image
    Friend WithEvents image_color As System.Windows.Controls.Image
    Friend WithEvents image_color_groh As System.Windows.Controls.Image
    Friend WithEvents image_imail As System.Windows.Controls.Image
    Friend WithEvents image_noe_chap As System.Windows.Controls.Image
    Friend WithEvents chek_chap_rol As System.Windows.Controls.CheckBox
    Friend WithEvents image_barkod_khan As System.Windows.Controls.Image
    Friend WithEvents tedad_poz As System.Windows.Controls.TextBox
    Friend WithEvents chek_tedad_fi_active As System.Windows.Controls.CheckBox
    Friend WithEvents chek_control_max_kharid As System.Windows.Controls.CheckBox
    Friend WithEvents chek_serche_kol As System.Windows.Controls.CheckBox
    ''' <summary>
    ''' Unlike every other field, this one's type is written without a System.Windows or DevExpress
    ''' namespace, so the type is resolved from the project's own namespaces.
    ''' </summary>
    Friend WithEvents mandeh_mojodi As ProgressBarEdit_dravirix
    Friend WithEvents label_vahed As System.Windows.Controls.Label
    Friend WithEvents stak_fi_frosh As System.Windows.Controls.StackPanel
    Friend WithEvents group_fi As System.Windows.Controls.Label
    Friend WithEvents group_arzesh As System.Windows.Controls.Label
    Friend WithEvents Stac_fi_arzesh_close As System.Windows.Controls.StackPanel
    Friend WithEvents image_fi_arzesh_close As System.Windows.Controls.Image
    Friend WithEvents image_fi_arzesh_open As System.Windows.Controls.Image
    Friend WithEvents afzodan As System.Windows.Controls.Button
    Friend WithEvents chekbox_tak_vahed As System.Windows.Controls.CheckBox
    Friend WithEvents chek_ba_tala As System.Windows.Controls.CheckBox
    ''' <summary>
    ''' These six DevExpress GridColumn fields, fild_id through fild_arzesh_kol, are column
    ''' definitions that belong to a grid, not rows or cell values, so event handlers on them react
    ''' to column-level events.
    ''' </summary>
    Friend WithEvents fild_id As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_barkod As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_tedad As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_fi As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_darsad_takhfif As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents fild_arzesh_kol As DevExpress.Xpf.Grid.GridColumn
    Friend WithEvents lab_kharid_saat As System.Windows.Controls.Label
    Friend WithEvents image_grid_del As System.Windows.Controls.Image
    Friend WithEvents stak_sabt_takhfif As System.Windows.Controls.StackPanel
    Friend WithEvents label_darsad_amani As System.Windows.Controls.Label
    Friend WithEvents image_afzodani As System.Windows.Controls.Image
    Friend WithEvents stac_takhfif As System.Windows.Controls.StackPanel
    ''' <summary>
    ''' The four discount borders, takhfif1 through takhfif4, are separate fields, so each one can
    ''' have its own Handles-bound event handler.
    ''' </summary>
    Friend WithEvents takhfif1 As System.Windows.Controls.Border
    Friend WithEvents takhfif2 As System.Windows.Controls.Border
    Friend WithEvents takhfif3 As System.Windows.Controls.Border
    Friend WithEvents takhfif4 As System.Windows.Controls.Border
    Friend WithEvents stack_wifa As System.Windows.Controls.StackPanel
    Friend WithEvents image_wifa_on As System.Windows.Controls.Image
    Friend WithEvents image_wifa_off As System.Windows.Controls.Image
    Friend WithEvents namayesh_sorat_hesab As System.Windows.Controls.Image
    Friend WithEvents image_chart As System.Windows.Controls.Image
    Friend WithEvents group_fish As System.Windows.Controls.Border
    Friend WithEvents image_fish As System.Windows.Controls.Image
    Friend WithEvents group_end As System.Windows.Controls.Border
    Friend WithEvents group_home As System.Windows.Controls.Border
    Friend WithEvents lab_daryaft As System.Windows.Controls.Border
    Friend WithEvents stack_dasti As System.Windows.Controls.StackPanel
    Friend WithEvents stac_daryaft1 As System.Windows.Controls.StackPanel
    Friend WithEvents lab_mandeh As System.Windows.Controls.Label

End Class
