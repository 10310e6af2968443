Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Bars
Partial Public Class amval_ghabz
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only where it is attached elsewhere. The
    ''' wrapper discards sender and e, so ashkhas_SelectedIndexChanged can also be called directly
    ''' from code.
    ''' </summary>
    Private Sub ashkhas_SelectedIndexChanged_handler(sender As Object, e As System.Windows.RoutedEventArgs)
        ashkhas_SelectedIndexChanged()
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only where it is attached elsewhere.
    ''' namayesh_menu_asli takes no arguments and does not see which element or button raised the
    ''' event.
    ''' </summary>
    Private Sub namayesh_menu_asli_handler(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only where it is attached elsewhere.
    ''' </summary>
    Private Sub frosh_hazf_eslah_shodehha_handler(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        frosh_hazf_eslah_shodehha()
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only where it is attached elsewhere.
    ''' </summary>
    Private Sub fakor_entekhab_handler(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        fakor_entekhab()
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only where it is attached elsewhere.
    ''' </summary>
    Private Sub taein_nerkh_kala_handler(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        taein_nerkh_kala()
    End Sub

    ''' <summary>
    ''' The new combo value is processed when focus leaves, not on each selection or keystroke. In
    ''' WPF, LostFocus is a bubbling routed event, so focus leaving an inner focusable part of
    ''' combokala can also raise it. combokala_ProcessNewValue should give the same result when run
    ''' more than once.
    ''' </summary>
    Private Sub combokala_ProcessNewValue_handler(sender As Object, e As System.Windows.RoutedEventArgs) Handles combokala.LostFocus
        combokala_ProcessNewValue()
    End Sub

    ''' <summary>
    ''' MouseDown fires on the press of any mouse button, not only the left one. A double-click
    ''' raises it once per click, so sabt_kol_factor can run twice in quick succession.
    ''' </summary>
    Private Sub sabt_kol_factor_handler(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles sabt_kol.MouseDown
        sabt_kol_factor()
    End Sub

    ''' <summary>
    ''' Like sabt_kol, this runs on any button press and once per click of a double-click.
    ''' save_insert_afzayesh_kahesh must tolerate being called repeatedly.
    ''' </summary>
    Private Sub save_insert_afzayesh_kahesh_handler(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_afzodani.MouseDown
        save_insert_afzayesh_kahesh()
    End Sub

    ' The party box's selection changed: show that party's address, phone and note icon.
    Private Sub namayesh_etelaat_ashkhas(sender As Object, e As System.Windows.RoutedEventArgs)
        ashkhas_SelectedIndexChanged()
    End Sub

    ' The item card opened from the grid is closed: this slip comes back.
    Private Sub exit_kart_anbar(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub

    ' The deleted-sales screen (F8) is closed: this slip comes back, then the deleted and edited
    ' rows may be cleared.
    Private Sub exit_frosh_del(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        namayesh_menu_asli()
        frosh_hazf_eslah_shodehha()
    End Sub

    ' Double click in the price tab's grid: its price goes to fi.
    Private Sub taein_nerkh_entekhabi(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        taein_nerkh_kala()
    End Sub

    ' A past sale clicked in the price tab: that slip is opened.
    Private Sub namayesh_faktor_entekhabi(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        fakor_entekhab()
    End Sub

End Class
