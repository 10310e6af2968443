Class Application

    ' Application-level events, such as Startup, Exit, and DispatcherUnhandledException
    ' can be handled in this file.

    ''' <summary>
    ''' Sharik_MainWindows.xaml has no x:Class, so the start makes the class itself: its
    ''' InitializeComponent loads the view and its Loaded shows the login.
    ''' </summary>
    Private Sub Application_Startup(sender As Object, e As StartupEventArgs) Handles Me.Startup
        Dim main As New Sharik_MainWindows
        main.Show()
    End Sub

End Class
