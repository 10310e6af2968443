' Loads this user control's XAML markup once from a relative component resource and provides a
' helper that binds handler methods, named by string, on this instance as delegates.
Imports ObroTo.GeneralModule
Imports DevExpress.Xpf.Printing
Imports DevExpress.XtraReports.UI
Imports ObroTo.javaher_tarifModule
Imports DevExpress.XtraPrinting

Partial Public Class form_sakht_javaher
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector

    ''' <summary>
    ''' Set before loading, so any later call to InitializeComponent returns early without loading
    ''' the markup again.
    ''' </summary>
    Private _contentLoaded As Boolean

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As System.Uri = New System.Uri("/ObroTo;component/view/kharid/form_sakht_javaher.xaml", System.UriKind.Relative)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Friend Function _CreateDelegate(ByVal delegateType As System.Type, ByVal handler As String) As System.Delegate
        ' The handler is resolved by name on Me, so it must match a method with the delegate's
        ' signature.
        Return System.Delegate.CreateDelegate(delegateType, Me, handler)
    End Function
End Class
