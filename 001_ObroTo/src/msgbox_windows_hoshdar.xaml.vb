' Shows a warning window with a beep, then runs the same countdown, fade and close as the system
' message window. The constructor beeps, sets the header and padded text, and starts a one-second
' countdown timer held in closeTimer. The second tick creates the fade timer held in fadeTimer.
' The Closed handler stops whichever of the two exists, and any mouse press closes the window
' early.
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid

Public Class msgbox_windows_hoshdar
    Implements DevExpress.Xpf.Core.ISplashScreen
    Private timer As Integer = 3
    Private op As Double = 1
    ''' <summary>
    ''' Held as fields so the Closed handler can stop them; fadeTimer stays Nothing until the second
    ''' countdown tick.
    ''' </summary>
    Private closeTimer As System.Windows.Threading.DispatcherTimer
    Private fadeTimer As System.Windows.Threading.DispatcherTimer
    Public Property msg As String
    Public Property matn_payam As String

    Public Sub New(payam_msg As String, header_msg As String, rang_color As Integer)
        Me.InitializeComponent()

        ' Console.Beep blocks for its 500 ms, so construction finishes only after the tone has
        ' ended.
        Console.Beep(3000, 500)

        If header_msg = "" Then
            header_msg = "پیام هشدار"
        End If
        payam.Content = "  " & payam_msg & "  "
        payam.Header = header_msg


        If rang_color = 1 Then

        End If
        If rang_color = 2 Then

        End If

        Dim dispatcherTimer As New System.Windows.Threading.DispatcherTimer
        AddHandler dispatcherTimer.Tick, AddressOf dispatcherTimer_Tick
        dispatcherTimer.Interval = New TimeSpan(0, 0, 1)
        dispatcherTimer.Start()
        closeTimer = dispatcherTimer

    End Sub

    Private Sub CloseSplashScreen() Implements DevExpress.Xpf.Core.ISplashScreen.CloseSplashScreen
        Close()
    End Sub
    Private Sub Progress(value As Double) Implements DevExpress.Xpf.Core.ISplashScreen.Progress

    End Sub
    Private Sub SetProgressState(isIndeterminate As Boolean) Implements DevExpress.Xpf.Core.ISplashScreen.SetProgressState

    End Sub
    Private Sub msgbox_windows_hoshdar_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles Me.PreviewMouseDown
        Close()
    End Sub
    Private Sub msgbox_windows_hoshdar_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' The null checks matter because the window can be closed before the fade timer exists.
        If closeTimer IsNot Nothing Then closeTimer.Stop()
        If fadeTimer IsNot Nothing Then fadeTimer.Stop()
    End Sub
    Private Sub dispatcherTimer_Tick(sender As Object, e As EventArgs)
        ' Counting from 3, the fade starts on the second tick and the window closes on the fourth,
        ' about 4 s after construction.
        If timer = 2 Then
            Dim dispatcherTimer As New System.Windows.Threading.DispatcherTimer
            AddHandler dispatcherTimer.Tick, AddressOf dispatcherTimer_Tick۱
            dispatcherTimer.Interval = TimeSpan.FromSeconds(0.0005)
            dispatcherTimer.Start()
            fadeTimer = dispatcherTimer
        End If
        If timer = 0 Then
            CType(sender, System.Windows.Threading.DispatcherTimer).Stop()
            Close()
        End If
        timer -= 1
        CommandManager.InvalidateRequerySuggested()
    End Sub
    Private Sub dispatcherTimer_Tick۱(sender As Object, e As EventArgs)
        ' About 200 steps of 0.005 bring opacity to 0, at which point this timer stops itself.
        op = op - 0.005
        Me.Opacity = op
        If op <= 0 Then CType(sender, System.Windows.Threading.DispatcherTimer).Stop()

        CommandManager.InvalidateRequerySuggested()
    End Sub
End Class
