' Shows a wait or notice window that opens itself as soon as it is constructed, counts down a
' number of timer ticks, fades out and then closes. The constructor chooses which labels are shown
' and sets the tick count and tick length. The Loaded handler starts the countdown timer, and one
' tick before closing its handler starts a second, fast timer that does the fade. Both timers are
' stopped when the window closes, and any mouse press closes it early.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid


Partial Public Class msgbox_wait
    Implements DevExpress.Xpf.Core.ISplashScreen

    ''' <summary>
    ''' Seconds between countdown ticks: 1 by default, and raised to 10 only in the constructor's
    ''' timer = 100 case.
    ''' </summary>
    Private ReadOnly tim As Integer = 01
    ''' <summary>
    ''' Remaining countdown ticks. The tick handler starts the fade at 1 and closes the window at 0.
    ''' A negative value never reaches 0, so only a mouse press or CloseSplashScreen will close the
    ''' window.
    ''' </summary>
    Private timer As Integer
    Private op As Double = 1

    Sub New(payam_msg As String, timer As Integer, titr As String)
        Me.InitializeComponent()

        ' Only an exact match of this literal goes into payam. Any other text goes into payam1,
        ' and the unused label is hidden.
        If payam_msg = "خوش آمدید .." Then
            payam.Content = payam_msg
            payam1.Visibility = Windows.Visibility.Hidden
        Else
            payam1.Content = payam_msg
            payam.Visibility = Windows.Visibility.Hidden
        End If

        ' Here 100 is a mode flag, not a tick count. It switches to stack_1 and becomes a single
        ' 10-second tick, so the fade starts at 10 s and the window closes at 20 s.
        If timer = 100 Then
            stack_1.Visibility = Windows.Visibility.Visible
            stack_2.Visibility = Windows.Visibility.Collapsed
            lab_1.Text = payam_msg
            If titr > "" Then
                textbox_titl.Text = titr
            End If
            timer = 1
            tim = 10
        End If

        ' The parameter shadows the field, so the adjusted count has to be copied here. With tim =
        ' 1 and timer = 3, the ticks at 1 s and 2 s count down, the fade starts at 3 s and the
        ' window closes at 4 s.
        Me.timer = timer
        Me.Show()

    End Sub

    Private Sub msgbox_wait_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles MyBase.Loaded
        Dim dispatcherTimer As New System.Windows.Threading.DispatcherTimer
        AddHandler dispatcherTimer.Tick, AddressOf dispatcherTimer_Tick
        ' Uses the tim value the constructor has already settled, because Loaded runs after Show.
        dispatcherTimer.Interval = New TimeSpan(0, 0, tim)
        AddHandler Me.Closed, Sub(s As Object, ea As EventArgs) dispatcherTimer.Stop()
        dispatcherTimer.Start()

    End Sub


    Private Sub CloseSplashScreen() Implements DevExpress.Xpf.Core.ISplashScreen.CloseSplashScreen
        Close()
    End Sub
    Private Sub Progress(value As Double) Implements DevExpress.Xpf.Core.ISplashScreen.Progress

    End Sub
    Private Sub SetProgressState(isIndeterminate As Boolean) Implements DevExpress.Xpf.Core.ISplashScreen.SetProgressState

    End Sub
    Private Sub msgbox_wait_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles Me.PreviewMouseDown
        Close()
    End Sub
    Private Sub dispatcherTimer_Tick(sender As Object, e As EventArgs)
        If timer = 1 Then
            Dim dispatcherTimer As New System.Windows.Threading.DispatcherTimer
            AddHandler dispatcherTimer.Tick, AddressOf dispatcherTimer_Tick۱
            dispatcherTimer.Interval = TimeSpan.FromSeconds(0.0005)
            AddHandler Me.Closed, Sub(s As Object, ea As EventArgs) dispatcherTimer.Stop()
            dispatcherTimer.Start()
        End If
        If timer = 0 Then
            ' Stops only this countdown timer; the fade timer is stopped by the Closed handler
            ' added when it was started.
            CType(sender, System.Windows.Threading.DispatcherTimer).Stop()
            Close()
        End If
        timer -= 1
        CommandManager.InvalidateRequerySuggested()
    End Sub
    Private Sub dispatcherTimer_Tick۱(sender As Object, e As EventArgs)
        ' Each fade tick lowers opacity by 0.005, so it takes roughly 200 ticks to go from 1 to 0.
        op = op - 0.005
        Me.Opacity = op
        If op <= 0 Then CType(sender, System.Windows.Threading.DispatcherTimer).Stop()

        CommandManager.InvalidateRequerySuggested()
    End Sub
End Class
