<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class form_kharid_fi
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector

    Friend WithEvents group_kol As DevExpress.Xpf.Core.GroupFrame

    Friend WithEvents label_rahrama As System.Windows.Controls.TextBlock

    Friend WithEvents butt_fi_karkhaneh_hamkar As System.Windows.Controls.Button

    Friend WithEvents chap_barcode As System.Windows.Controls.Button

    Friend WithEvents mohasebeh_darsad As System.Windows.Controls.Button

    Friend WithEvents mohasebeh_darsad_to_add As System.Windows.Controls.Button

    Friend WithEvents text_round As System.Windows.Controls.TextBox

    Friend WithEvents image_trazo As System.Windows.Controls.Image

    Friend WithEvents image_excel As System.Windows.Controls.Image

    Friend WithEvents image_exit As System.Windows.Controls.Image

    Friend WithEvents Group_grid As DevExpress.Xpf.Core.GroupFrame

    Friend WithEvents grid As DevExpress.Xpf.Grid.GridControl

    Friend WithEvents fild_name_kala As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents fild_pish_farz_1_frosh As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents pishfarzfrosh2 As DevExpress.Xpf.Editors.Settings.CalcEditSettings

    Friend WithEvents fild_fi_hamkar As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents fild_fi_karkhaneh As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents view As DevExpress.Xpf.Grid.TableView

    Private _contentLoaded As Boolean

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/ObroTo;component/view/kharid/form_kharid_fi.xaml", System.UriKind.Relative)

        System.Windows.Application.LoadComponent(Me, resourceLocater)

    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>  _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.group_kol = CType(target,DevExpress.Xpf.Core.GroupFrame)
            Return
        End If
        If (connectionId = 2) Then
            Me.label_rahrama = CType(target,System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 3) Then
            Me.butt_fi_karkhaneh_hamkar = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 4) Then
            Me.chap_barcode = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 5) Then
            Me.mohasebeh_darsad = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 6) Then
            Me.mohasebeh_darsad_to_add = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 7) Then
            Me.text_round = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 8) Then
            Me.image_trazo = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 9) Then
            Me.image_excel = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 10) Then
            Me.image_exit = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 11) Then
            Me.Group_grid = CType(target,DevExpress.Xpf.Core.GroupFrame)
            Return
        End If
        If (connectionId = 12) Then
            Me.grid = CType(target,DevExpress.Xpf.Grid.GridControl)
            Return
        End If
        If (connectionId = 13) Then
            Me.fild_name_kala = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 14) Then
            Me.fild_pish_farz_1_frosh = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 15) Then
            Me.pishfarzfrosh2 = CType(target,DevExpress.Xpf.Editors.Settings.CalcEditSettings)
            Return
        End If
        If (connectionId = 16) Then
            Me.fild_fi_hamkar = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 17) Then
            Me.fild_fi_karkhaneh = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 18) Then
            Me.view = CType(target,DevExpress.Xpf.Grid.TableView)
            Return
        End If
        Me._contentLoaded = true
    End Sub
End Class
