Imports System.Windows.Threading
Public Class WaitWind
    ''' <summary>
    ''' When the window loads, it starts a one-second timer. The first tick closes the window, so
    ''' the window stays up for about one second.
    ''' </summary>
    Private Sub WaitWind_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim dispatcherTimer As New Windows.Threading.DispatcherTimer
        AddHandler dispatcherTimer.Tick, AddressOf dispatcherTimer_Tick
        dispatcherTimer.Interval = New TimeSpan(0, 0, 1)
        dispatcherTimer.Start()
    End Sub
    Private Sub dispatcherTimer_Tick(ByVal sender As Object, _
                                 ByVal e As System.EventArgs)
        ' The timer is taken from sender because it exists only as a local in the Loaded handler.
        ' It is stopped and unhooked before Close so it cannot fire again.
        Dim timer As DispatcherTimer = CType(sender, DispatcherTimer)
        timer.Stop()
        RemoveHandler timer.Tick, AddressOf dispatcherTimer_Tick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Building the window also shows it, so callers do not need to call Show.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Show()
    End Sub
End Class
