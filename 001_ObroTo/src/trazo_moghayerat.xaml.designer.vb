#ExternalChecksum("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml","{406ea660-64cf-4c82-b6f0-42d48172a799}","43E5CC4A3C544847F236E8841424B128")

Imports System
Imports System.Diagnostics
Imports System.Windows
Imports System.Windows.Automation
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Ink
Imports System.Windows.Markup
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Effects
Imports System.Windows.Media.Media3D
Imports System.Windows.Media.TextFormatting
Imports System.Windows.Shell


'''<summary>
'''trazo_moghayerat
'''</summary>
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>  _
Partial Public Class trazo_moghayerat
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",7)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack_gogaresh_1 As System.Windows.Controls.StackPanel
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",16)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_ok_frosh As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",36)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_sayer_gozaresh As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",51)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents grid As DevExpress.Xpf.Grid.GridControl
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",52)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild_id_frosh As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",53)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild_name_kala As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",58)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents view As DevExpress.Xpf.Grid.TableView
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",70)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents grid1 As DevExpress.Xpf.Grid.GridControl
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",76)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents view1 As DevExpress.Xpf.Grid.TableView
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",107)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack_gogaresh_2 As System.Windows.Controls.StackPanel
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",128)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_sayer_gozaresh_2 As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",133)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents grid_2 As DevExpress.Xpf.Grid.GridControl
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",134)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild_name_kala2 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",137)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents view_2 As DevExpress.Xpf.Grid.TableView
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",144)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack_gogaresh_3 As System.Windows.Controls.StackPanel
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",148)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents tarikh_persianDatePicker As taghvim_dravirix
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",151)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents butt_chart As System.Windows.Controls.Button
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",159)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_tarikh_ghabl As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",164)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_tarikh_badi As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",165)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_sayer_gozaresh_3 As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",190)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents chart As DevExpress.Xpf.Charts.ChartControl
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",191)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents S1 As DevExpress.Xpf.Charts.BarSideBySideSeries2D
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",192)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents S2 As DevExpress.Xpf.Charts.BarSideBySideSeries2D
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",193)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents S3 As DevExpress.Xpf.Charts.BarSideBySideSeries2D
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",213)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack_gogaresh_4 As System.Windows.Controls.StackPanel
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",217)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents tarikh_persianDatePicker2 As taghvim_dravirix
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",220)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents butt_chart2 As System.Windows.Controls.Button
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",228)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_tarikh_ghabl2 As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",233)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_tarikh_badi2 As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",234)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_sayer_gozaresh_4 As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",251)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents chart2 As DevExpress.Xpf.Charts.ChartControl
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",252)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents S11 As DevExpress.Xpf.Charts.BarSideBySideSeries2D
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",253)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents S12 As DevExpress.Xpf.Charts.BarSideBySideSeries2D
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",254)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents S13 As DevExpress.Xpf.Charts.BarSideBySideSeries2D
    
    #End ExternalSource
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/ObroTo;component/view/frosh_restotan/trazo_moghayerat.xaml", System.UriKind.Relative)
        
        #ExternalSource("..\..\..\..\view\frosh_restotan\trazo_moghayerat.xaml",1)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
        
        #End ExternalSource
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>  _
    Friend Function _CreateDelegate(ByVal delegateType As System.Type, ByVal handler As String) As System.Delegate Implements System.Windows.Markup.IComponentConnector._CreateDelegate
        Return System.Delegate.CreateDelegate(delegateType, Me, handler)
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1800:DoNotCastUnnecessarily")>  _
    Public Overloads Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.stack_gogaresh_1 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 2) Then
            Me.image_ok_frosh = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 3) Then
            Me.image_sayer_gozaresh = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 4) Then
            Me.grid = CType(target,DevExpress.Xpf.Grid.GridControl)
            Return
        End If
        If (connectionId = 5) Then
            Me.fild_id_frosh = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 6) Then
            Me.fild_name_kala = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 7) Then
            Me.view = CType(target,DevExpress.Xpf.Grid.TableView)
            Return
        End If
        If (connectionId = 8) Then
            Me.grid1 = CType(target,DevExpress.Xpf.Grid.GridControl)
            Return
        End If
        If (connectionId = 9) Then
            Me.view1 = CType(target,DevExpress.Xpf.Grid.TableView)
            Return
        End If
        If (connectionId = 10) Then
            Me.stack_gogaresh_2 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 11) Then
            Me.image_sayer_gozaresh_2 = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 12) Then
            Me.grid_2 = CType(target,DevExpress.Xpf.Grid.GridControl)
            Return
        End If
        If (connectionId = 13) Then
            Me.fild_name_kala2 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 14) Then
            Me.view_2 = CType(target,DevExpress.Xpf.Grid.TableView)
            Return
        End If
        If (connectionId = 15) Then
            Me.stack_gogaresh_3 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 16) Then
            Me.tarikh_persianDatePicker = CType(target,taghvim_dravirix)
            Return
        End If
        If (connectionId = 17) Then
            Me.butt_chart = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 18) Then
            Me.image_tarikh_ghabl = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 19) Then
            Me.image_tarikh_badi = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 20) Then
            Me.image_sayer_gozaresh_3 = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 21) Then
            Me.chart = CType(target,DevExpress.Xpf.Charts.ChartControl)
            Return
        End If
        If (connectionId = 22) Then
            Me.S1 = CType(target,DevExpress.Xpf.Charts.BarSideBySideSeries2D)
            Return
        End If
        If (connectionId = 23) Then
            Me.S2 = CType(target,DevExpress.Xpf.Charts.BarSideBySideSeries2D)
            Return
        End If
        If (connectionId = 24) Then
            Me.S3 = CType(target,DevExpress.Xpf.Charts.BarSideBySideSeries2D)
            Return
        End If
        If (connectionId = 25) Then
            Me.stack_gogaresh_4 = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 26) Then
            Me.tarikh_persianDatePicker2 = CType(target,taghvim_dravirix)
            Return
        End If
        If (connectionId = 27) Then
            Me.butt_chart2 = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 28) Then
            Me.image_tarikh_ghabl2 = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 29) Then
            Me.image_tarikh_badi2 = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 30) Then
            Me.image_sayer_gozaresh_4 = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 31) Then
            Me.chart2 = CType(target,DevExpress.Xpf.Charts.ChartControl)
            Return
        End If
        If (connectionId = 32) Then
            Me.S11 = CType(target,DevExpress.Xpf.Charts.BarSideBySideSeries2D)
            Return
        End If
        If (connectionId = 33) Then
            Me.S12 = CType(target,DevExpress.Xpf.Charts.BarSideBySideSeries2D)
            Return
        End If
        If (connectionId = 34) Then
            Me.S13 = CType(target,DevExpress.Xpf.Charts.BarSideBySideSeries2D)
            Return
        End If
        Me._contentLoaded = true
    End Sub
End Class
