Option Strict On
Option Explicit On


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>  _
Partial Public Class ras_giri
    Inherits System.Windows.Window
    Implements System.Windows.Markup.IComponentConnector

    Friend WithEvents group_kol As DevExpress.Xpf.Core.GroupFrame

    Friend WithEvents noe_asnad As System.Windows.Controls.TextBlock

    Friend WithEvents image_exit As System.Windows.Controls.Image

    Friend WithEvents stackPanel As System.Windows.Controls.StackPanel

    Friend WithEvents tarikh_mandeh_hesab As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents hazf_radif1 As System.Windows.Controls.Button

    Friend WithEvents grid1 As DevExpress.Xpf.Grid.GridControl

    Friend WithEvents _tarikh_sarresid As DevExpress.Xpf.Grid.GridColumn

    Friend WithEvents _text_tarikh As DevExpress.Xpf.Editors.Settings.TextEditSettings

    Friend WithEvents view1 As DevExpress.Xpf.Grid.TableView

    Friend WithEvents stackPanel2 As System.Windows.Controls.StackPanel

    Friend WithEvents mandeh_pol_roz As System.Windows.Controls.Label

    Friend WithEvents mandeh_pol_mah As System.Windows.Controls.Label

    Friend WithEvents text_rasi As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents stackPanel4 As System.Windows.Controls.StackPanel

    Friend WithEvents text_darsad As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents text_jarimeh As DevExpress.Xpf.Editors.TextEdit

    Friend WithEvents label_jarimeh_daramad As System.Windows.Controls.Label

    Private _contentLoaded As Boolean

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/ObroTo;component/view/gozareshat/ras_giri/ras_giri.xaml", System.UriKind.Relative)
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
            Me.noe_asnad = CType(target,System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 3) Then
            Me.image_exit = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 4) Then
            Me.stackPanel = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 5) Then
            Me.tarikh_mandeh_hesab = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 6) Then
            Me.hazf_radif1 = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 7) Then
            Me.grid1 = CType(target,DevExpress.Xpf.Grid.GridControl)
            Return
        End If
        If (connectionId = 8) Then
            Me._tarikh_sarresid = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 9) Then
            Me._text_tarikh = CType(target,DevExpress.Xpf.Editors.Settings.TextEditSettings)
            Return
        End If
        If (connectionId = 10) Then
            Me.view1 = CType(target,DevExpress.Xpf.Grid.TableView)
            Return
        End If
        If (connectionId = 11) Then
            Me.stackPanel2 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 12) Then
            Me.mandeh_pol_roz = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 13) Then
            Me.mandeh_pol_mah = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 14) Then
            Me.text_rasi = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 15) Then
            Me.stackPanel4 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 16) Then
            Me.text_darsad = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 17) Then
            Me.text_jarimeh = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        If (connectionId = 18) Then
            Me.label_jarimeh_daramad = CType(target,System.Windows.Controls.Label)
            Return
        End If
        Me._contentLoaded = true
    End Sub
End Class
