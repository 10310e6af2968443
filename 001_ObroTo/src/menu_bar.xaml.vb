Public Class menu_bar

    ''' <summary>
    ''' Holds the Name of the last clicked bar button or tile. It is set before AnEvent is raised,
    ''' so any handler of AnEvent reads bar to learn which item was chosen.
    ''' </summary>
    Public Property bar As String

    ''' <summary>
    ''' One handler serves every listed button. Casting e.Item to BarButtonItem assumes each of them
    ''' is that type, or the cast throws. Names such as Tite_201 become the value that listeners
    ''' receive.
    ''' </summary>
    Private Sub Tite_1_ItemClick(sender As Object, e As DevExpress.Xpf.Bars.ItemClickEventArgs) Handles Tite_10033.ItemClick, Tite_10034.ItemClick,
        Tite_1011.ItemClick, Tite_1014.ItemClick, Tite_1012.ItemClick, Tite_1013.ItemClick, Tite_201.ItemClick, Tite_202.ItemClick,
        Tite_2033.ItemClick, Tite_205.ItemClick, Tite_204.ItemClick, Tite_206.ItemClick, Tite_210.ItemClick, Tite_403.ItemClick,
        Tite_4033.ItemClick, Tite_4011.ItemClick, Tite_423.ItemClick, Tite_426.ItemClick, Tite_4261.ItemClick, Tite_4262.ItemClick,
        Tite_409.ItemClick, Tite_408.ItemClick, Tite_427.ItemClick, Tite_404.ItemClick, Tite_406.ItemClick, Tite_303.ItemClick,
        Tite_302.ItemClick, Tite_305.ItemClick, Tite_315.ItemClick, Tite_301.ItemClick, Tite_3001.ItemClick, Tite_304.ItemClick,
        Tite_501.ItemClick, Tite_506.ItemClick, Tite_507.ItemClick, Tite_503.ItemClick, Tite_504.ItemClick, Tite_505.ItemClick
        ' This must be assigned before CauseTheEvent, because listeners read bar while the event
        ' is being raised.
        bar = CType(e.Item, DevExpress.Xpf.Bars.BarButtonItem).Name
        CauseTheEvent()
    End Sub


    ''' <summary>
    ''' AnEvent carries no arguments, so the selection reaches listeners only through the bar
    ''' property.
    ''' </summary>
    Public Event AnEvent()
    Sub CauseTheEvent()
        RaiseEvent AnEvent()
    End Sub
    ''' <summary>
    ''' Hiding runs on Loaded, so visibility follows noe_hesabdari and the options table as they are
    ''' when the control loads. Later changes to them take effect only on another load.
    ''' </summary>
    Private Sub menu_bar_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        '------------------حذف تایت های غیر مجاز
        hazf_tite_ghir_mojaz()
    End Sub

    Private Sub hazf_tite_ghir_mojaz()
        ' Only the values 0 and 1 hide anything. Any other value leaves every item visible.
        If noe_hesabdari = 0 Then                       '===========حذف کردن تایت های تفصیلی
            Tite_1011.IsVisible = False
            Tite_1014.IsVisible = False
            Tite_409.IsVisible = False
            Tite_1013.IsVisible = False
        End If
        If noe_hesabdari = 1 Then                        '=========حذف کردن تایت های اجمالی
            ' The query reads kod_sayer1 from the first options row and turns null into 0. A null
            ' column therefore hides the two items just as "0" does. Tite_1011 and Tite_1014 stay
            ' visible only when the result differs from the string "0".
            Dim str = takdata_execute_table.tak_Data("SELECT TOP (1) isnull(kod_sayer1,0) FROM  options")
            If str = "0" Then
                Tite_1011.IsVisible = False
                Tite_1014.IsVisible = False
            End If
            Tite_10033.IsVisible = False
            Tite_10034.IsVisible = False
            Tite_10034.IsVisible = False
            Tite_405.IsVisible = False
            Tite_2033.IsVisible = False
            Tite_210.IsVisible = False

        End If
    End Sub
    Private Sub Tite_502_Click(sender As Object, e As EventArgs) Handles Tite_502.ItemClick
        Try
            Dim th1 = New user_pass_chang()
            th1.Show()

        Catch ex As Exception

        End Try
    End Sub
    Private Sub Tite_401_Click(sender As Object, e As EventArgs) Handles Tite_401.ItemClick
        ' Access is checked by a named permission before any window is built. If it is refused, a
        ' message is shown and nothing else happens.
        If Not dasrasi_user_form_loaded("گزارش های جامع مدیریتی") Then
            payam_msgbox("کاربر گرامی دسترسی به این قسمت  برای شما تعریف نشده است")
            Exit Sub
        End If
        Try
            Dim th As New chart_report
            Dim win As New Win_Nemoneh
            win.user_control = th
        Catch ex As Exception
            msgbox1("در ویرایش های  اصلی  ارائه میگردد", "", 0)

        End Try
    End Sub

    Private Sub Tite_207_Click(sender As Object, e As EventArgs) Handles Tite_207.ItemClick
        ' Here access depends on the user level. noe_user values above 2 are refused, so levels up
        ' to 2 continue.
        If noe_user > 2 Then
            msgbox1("کاربر گرامی دسترسی به این قسمت  برای شما تعریف نشده است", "", 1)
            Exit Sub
        End If
        Dim th As New sorat_motalebat_shenavar
    End Sub


    Private Sub Tite_208_Click(sender As Object, e As EventArgs) Handles Tite_208.ItemClick
        If Not dasrasi_user_form_loaded("گزارش های جامع مدیریتی") Then
            payam_msgbox("کاربر گرامی دسترسی به این قسمت  برای شما تعریف نشده است")
            Exit Sub
        End If
        Dim th As New ras_giri
    End Sub


    Private Sub Tite_209_Click(sender As Object, e As EventArgs) Handles Tite_209.ItemClick
        If Not dasrasi_user_form_loaded("گزارش های جامع مدیریتی") Then
            payam_msgbox("کاربر گرامی دسترسی به این قسمت  برای شما تعریف نشده است")
            Exit Sub
        End If
        Dim th As New vrod_tahadat_ril
    End Sub


    Private Sub Tite_405_Click(sender As Object, e As EventArgs) Handles Tite_405.ItemClick
        If Not dasrasi_user_form_loaded("گزارش های جامع مدیریتی") Then
            payam_msgbox("کاربر گرامی دسترسی به این قسمت  برای شما تعریف نشده است")
            Exit Sub
        End If
        Try
            Dim th As New sorat_tala
            th.Show()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Tite_425_Click(sender As Object, e As EventArgs) Handles Tite_425.ItemClick
        Dim th As New main_gozaresh
        th.Show()
    End Sub


    Private Sub Tite_409_Click(sender As Object, e As EventArgs) Handles Tite_409.ItemClick
        Dim th As New gozaresh_tlor_takhfif_frosh

    End Sub


    Private Sub Tite_410_Click(sender As Object, e As EventArgs) Handles Tite_410.ItemClick
        Dim th As New moghayerat_bank2

    End Sub


    Private Sub Tite_411_Click(sender As Object, e As EventArgs) Handles Tite_411.ItemClick
        If Not dasrasi_user_form_loaded("گزارش های جامع مدیریتی") Then
            payam_msgbox("کاربر گرامی دسترسی به این قسمت  برای شما تعریف نشده است")
            Exit Sub
        End If
        Dim th As New sms

    End Sub


    Private Sub Tite_427_Click(sender As Object, e As EventArgs) Handles Tite_427.ItemClick
        If Not dasrasi_user_form_loaded("گزارش های جامع مدیریتی") Then
            payam_msgbox("کاربر گرامی دسترسی به این قسمت  برای شما تعریف نشده است")
            Exit Sub
        End If
        Dim th As New nesbatmali
    End Sub
    Private Sub Tite_504_Click(sender As Object, e As EventArgs) Handles Tite_504.ItemClick
        ' _play flips on each click. A click that sets it True opens and plays the music file. A
        ' click that sets it False stops playback. In both cases the splash screen is shown
        ' afterwards.
        _play = Not _play
        If _play Then

            Try
                ' The path joins server_dir() with a backslash and the file name.
                ' RelativeOrAbsolute lets the Uri accept the result in either form.
                mplayer.Open(New Uri(server_dir() & "\MUSIC.mp3", UriKind.RelativeOrAbsolute))
                mplayer.Play()

            Catch ex As Exception

            End Try


        Else
            Try
                mplayer.Stop()

            Catch ex As Exception

            End Try


        End If
        Dim splesh As New SplashScreen1()
        splesh.Show()
    End Sub

    ''' <summary>
    ''' _play starts as False, so the first click plays.
    ''' </summary>
    Private _play As Boolean
    ''' <summary>
    ''' A single MediaPlayer is kept per control instance, so Stop on a later click acts on the same
    ''' player that Play started.
    ''' </summary>
    Private ReadOnly mplayer As New System.Windows.Media.MediaPlayer()

    ''' <summary>
    ''' Tile clicks follow the same path as bar buttons: set bar, then raise AnEvent. Listeners can
    ''' therefore handle both sources the same way, by Name. The cast assumes e.Tile is a Tile.
    ''' </summary>
    Private Sub layoutItems_ha_TileClick(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.LayoutControl.TileClickEventArgs) Handles layoutItems_ha.TileClick
        Try
            bar = CType(e.Tile, DevExpress.Xpf.LayoutControl.Tile).Name
            CauseTheEvent()

        Catch ex As Exception

        End Try
    End Sub

End Class
