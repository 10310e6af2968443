Imports System.Data.SqlClient
Imports System.Windows.Input
Imports DevExpress.Xpf.LayoutControl

Partial Public Class MainViewPage
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' True while the main menu has the keyboard: the main window sets it when it shows the menu
    ''' again and clears it when one of its side panels is used.
    ''' </summary>
    Public menu_fouc As Boolean = True

    ''' <summary>
    ''' The fiscal year the main window has changed to (F7, the system screen): the page shows it.
    ''' </summary>
    Public WriteOnly Property sal_mali_chang As Integer
        Set(value As Integer)
            label_salmali.Text = value.ToString
        End Set
    End Property

    ''' <summary>
    ''' MainViewPage.xaml has no x:Class (the fields are declared in the code of this page), so this
    ''' loads it and gives each field the element of its x:Name.
    ''' </summary>
    Public Sub InitializeComponent()
        If _contentLoaded Then Return
        _contentLoaded = True
        System.Windows.Application.LoadComponent(Me, New System.Uri("/ObroTo;component/mainviewpage.xaml", System.UriKind.Relative))
        xaml_name_be_field(Me)
    End Sub
    Private _contentLoaded As Boolean

    ''' <summary>
    ''' Sets the page up after its markup is loaded: the licence text of the login, the menu layout
    ''' saved in option.ini, the tiles the user has hidden and the tile colour.
    ''' </summary>
    Private Sub MainViewPage_Initialized()
        label_nasb_kamel.Content = Login.payam_nasb
        label_salmali.Text = sal_mali.ToString
        label_name_sherkat.Content = name_sherkat
        label_salmali2.Content = name_user
        noe_menu = num_Integer(read_Write_IniFile("main", "noe_menu", noe_menu.ToString, False))
        ' The tiles hidden by kind of business (cold store) need it before the main window's data_entry.
        noe_faaliat = num_Integer(tak_Data("select isnull(noe_faaliat,0) from options"))
        titr_remove_insert()
        menu_noe_model()
        titl_color()
        til_alarm.Visibility = Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' The tile-choice window closed: the tiles follow what it saved.
    ''' </summary>
    Private Sub bastan_entekhab_titr(sender As Object, e As RoutedEventArgs)
        titr_remove_insert()
    End Sub

    ''' <summary>
    ''' "All" in the tile-choice window: Window_titl saves every entry, the tiles follow at once.
    ''' </summary>
    Private Sub entekhab_kol_titr(sender As Object, e As RoutedEventArgs)
        titr_remove_insert()
    End Sub

#Region "tile click"
    ''' <summary>
    ''' A tile opens its screen: select_menu turns the tile name into the screen name (Uid_select)
    ''' and AnEvent makes the main window run view_form_select. Tiles with no screen name there
    ''' have their own Click handler below.
    ''' </summary>
    Private Sub layoutItems_TileClick(ByVal sender As Object, ByVal e As TileClickEventArgs) Handles layoutItems_0.TileClick, layoutItems_1.TileClick, layoutItems_2.TileClick, layoutItems_3.TileClick, layoutItems_4.TileClick, layoutItems_ha.TileClick
        tile_ejra(e.Tile.Name)
    End Sub

    Private Sub tile_ejra(ByVal name_tile As String)
        select_menu(name_tile)
        If Uid_select = "" Then Exit Sub
        menu_namayesh = False
        menu_fouc = False
        CauseTheEvent()
    End Sub

    Private Sub layoutItems_PreviewGotKeyboardFocus(ByVal sender As Object, ByVal e As KeyboardFocusChangedEventArgs) Handles layoutItems_0.PreviewGotKeyboardFocus, layoutItems_1.PreviewGotKeyboardFocus, layoutItems_2.PreviewGotKeyboardFocus, layoutItems_3.PreviewGotKeyboardFocus, layoutItems_4.PreviewGotKeyboardFocus, layoutItems_ha.PreviewGotKeyboardFocus
        menu_fouc = True
    End Sub

    ''' <summary>
    ''' Enter on the focused tile opens it, as a click does.
    ''' </summary>
    Private Sub layoutItems_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles layoutItems_0.PreviewKeyDown, layoutItems_1.PreviewKeyDown, layoutItems_2.PreviewKeyDown, layoutItems_3.PreviewKeyDown, layoutItems_4.PreviewKeyDown, layoutItems_ha.PreviewKeyDown
        If e.Key <> Key.Enter Then Exit Sub
        Dim t As Tile = TryCast(Keyboard.FocusedElement, Tile)
        If t Is Nothing Then Exit Sub
        e.Handled = True
        t.RaiseEvent(New RoutedEventArgs(System.Windows.Controls.Primitives.ButtonBase.ClickEvent, t))
    End Sub
#End Region

#Region "page"
    Private Sub MainViewPage_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        If menu_fouc Then text_jostejo.Focus()
        timer.Interval = TimeSpan.FromSeconds(30)
        RemoveHandler timer.Tick, AddressOf timer_Tick
        AddHandler timer.Tick, AddressOf timer_Tick
        timer.Start()
        timer_Tick(timer, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The clock on the page; timeEvent lets the main window refresh its own.
    ''' </summary>
    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        time7Segment.Text = Now.ToString("HH:mm")
        time_Event()
    End Sub

    ''' <summary>
    ''' Typing a letter while the menu has the keyboard goes to the menu search box.
    ''' </summary>
    Private Sub MainViewPage_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.PreviewKeyDown
        If Not menu_fouc Or text_jostejo.IsKeyboardFocusWithin Then Exit Sub
        If (e.Key >= Key.A And e.Key <= Key.Z) Or (e.Key >= Key.D0 And e.Key <= Key.D9) Then
            text_jostejo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The right button opens the main window's context menu, which takes the keyboard.
    ''' </summary>
    Private Sub MainViewPage_PreviewMouseRightButtonDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles Me.PreviewMouseRightButtonDown
        menu_fouc = False
    End Sub

    Private Sub arrowStateIndicatorControl_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles arrowStateIndicatorControl.MouseDown, arrowStateIndicatorContro2.MouseDown
        If til_alarm.Visibility = Visibility.Visible Then
            til_alarm.Visibility = Visibility.Collapsed
        Else
            til_alarm.Visibility = Visibility.Visible
            alarm1.Visibility = Visibility.Visible
            alarm2.Visibility = Visibility.Visible
            alarm3.Visibility = Visibility.Visible
            alarm4.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub image_ashkhas_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles image_ashkhas.MouseDown
        tile_ejra("Tite_302")
    End Sub

    Private Sub image_kala_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles image_kala.MouseDown
        tile_ejra("Tite_303")
    End Sub

    ''' <summary>
    ''' A backup of the company database into the backup folder beside its DataModel folder, as the
    ''' services screen and the exit make it.
    ''' </summary>
    Private Sub image_backup_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles image_backup.MouseDown
        If msgbox_eslah("آیا مایلید از بانک اطلاعات بک آپ تهیه شود ؟", 4, "تهیه بک آپ") <> 6 Then Exit Sub
        Dim _classdate As New Class_date
        Dim _tarikh As String = _classdate.t_f_tarikh_max(Now)
        _tarikh = Replace(Replace(Replace(_tarikh, " ", "_"), ":", ""), "/", "_")
        Dim path As String
        Try
            path = tak_Data(" SELECT top 1 physical_name AS current_file_location FROM sys.master_files  where CHARINDEX(@nam_file + '.mdf' ,physical_name)>0 ",
                            New SqlParameter("@nam_file", test_database.name_file))
            path = Mid(path, 1, InStr(path.ToLower, "datamodel") - 2)
        Catch ex As Exception
            path = CurDir()
        End Try
        ' The database name is an identifier and stays in the text; the file and set names are parameters.
        Dim bank As String = Replace(test_database.name_file, "]", "]]")
        Try
            sqlExecute_time("USE [master]  BACKUP DATABASE [" & bank & "] TO  DISK = @disk WITH NOFORMAT, NOINIT,  NAME = @nam_backup, SKIP, NOREWIND, NOUNLOAD,  STATS = 10",
                            New SqlParameter("@disk", path & "\backup\file_backup" & _tarikh & "_" & test_database.name_file & ".MDF.bak "),
                            New SqlParameter("@nam_backup", path & "\backup\file_backup" & _tarikh & " Backup"))
            msgbox1("عملیات تهیه  بک آپ با موفقیت انجام شد", "", 0)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The company logo: a picture file chosen here is kept in option.ini (main/logo).
    ''' </summary>
    Private Sub image_logo_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles image_logo.MouseDown
        Dim dlg As New Microsoft.Win32.OpenFileDialog With {.Filter = "Image|*.png;*.jpg;*.jpeg;*.bmp;*.ico"}
        If dlg.ShowDialog() <> True Then Exit Sub
        Try
            image_logo.Source = New BitmapImage(New Uri(dlg.FileName, UriKind.Absolute))
            read_Write_IniFile("main", "logo", dlg.FileName, True)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub
#End Region

#Region "search"
    Private Sub text_jostejo_GotFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles text_jostejo.GotFocus
        menu_fouc = True
        text_jostejo.SelectAll()
    End Sub

    ''' <summary>
    ''' Enter opens the first visible tile whose title holds the typed text; Escape clears it.
    ''' </summary>
    Private Sub text_jostejo_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles text_jostejo.PreviewKeyDown
        If e.Key = Key.Escape Then
            text_jostejo.Text = ""
            Exit Sub
        End If
        If e.Key <> Key.Enter Then Exit Sub
        Dim matn As String = LTrim(RTrim(text_jostejo.Text))
        If matn = "" Then Exit Sub
        e.Handled = True
        For Each group As TileLayoutControl In {layoutItems_ha, layoutItems_0, layoutItems_1, layoutItems_2, layoutItems_3, layoutItems_4}
            For Each child In group.Children
                Dim t As Tile = TryCast(child, Tile)
                If t Is Nothing OrElse t.Visibility <> Visibility.Visible Then Continue For
                If InStr(name_tite(t.Name), matn) > 0 Then
                    text_jostejo.Text = ""
                    t.RaiseEvent(New RoutedEventArgs(System.Windows.Controls.Primitives.ButtonBase.ClickEvent, t))
                    Exit Sub
                End If
            Next
        Next
        payam_msgbox("گزینه ای با این نام در منو پیدا نشد")
    End Sub
