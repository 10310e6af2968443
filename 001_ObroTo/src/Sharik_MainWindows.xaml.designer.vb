Partial Public Class Sharik_MainWindows
    Inherits System.Windows.Window
    Implements System.Windows.Markup.IComponentConnector

    Friend WithEvents image_control_frosh As System.Windows.Controls.Image

    Friend WithEvents image_mosbat_size As System.Windows.Controls.Image

    Friend WithEvents image_manfi_size As System.Windows.Controls.Image

    Friend WithEvents LayoutPanel_sal As DevExpress.Xpf.Docking.LayoutPanel

    Friend WithEvents LayoutPanel_sherkat As DevExpress.Xpf.Docking.LayoutPanel

    Friend WithEvents LayoutPanel_arz As DevExpress.Xpf.Docking.LayoutPanel

    Friend WithEvents text_arz_kharid As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents text_arz_frosh As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents LayoutPanel_time As DevExpress.Xpf.Docking.LayoutPanel

    Friend WithEvents _time As System.Windows.Controls.Label

    Friend WithEvents media_1 As System.Windows.Controls.MediaElement

    Friend WithEvents media_open As System.Windows.Controls.Button

    Friend WithEvents media_badi As System.Windows.Controls.Button

    Friend WithEvents media_play As System.Windows.Controls.Button

    Friend WithEvents media_stop As System.Windows.Controls.Button

    Friend WithEvents media_ghabli As System.Windows.Controls.Button

    Friend WithEvents ComboBox_themes As DevExpress.Xpf.Editors.ComboBoxEdit

    Friend WithEvents label_font As System.Windows.Controls.Label

    Friend WithEvents fontEdit As DevExpress.Xpf.Editors.FontEdit

    Friend WithEvents combobox_size_font As System.Windows.Controls.ComboBox

    Friend WithEvents _PasswordBoxEdit As DevExpress.Xpf.Editors.PasswordBoxEdit

    Friend WithEvents Atuo3 As DevExpress.Xpf.Docking.AutoHideGroup

    Friend WithEvents mazenehha As DevExpress.Xpf.Docking.LayoutPanel

    Friend WithEvents nerkhha As System.Windows.Controls.StackPanel

    Friend WithEvents tala17 As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents tala18 As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents mazaneh As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents ons_tala As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents dolar As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents label_sekeh As System.Windows.Controls.Label

    Friend WithEvents sekeh_yek As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents sekeh_rob As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents sekeh_nim As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents sekeh_tamam As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents mazaneh_bazar As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents _main As DevExpress.Xpf.WindowsUI.NavigationFrame

    Friend WithEvents _main_form As DevExpress.Xpf.WindowsUI.NavigationFrame

    Friend WithEvents _main_win_nemoneh As DevExpress.Xpf.WindowsUI.NavigationFrame

    Friend WithEvents payam As System.Windows.Controls.Label

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/ObroTo;component/sharik_mainwindows.xaml", System.UriKind.Relative)

        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

    Private _contentLoaded As Boolean
End Class
