' Loads this control's compiled XAML resource once, using a flag so repeated calls do nothing, and
' builds event delegates bound to this instance from handler method names.
Partial Public Class amval_ghabz
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector

    ''' <summary>
    ''' InitializeComponent
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")> _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As System.Uri = New System.Uri("/ObroTo;component/view/amval/amval_ghabz.xaml", System.UriKind.Relative)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")> _
    Friend Function _CreateDelegate(ByVal delegateType As System.Type, ByVal handler As String) As System.Delegate
        ' Binds the named instance method on Me to the given delegate type;
        ' Delegate.CreateDelegate throws if no method with a matching name and signature exists.
        Return System.Delegate.CreateDelegate(delegateType, Me, handler)
    End Function
End Class
