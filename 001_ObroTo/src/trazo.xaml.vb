' Page that lists trazo rows with id_frosh 0, dated from tarikh_roz_sal onward, and polls the
' database once a second. It reloads the grid only when the row count changes. The timer runs
' while the page is loaded and stops on Unloaded.
Imports System.Windows.Threading

Class trazo

    Private Sub trazo_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' start_a ensures the Tick handler is attached only once, so loading the page again
        ' restarts the timer without stacking duplicate handlers.
        If start_a Then
            Timer.Start()
        Else
            AddHandler Timer.Tick, AddressOf Timer_Tick
            Timer.Interval = New TimeSpan(0, 0, 1)
            Timer.Start()
            start_a = True
        End If
    End Sub

    Private Sub update_grid()
        Dim db_old As DataTable = databasetable("SELECT id  FROM trazo   where id_frosh=0  and  dbo.fardate([time])>='" & tarikh_roz_sal() & "'")
        Dim new_count As Integer = db_old.Rows.Count
        ' Only the count is compared, so an edit that leaves the row count unchanged does not
        ' refresh the grid.
        If old_Count = new_count Then
        Else
            grid.ItemsSource = databasetable("SELECT [id],[ghorfeh],[trazo],[factor],[code],[name],[vazn],[fi],[ril],[jam],CONVERT(CHAR(11),[time],101)+ CONVERT(CHAR( 5),[time],114)  as [time],[id_frosh]  FROM [ObroTo].[dbo].[trazo]  where id_frosh=0  and dbo.fardate([time])>='" & tarikh_roz_sal() & "'")

        End If
        old_Count = new_count
    End Sub

    Private Sub Timer_Tick()
        ' The focused row handle is kept across the reload so that the selection stays on the same
        ' position.
        Dim h As Integer = view.FocusedRowHandle
        update_grid()
        view.MoveFocusedRow(h)
        grid.SelectItem(view.FocusedRowHandle)
    End Sub

    Public Sub update_grid_2()

        grid.ItemsSource = databasetable("SELECT [id],[ghorfeh],[trazo],[factor],[code],[name],[vazn],[fi],[ril],[jam],CONVERT(CHAR(11),[time],101)+ CONVERT(CHAR( 5),[time],114)  as [time],[id_frosh]  FROM [ObroTo].[dbo].[trazo]  where id_frosh=0  and dbo.fardate([time])='" & tarikh_roz_sal() & "'")

    End Sub
    Private Sub trazo_Unloaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        Timer.Stop()
    End Sub

    Private ReadOnly timer As DispatcherTimer = New DispatcherTimer

    Private start_a As Boolean
    Private old_Count As Integer


    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub


End Class
