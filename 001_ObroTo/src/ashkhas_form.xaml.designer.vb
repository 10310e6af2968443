<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ashkhas_form
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector, System.Windows.Markup.IStyleConnector
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",468)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents rahnama_shahr As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",475)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_excel As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",478)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents button_daraei As System.Windows.Controls.Button
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",485)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_refresh As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",490)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_insert_excel As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",493)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_sorat_hesab As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",500)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents image_exit As System.Windows.Controls.Image
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",545)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents label_name_kala As System.Windows.Controls.Label
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",702)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents stack_vrod_etelaat As System.Windows.Controls.StackPanel
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",732)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents TextBox_name_khanevadeh As System.Windows.Controls.TextBox
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",734)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents combo_noe_moshtari As DevExpress.Xpf.Editors.ComboBoxEdit
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",741)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents textbox_hamrah As System.Windows.Controls.TextBox
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",751)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents afzodan As System.Windows.Controls.Button
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",755)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents checkBox1 As System.Windows.Controls.CheckBox
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",790)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents grid As DevExpress.Xpf.Grid.GridControl
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",833)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild13 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",834)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild10 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",835)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild11 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",837)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild_etebar As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",838)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents etebar_format As DevExpress.Xpf.Editors.Settings.SpinEditSettings
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",839)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild12 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",840)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents combo_1 As DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",841)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild1 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",842)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild6 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",843)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents combo_noe_ashkhas As DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",844)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild2 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",845)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild3 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",846)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild4 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",847)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild5 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",849)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents fild14 As DevExpress.Xpf.Grid.GridColumn
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",852)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents view As DevExpress.Xpf.Grid.TableView
    
    #End ExternalSource
    
    
    #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",858)
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents grid_efect1 As System.Windows.Controls.ContentPresenter
    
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
        Dim resourceLocater As System.Uri = New System.Uri("/ObroTo;component/view/ashkhas/ashkhas_form.xaml", System.UriKind.Relative)
        
        #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",1)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
        
        #End ExternalSource
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1800:DoNotCastUnnecessarily")>  _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.rahnama_shahr = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 2) Then
            Me.image_excel = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 3) Then
            Me.button_daraei = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 4) Then
            Me.image_refresh = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 5) Then
            Me.image_insert_excel = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 6) Then
            Me.image_sorat_hesab = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 7) Then
            Me.image_exit = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 8) Then
            Me.label_name_kala = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 9) Then
            Me.stack_vrod_etelaat = CType(target,System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 10) Then
            Me.TextBox_name_khanevadeh = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 11) Then
            Me.combo_noe_moshtari = CType(target,DevExpress.Xpf.Editors.ComboBoxEdit)
            Return
        End If
        If (connectionId = 12) Then
            Me.textbox_hamrah = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 13) Then
            Me.afzodan = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 14) Then
            Me.checkBox1 = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 15) Then
            
            #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",756)
            AddHandler CType(target,System.Windows.Controls.Button).Click, New System.Windows.RoutedEventHandler(AddressOf Me.Button_Click_delete)
            
            #End ExternalSource
            Return
        End If
        If (connectionId = 16) Then
            Me.grid = CType(target,DevExpress.Xpf.Grid.GridControl)
            Return
        End If
        If (connectionId = 17) Then
            Me.fild13 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 18) Then
            Me.fild10 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 19) Then
            Me.fild11 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 20) Then
            Me.fild_etebar = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 21) Then
            Me.etebar_format = CType(target,DevExpress.Xpf.Editors.Settings.SpinEditSettings)
            Return
        End If
        If (connectionId = 22) Then
            Me.fild12 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 23) Then
            Me.combo_1 = CType(target,DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings)
            Return
        End If
        If (connectionId = 24) Then
            Me.fild1 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 25) Then
            Me.fild6 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 26) Then
            Me.combo_noe_ashkhas = CType(target,DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings)
            Return
        End If
        If (connectionId = 27) Then
            Me.fild2 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 28) Then
            Me.fild3 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 29) Then
            Me.fild4 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 30) Then
            Me.fild5 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 32) Then
            Me.fild14 = CType(target,DevExpress.Xpf.Grid.GridColumn)
            Return
        End If
        If (connectionId = 34) Then
            Me.view = CType(target,DevExpress.Xpf.Grid.TableView)
            Return
        End If
        If (connectionId = 35) Then
            Me.grid_efect1 = CType(target,System.Windows.Controls.ContentPresenter)
            Return
        End If
        Me._contentLoaded = true
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1800:DoNotCastUnnecessarily")>  _
    Public Sub System_Windows_Markup_IStyleConnector_Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IStyleConnector.Connect
        If (connectionId = 31) Then
            
            #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",818)
            AddHandler CType(target,DevExpress.Xpf.Editors.ImageEdit).PreviewMouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.ImageEdit_PreviewMouseDown_1)
            
            #End ExternalSource
        End If
        If (connectionId = 33) Then
            
            #ExternalSource("..\..\..\view\ashkhas\ashkhas_form.xaml",839)
            AddHandler CType(target,DevExpress.Xpf.Editors.ImageEdit).PreviewMouseDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.ImageEdit_PreviewMouseDown_1)
            
            #End ExternalSource
        End If
    End Sub
End Class
