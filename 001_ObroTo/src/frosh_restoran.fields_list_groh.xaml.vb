Partial Public Class frosh_restoran
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Because every control field is declared WithEvents, any Handles clause naming the field
    ''' attaches its handler when the field is assigned, and assigning a different control moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents payam_barcode As System.Windows.Controls.Label

    Friend WithEvents label_kharidar As System.Windows.Controls.Label

    Friend WithEvents image_yaddasht As System.Windows.Controls.Image

    Friend WithEvents TextBox_daraei As System.Windows.Controls.TextBox

    Friend WithEvents image_barkod As System.Windows.Controls.Image

    ''' <summary>
    ''' stack_kol and group_right are DevExpress GroupFrame containers, not StackPanels, so panel
    ''' members such as Orientation do not apply to them.
    ''' </summary>
    Friend WithEvents stack_kol As DevExpress.Xpf.Core.GroupFrame

    Friend WithEvents group_right As DevExpress.Xpf.Core.GroupFrame

    Friend WithEvents stack_barcode As System.Windows.Controls.StackPanel

    Friend WithEvents stac_list_kol As System.Windows.Controls.StackPanel

    ''' <summary>
    ''' Each label_s field is declared directly before the listbox with the same number, pairing
    ''' label_s1 with listbox1 up to label_s6 with listbox6.
    ''' </summary>
    Friend WithEvents label_s1 As System.Windows.Controls.Label

    ''' <summary>
    ''' The six listboxes are DevExpress ListBoxEdit editors, so their selection and items use the
    ''' DevExpress editor API rather than the WPF ListBox API.
    ''' </summary>
    Friend WithEvents listbox1 As DevExpress.Xpf.Editors.ListBoxEdit

    Friend WithEvents label_s2 As System.Windows.Controls.Label

    Friend WithEvents listbox2 As DevExpress.Xpf.Editors.ListBoxEdit

    Friend WithEvents label_s3 As System.Windows.Controls.Label

    Friend WithEvents listbox3 As DevExpress.Xpf.Editors.ListBoxEdit

    Friend WithEvents label_s4 As System.Windows.Controls.Label

    Friend WithEvents listbox4 As DevExpress.Xpf.Editors.ListBoxEdit

    Friend WithEvents label_s5 As System.Windows.Controls.Label

    Friend WithEvents listbox5 As DevExpress.Xpf.Editors.ListBoxEdit

    Friend WithEvents label_s6 As System.Windows.Controls.Label

    Friend WithEvents listbox6 As DevExpress.Xpf.Editors.ListBoxEdit

    Friend WithEvents stac_list_groh As System.Windows.Controls.StackPanel

    Friend WithEvents Tile1 As DevExpress.Xpf.LayoutControl.Tile

    ''' <summary>
    ''' stack_groh and stack_groh_riz are DevExpress FlowLayoutControl containers, which wrap their
    ''' children into rows, and they are separate from Tile1 and Tile2.
    ''' </summary>
    Friend WithEvents stack_groh As DevExpress.Xpf.LayoutControl.FlowLayoutControl

    Friend WithEvents Tile2 As DevExpress.Xpf.LayoutControl.Tile

    Friend WithEvents stack_groh_riz As DevExpress.Xpf.LayoutControl.FlowLayoutControl

    Friend WithEvents stack_menu As System.Windows.Controls.StackPanel

    Friend WithEvents stack_menu2 As System.Windows.Controls.StackPanel

    Friend WithEvents group_vorod As DevExpress.Xpf.Core.GroupFrame

    Friend WithEvents label_name_anbar As System.Windows.Controls.Label

    ''' <summary>
    ''' group_lookup_kala and group_tedad are plain WPF Labels, not GroupFrame containers.
    ''' </summary>
    Friend WithEvents group_lookup_kala As System.Windows.Controls.Label

    Friend WithEvents group_tedad As System.Windows.Controls.Label

End Class
