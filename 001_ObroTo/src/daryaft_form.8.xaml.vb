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
    Implements System.Windows.Markup.IComponentConnector

    ''' <summary>
    ''' Becomes True only when Connect gets an id outside 1 to 83, because every matching branch
    ''' returns first. No code shown here reads it.
    ''' </summary>
    Private _contentLoaded As Boolean

    ''' <summary>
    ''' Suppresses the unused private field analysis rule (CA1823). The markup fills these fields
    ''' through Connect, so some may never be read in code. Every field below carries the same
    ''' attribute for the same reason.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_search As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stackPanel As System.Windows.Controls.StackPanel

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents label_shomareh As System.Windows.Controls.Label

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents shomareh As System.Windows.Controls.TextBox

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents label_tarikh As System.Windows.Controls.Label

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents tarikh_persianDatePicker As taghvim_dravirix

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents list_factor As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents factor_jadid As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents avalin_factor As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents ghbli As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents badi As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents akharin_factor As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_daryaft_sayer As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents delete_factor As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents efect As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents namayesh_motalebat As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents namayesh_motalebat_tala As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents namayesh_sanad As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents namayesh_sorat_hesab As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents namayesh_daftar As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents namayesh_pardakht As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_print As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_excel As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_refresh As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_exit As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents group_vorod_1 As DevExpress.Xpf.Core.GroupFrame

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents radio_factor As System.Windows.Controls.RadioButton

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents radio_talab As System.Windows.Controls.RadioButton

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack11 As System.Windows.Controls.StackPanel

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Label_daryaft As System.Windows.Controls.Label

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents chek_faktor_roz_or_kol As System.Windows.Controls.CheckBox

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack_1 As System.Windows.Controls.StackPanel

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents combo_shomareh As System.Windows.Controls.ComboBox

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents combo_shomareh2 As System.Windows.Controls.ComboBox

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents combo_shomareh3 As System.Windows.Controls.ComboBox

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents combo_shomareh4 As System.Windows.Controls.ComboBox

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents combo_shomareh5 As System.Windows.Controls.ComboBox

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents label_ril As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack_2 As System.Windows.Controls.StackPanel

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_yaddasht As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Label_daryaft2 As System.Windows.Controls.Label

    ''' <summary>
    ''' This must stay WithEvents. The Handles clause on combo_ashkhas1_NewValue attaches its
    ''' handler only when Connect assigns this field. It also moves the handler to any control
    ''' assigned here later. Without WithEvents, the Handles clause will not compile.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents combo_ashkhas1 As combobox_dravirix

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Label_daryaft3 As System.Windows.Controls.Label

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents noe_poup1 As noe_popup

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack_sharh As System.Windows.Controls.StackPanel

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents sharh_babat As combobox_dravirix

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents sharh_save As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents sharh_del As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents tabcontrol1 As DevExpress.Xpf.Core.DXTabControl

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents tarikh_naghdi As taghvim_dravirix

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents ril_naghdi As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents afzodan As System.Windows.Controls.Button

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents ril_takhfif As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents ril_ezafeh As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents ril_khales As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack2 As System.Windows.Controls.StackPanel

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents tarikh_varizi As taghvim_dravirix

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents sh_fish_varizi As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents combo_bankha As System.Windows.Controls.ComboBox

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents ril_varizi As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents afzodan1 As System.Windows.Controls.Button

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack3 As System.Windows.Controls.StackPanel

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents tarikhchek As taghvim_dravirix

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents sh_chek As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents sh_jari_chek As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents name_bank_chek As combobox_dravirix

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents ril_chek As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents afzodan2 As System.Windows.Controls.Button

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack4 As System.Windows.Controls.StackPanel

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents combo_arzi As combobox_dravirix

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents tedad As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents nerkh_arz As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents ril_arz As DevExpress.Xpf.Editors.TextEdit

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents afzodan3 As System.Windows.Controls.Button

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents button_mojodi_arz As System.Windows.Controls.Button

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents ask1 As System.Windows.Controls.Image

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents grid_datagrid As System.Windows.Controls.Grid

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents grid As DevExpress.Xpf.Grid.GridControl

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents view As DevExpress.Xpf.Grid.TableView

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents checbox_eslah As System.Windows.Controls.CheckBox

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents del_record As System.Windows.Controls.ContentPresenter

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents sabt As cheksabt

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents namayesh_sorat_tasvieh As System.Windows.Controls.Image

    ''' <summary>
    ''' WPF calls this once for each named or event-bearing element while it loads this control's
    ''' markup. connectionId says which element target is. A field stays Nothing until its call
    ''' arrives, so code that runs before loading finishes cannot rely on these fields.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>  _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        ' The ids must match the ids the markup loader passes for this control. If an element is
        ' added, removed or retyped in the markup but not here, CType throws InvalidCastException
        ' on the wrong element type. The other possible failure is that a field is never assigned
        ' and stays Nothing.
        If (connectionId = 1) Then
            Me.image_search = CType(target,System.Windows.Controls.Image)
            ' Each branch returns as soon as its id matches. One call therefore assigns exactly
            ' one field and attaches at most one handler, and later branches are never tested for
            ' that id.
            Return
        End If
        If (connectionId = 2) Then
            Me.stackPanel = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 3) Then
            Me.label_shomareh = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 4) Then
            Me.shomareh = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 5) Then
            Me.label_tarikh = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 6) Then
            Me.tarikh_persianDatePicker = CType(target,taghvim_dravirix)
            Return
        End If
        If (connectionId = 7) Then
            Me.list_factor = CType(target,System.Windows.Controls.Image)
            Return
        End If
        ' Ids 8 to 24 all route MouseDown to the same Image_MouseDown_1 handler, and so does id
        ' 83. The handler can tell which image was pressed only from its sender argument. Renaming
        ' or swapping these images in the markup changes what that handler receives. Adding a new
        ' image to this group needs both the field and this AddHandler line.
        If (connectionId = 8) Then
            Me.factor_jadid = CType(target,System.Windows.Controls.Image)
            ' AddHandler is used here because these images are not wired through Handles clauses.
            ' Each element reaches this line once while the markup loads, so each image gets one
            ' subscription. A second Connect call for the same id would add a second subscription,
            ' and one click would then run the handler twice.
            AddHandler Me.factor_jadid.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 9) Then
            Me.avalin_factor = CType(target,System.Windows.Controls.Image)
            AddHandler Me.avalin_factor.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 10) Then
            Me.ghbli = CType(target,System.Windows.Controls.Image)
            AddHandler Me.ghbli.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 11) Then
            Me.badi = CType(target,System.Windows.Controls.Image)
            AddHandler Me.badi.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 12) Then
            Me.akharin_factor = CType(target,System.Windows.Controls.Image)
            AddHandler Me.akharin_factor.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 13) Then
            Me.image_daryaft_sayer = CType(target,System.Windows.Controls.Image)
            AddHandler Me.image_daryaft_sayer.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 14) Then
            Me.delete_factor = CType(target,System.Windows.Controls.Image)
            AddHandler Me.delete_factor.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 15) Then
            Me.efect = CType(target,System.Windows.Controls.Image)
            AddHandler Me.efect.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 16) Then
            Me.namayesh_motalebat = CType(target,System.Windows.Controls.Image)
            AddHandler Me.namayesh_motalebat.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 17) Then
            Me.namayesh_motalebat_tala = CType(target,System.Windows.Controls.Image)
            AddHandler Me.namayesh_motalebat_tala.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 18) Then
            Me.namayesh_sanad = CType(target,System.Windows.Controls.Image)
            AddHandler Me.namayesh_sanad.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 19) Then
            Me.namayesh_sorat_hesab = CType(target,System.Windows.Controls.Image)
            AddHandler Me.namayesh_sorat_hesab.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 20) Then
            Me.namayesh_daftar = CType(target,System.Windows.Controls.Image)
            AddHandler Me.namayesh_daftar.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 21) Then
            Me.namayesh_pardakht = CType(target,System.Windows.Controls.Image)
            AddHandler Me.namayesh_pardakht.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 22) Then
            Me.image_print = CType(target,System.Windows.Controls.Image)
            AddHandler Me.image_print.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 23) Then
            Me.image_excel = CType(target,System.Windows.Controls.Image)
            AddHandler Me.image_excel.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        If (connectionId = 24) Then
            Me.image_refresh = CType(target,System.Windows.Controls.Image)
            AddHandler Me.image_refresh.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        ' image_exit is assigned without a MouseDown subscription in this method, unlike the
        ' images in ids 8 to 24.
        If (connectionId = 25) Then
            Me.image_exit = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 26) Then
            Me.group_vorod_1 = CType(target,DevExpress.Xpf.Core.GroupFrame)
            Return
        End If
        If (connectionId = 27) Then
            Me.radio_factor = CType(target,System.Windows.Controls.RadioButton)
            Return
        End If
        If (connectionId = 28) Then
            Me.radio_talab = CType(target,System.Windows.Controls.RadioButton)
            Return
        End If
        If (connectionId = 29) Then
            Me.stack11 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 30) Then
            Me.Label_daryaft = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 31) Then
            Me.chek_faktor_roz_or_kol = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 32) Then
            Me.stack_1 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 33) Then
            Me.combo_shomareh = CType(target,System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 34) Then
            Me.combo_shomareh2 = CType(target,System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 35) Then
            Me.combo_shomareh3 = CType(target,System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 36) Then
            Me.combo_shomareh4 = CType(target,System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 37) Then
            Me.combo_shomareh5 = CType(target,System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 38) Then
            Me.label_ril = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 39) Then
            Me.stack_2 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 40) Then
            Me.image_yaddasht = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 41) Then
            Me.Label_daryaft2 = CType(target,System.Windows.Controls.Label)
            Return
        End If
        ' Example: connectionId 42 arrives with the combobox_dravirix instance. Assigning it to
        ' the WithEvents field attaches combo_ashkhas1_NewValue to its ProcessNewValue event.
        ' Until then, that handler is not subscribed to any control.
        If (connectionId = 42) Then
            Me.combo_ashkhas1 = CType(target,combobox_dravirix)
            Return
        End If
        If (connectionId = 43) Then
            Me.Label_daryaft3 = CType(target,System.Windows.Controls.Label)
            Return
        End If
        ' noe_poup1 is typed as noe_popup, which is not one of the standard controls. Its id must
        ' keep matching the element of that type in the markup, or the cast fails.
        If (connectionId = 44) Then
            Me.noe_poup1 = CType(target,noe_popup)
            Return
        End If
        If (connectionId = 45) Then
            Me.stack_sharh = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 46) Then
            Me.sharh_babat = CType(target,combobox_dravirix)
            Return
        End If
        If (connectionId = 47) Then
            Me.sharh_save = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 48) Then
            Me.sharh_del = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 49) Then
            Me.tabcontrol1 = CType(target,DevExpress.Xpf.Core.DXTabControl)
            Return
        End If
        If (connectionId = 50) Then
            Me.tarikh_naghdi = CType(target,taghvim_dravirix)
            Return
        End If
        If (connectionId = 51) Then
            Me.ril_naghdi = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 52) Then
            Me.afzodan = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 53) Then
            Me.ril_takhfif = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 54) Then
            Me.ril_ezafeh = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 55) Then
            Me.ril_khales = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 56) Then
            Me.stack2 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 57) Then
            Me.tarikh_varizi = CType(target,taghvim_dravirix)
            Return
        End If
        If (connectionId = 58) Then
            Me.sh_fish_varizi = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 59) Then
            Me.combo_bankha = CType(target,System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 60) Then
            Me.ril_varizi = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 61) Then
            Me.afzodan1 = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 62) Then
            Me.stack3 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 63) Then
            Me.tarikhchek = CType(target,taghvim_dravirix)
            Return
        End If
        If (connectionId = 64) Then
            Me.sh_chek = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 65) Then
            Me.sh_jari_chek = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 66) Then
            Me.name_bank_chek = CType(target,combobox_dravirix)
            Return
        End If
        If (connectionId = 67) Then
            Me.ril_chek = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 68) Then
            Me.afzodan2 = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 69) Then
            Me.stack4 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 70) Then
            Me.combo_arzi = CType(target,combobox_dravirix)
            Return
        End If
        If (connectionId = 71) Then
            Me.tedad = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 72) Then
            Me.nerkh_arz = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 73) Then
            Me.ril_arz = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 74) Then
            Me.afzodan3 = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 75) Then
            Me.button_mojodi_arz = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 76) Then
            Me.ask1 = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 77) Then
            Me.grid_datagrid = CType(target,System.Windows.Controls.Grid)
            Return
        End If
        ' grid and view arrive as separate ids. Code that needs both must not assume view is set
        ' just because grid is.
        If (connectionId = 78) Then
            Me.grid = CType(target,DevExpress.Xpf.Grid.GridControl)
            Return
        End If
        If (connectionId = 79) Then
            Me.view = CType(target,DevExpress.Xpf.Grid.TableView)
            Return
        End If
        If (connectionId = 80) Then
            Me.checbox_eslah = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 81) Then
            Me.del_record = CType(target,System.Windows.Controls.ContentPresenter)
            Return
        End If
        ' sabt is cast to cheksabt. Like the other custom types here (taghvim_dravirix,
        ' combobox_dravirix, noe_popup), it only has to match the element type declared in the
        ' markup.
        If (connectionId = 82) Then
            Me.sabt = CType(target,cheksabt)
            Return
        End If
        ' Id 83 comes after the grid elements, yet it is wired to the same Image_MouseDown_1
        ' handler as the toolbar images in ids 8 to 24. Anything that counts or orders those
        ' images by id has to include this one.
        If (connectionId = 83) Then
            Me.namayesh_sorat_tasvieh = CType(target,System.Windows.Controls.Image)
            AddHandler Me.namayesh_sorat_tasvieh.MouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.Image_MouseDown_1)
            Return
        End If
        ' This line is reached only when no branch above matched. A valid id never sets the flag.
        Me._contentLoaded = true
    End Sub

    ''' <summary>
    ''' Handles needs the WithEvents field above. The subscription exists only after Connect has
    ''' assigned combo_ashkhas1 (id 42). Raising ProcessNewValue before then reaches no handler
    ''' here.
    ''' </summary>
    Private Sub combo_ashkhas1_NewValue(ByVal sender As System.Windows.DependencyObject, ByVal e As DevExpress.Xpf.Editors.ProcessNewValueEventArgs) Handles combo_ashkhas1.ProcessNewValue
        ' The called method takes no arguments, so e is never passed on. That means nothing on
        ' this path sets e.Handled or any other member of ProcessNewValueEventArgs. The control
        ' then treats the new value the same way it would with no handler attached.
        combo_ashkhas1_ProcessNewValue()
    End Sub

End Class
