' Displays a system message window with a header; it counts down once per second from
' construction, fades out and then closes itself. The constructor fills in the header and the
' padded message and starts the countdown timer. The tick handler starts a fast fade timer on the
' second tick and closes the window on the fourth. Closing stops both timers, and any mouse press
' closes the window at once.
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid

Class msgbox_windows
    Implements DevExpress.Xpf.Core.ISplashScreen
    Private timer As Integer = 3
    Private op As Double = 1
    Public Property msg As String
    Public Property matn_payam As String

    Sub New(payam_msg As String, header_msg As String, rang_color As Integer)
        Me.InitializeComponent()

        ' An empty header falls back to the default literal below.
        If header_msg = "" Then
            header_msg = "پیام سیستم"
        End If
        payam.Content = " " & payam_msg & " "
        payam.Header = header_msg


        If rang_color = 1 Then

        End If
        If rang_color = 2 Then

        End If

        ' The timer starts in the constructor, before the window is shown, so the countdown begins
        ' at construction rather than on Loaded.
        Dim dispatcherTimer As New System.Windows.Threading.DispatcherTimer
        AddHandler dispatcherTimer.Tick, AddressOf dispatcherTimer_Tick
        dispatcherTimer.Interval = New TimeSpan(0, 0, 1)
        AddHandler Me.Closed, Sub() dispatcherTimer.Stop()
        dispatcherTimer.Start()

    End Sub

    Private Sub CloseSplashScreen() Implements DevExpress.Xpf.Core.ISplashScreen.CloseSplashScreen
        Close()
    End Sub
    Private Sub Progress(value As Double) Implements DevExpress.Xpf.Core.ISplashScreen.Progress

    End Sub
    Private Sub SetProgressState(isIndeterminate As Boolean) Implements DevExpress.Xpf.Core.ISplashScreen.SetProgressState

    End Sub
    Private Sub msgbox_windows_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles Me.PreviewMouseDown
        Close()
    End Sub
    Private Sub dispatcherTimer_Tick(sender As Object, e As EventArgs)
        ' The field starts at 3: tick 1 makes it 2, tick 2 starts the fade, tick 3 brings it to 0
        ' and tick 4 closes the window.
        If timer = 2 Then
            Dim dispatcherTimer As New System.Windows.Threading.DispatcherTimer
            AddHandler dispatcherTimer.Tick, AddressOf dispatcherTimer_Tick۱
            dispatcherTimer.Interval = TimeSpan.FromSeconds(0.0005)
            AddHandler Me.Closed, Sub() dispatcherTimer.Stop()
            dispatcherTimer.Start()
        End If
        If timer = 0 Then
            CType(sender, System.Windows.Threading.DispatcherTimer).Stop()
            Close()
        End If
        timer -= 1
        CommandManager.InvalidateRequerySuggested()
    End Sub
    Private Sub dispatcherTimer_Tick۱(sender As Object, e As EventArgs)
        ' At 0.005 per tick it takes about 200 ticks to go from opaque to invisible.
        op = op - 0.005
        Me.Opacity = op
        If op <= 0 Then CType(sender, System.Windows.Threading.DispatcherTimer).Stop()

        CommandManager.InvalidateRequerySuggested()
    End Sub

End Class