#End Region

#Region "tiles with their own screen"
    Private Function dasrasi_gozareshat() As Boolean
        If Not dasrasi_user_form_loaded("گزارش های جامع مدیریتی") Then
            payam_msgbox("کاربر گرامی دسترسی به این قسمت  برای شما تعریف نشده است")
            Return False
        End If
        Return True
    End Function

    Private Sub Tite_207_Click(sender As Object, e As RoutedEventArgs) Handles Tite_207.Click
        If noe_user > 2 Then
            msgbox1("کاربر گرامی دسترسی به این قسمت  برای شما تعریف نشده است", "", 1)
            Exit Sub
        End If
        Dim th As New sorat_motalebat_shenavar
    End Sub

    Private Sub Tite_208_Click(sender As Object, e As RoutedEventArgs) Handles Tite_208.Click
        If Not dasrasi_gozareshat() Then Exit Sub
        Dim th As New ras_giri
    End Sub

    Private Sub Tite_209_Click(sender As Object, e As RoutedEventArgs) Handles Tite_209.Click
        If Not dasrasi_gozareshat() Then Exit Sub
        Dim th As New vrod_tahadat_ril
    End Sub

    Private Sub Tite_401_Click(sender As Object, e As RoutedEventArgs) Handles Tite_401.Click
        If Not dasrasi_gozareshat() Then Exit Sub
        Try
            Dim th As New chart_report
            Dim win As New Win_Nemoneh
            win.user_control = th
        Catch ex As Exception
            msgbox1("در ویرایش های  اصلی  ارائه میگردد", "", 0)
        End Try
    End Sub

    Private Sub Tite_405_Click(sender As Object, e As RoutedEventArgs) Handles Tite_405.Click
        If Not dasrasi_gozareshat() Then Exit Sub
        Dim th As New sorat_tala
        th.Show()
    End Sub

    Private Sub Tite_409_Click(sender As Object, e As RoutedEventArgs) Handles Tite_409.Click
        Dim th As New gozaresh_tlor_takhfif_frosh
    End Sub

    Private Sub Tite_410_Click(sender As Object, e As RoutedEventArgs) Handles Tite_410.Click
        Dim th As New moghayerat_bank2
    End Sub

    Private Sub Tite_411_Click(sender As Object, e As RoutedEventArgs) Handles Tite_411.Click
        If Not dasrasi_gozareshat() Then Exit Sub
        Dim th As New sms
    End Sub

    ''' <summary>
    ''' The detailed trial balance opens itself in a Win_Nemoneh.
    ''' </summary>
    Private Sub Tite_412_Click(sender As Object, e As RoutedEventArgs) Handles Tite_412.Click
        If Not dasrasi_gozareshat() Then Exit Sub
        Dim th As New traz_moein_tafzili
    End Sub

    ''' <summary>
    ''' SQL list (413) and SQL chart (414): the same report screen, noe 1 shows the chart.
    ''' </summary>
    Private Sub Tite_413_Click(sender As Object, e As RoutedEventArgs) Handles Tite_413.Click, Tite_414.Click
        If Not dasrasi_gozareshat() Then Exit Sub
        Dim th As New sql_gozaresh(If(sender Is Tite_414, 1, 0))
        Dim win As New Win_Nemoneh
        win.user_control = th
    End Sub

    Private Sub Tite_425_Click(sender As Object, e As RoutedEventArgs) Handles Tite_425.Click
        Dim th As New main_gozaresh
        th.Show()
    End Sub

    Private Sub Tite_427_Click(sender As Object, e As RoutedEventArgs) Handles Tite_427.Click
        If Not dasrasi_gozareshat() Then Exit Sub
        Dim th As New nesbatmali
    End Sub

    Private Sub Tite_502_Click(sender As Object, e As RoutedEventArgs) Handles Tite_502.Click
        Dim th As New user_pass_chang()
        th.Show()
    End Sub

    Private Sub Tite_504_Click(sender As Object, e As RoutedEventArgs) Handles Tite_504.Click
        Dim splesh As New SplashScreen1()
        splesh.Show()
    End Sub
#End Region

#Region "menu bar"
    ''' <summary>
    ''' The menu bar (menu types 4 and 5) names the chosen item in bar; it opens like a tile.
    ''' </summary>
    Private Sub menu_bar1_AnEvent() Handles menu_bar1.AnEvent
        tile_ejra(menu_bar1.bar)
    End Sub
#End Region

End Class
