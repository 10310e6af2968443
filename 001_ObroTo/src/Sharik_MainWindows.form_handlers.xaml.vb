Imports System.Windows.Input

Partial Public Class Sharik_MainWindows
    Inherits System.Windows.Window

#Region "xaml"
    ''' <summary>
    ''' Sharik_MainWindows.xaml has no x:Class: the fields are declared in the designer file and in
    ''' Sharik_MainWindows.menu_fields.xaml.vb, and the designer's InitializeComponent loads the markup. When it is
    ''' loaded (Initialized), each field takes the element of its x:Name and the menu items and
    ''' side images get the handlers the markup cannot name.
    ''' </summary>
    Private Sub Sharik_MainWindows_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        xaml_name_be_field(Me)
        For Each item As MenuItem In {Tite1_01, Tite1_02, Tite1_03, Tite1_04, Tite1_05, Tite1_06, Tite1_07, Tite1_08, Tite1_09, Tite1_10, Tite1_11, Tite1_12, Tite1_13,
                                      Tite1_33, Tite1_41, Tite1_42, Tite1_43, Tite1_51, Tite1_52, Tite51_15, Tite1_60, Tite1_61, Tite1_99}
            If item IsNot Nothing Then Connect(1, item)
        Next
        For Each img As Image In {image_frosh, image_kharid, image_bargasht_frosh, image_daryaft, image_pardakht, image_kala, image_ashkhas, image_barkod,
                                  image_motalebat_ril, image_motalebat_tala, image_sorat_hesab, image_keybord}
            If img IsNot Nothing Then Connect(2, img)
        Next
    End Sub

    ''' <summary>
    ''' connectionId 1: a context menu item (MenuProcurar_Click picks the screen by the last two
    ''' characters of its name); 2: a side image (Image_MouseDown_1 picks it by name).
    ''' </summary>
    Public Sub Connect(connectionId As Integer, target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        Select Case connectionId
            Case 1
                AddHandler CType(target, MenuItem).Click, AddressOf MenuProcurar_Click
            Case 2
                AddHandler CType(target, Image).MouseDown, AddressOf Image_MouseDown_1
        End Select
    End Sub
#End Region

#Region "handlers of the screens"
    ''' <summary>
    ''' The exit image of a screen: the screen closes and the main menu shows again.
    ''' </summary>
    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub

    ''' <summary>
    ''' The search image of an invoice or voucher screen opens the search window for that kind.
    ''' </summary>
    Private Sub image_search_MouseDown(sender As Object, e As MouseButtonEventArgs)
        jostejo_show()
    End Sub

    Private Sub namayesh_daftar_MouseUp(sender As Object, e As MouseButtonEventArgs)
        namayesh_daftar()
    End Sub

    Private Sub namayesh_daryaft_MouseUp(sender As Object, e As MouseButtonEventArgs)
        namayesh_daryaftha()
    End Sub

    Private Sub namayesh_pardakht_MouseUp(sender As Object, e As MouseButtonEventArgs)
        namayesh_pardakhtha()
    End Sub

    Private Sub namayesh_sanad_MouseUp(sender As Object, e As MouseButtonEventArgs)
        namayesh_sanad_hesabdari()
    End Sub

    ''' <summary>
    ''' The sale image on a purchase screen.
    ''' </summary>
    Private Sub image_frosh1_MouseDown(sender As Object, e As MouseButtonEventArgs)
        frosh_form()
    End Sub

    ''' <summary>
    ''' The purchase image on a sale screen.
    ''' </summary>
    Private Sub image_kharid_MouseDown(sender As Object, e As MouseButtonEventArgs)
        kharid_form()
    End Sub

    Private Sub image_marjoe_MouseDown(sender As Object, e As MouseButtonEventArgs)
        marjoe_form()
    End Sub

    Private Sub exit_MouseDown(sender As Object, e As MouseButtonEventArgs)
        _exit()
    End Sub

    Private Sub dectop_MouseDown(sender As Object, e As MouseButtonEventArgs)
        dectop()
    End Sub

    ''' <summary>
    ''' The system screen has changed the fiscal year (acc_user, sal_mali, taein_sal): the main
    ''' window and the menu follow.
    ''' </summary>
    Private Sub button_salmali2_Click(sender As Object, e As RoutedEventArgs)
        main_form.sal_mali_chang = sal_mali
        taghir_sale_mali()
    End Sub

    ''' <summary>
    ''' The fiscal year on the menu page becomes editable when clicked.
    ''' </summary>
    Private Sub salmali(sender As Object, e As MouseButtonEventArgs)
        main_form.menu_fouc = False
        main_form.label_salmali.IsReadOnly = False
    End Sub

    ''' <summary>
    ''' Leaving the fiscal year: a new year is stored for the user and taken over, as F7 does.
    ''' </summary>
    Private Sub salmali_Leave(sender As Object, e As MouseEventArgs)
        If main_form.label_salmali.IsReadOnly Then Exit Sub
        main_form.label_salmali.IsReadOnly = True
        main_form.menu_fouc = True
        Dim so_mali As Integer = num_Integer(main_form.label_salmali.Text)
        If so_mali = sal_mali Or so_mali < 1000 Then
            main_form.label_salmali.Text = sal_mali.ToString
            Exit Sub
        End If
        Dim cmd As New SqlClient.SqlCommand("update acc_user set user_sal_change=@sal where id=@id")
        cmd.Parameters.AddWithValue("@sal", so_mali.ToString)
        cmd.Parameters.AddWithValue("@id", id_user)
        Using cn As New SqlClient.SqlConnection(ConnectionString)
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                payam_msgbox(ex.Message)
                main_form.label_salmali.Text = sal_mali.ToString
                Exit Sub
            End Try
        End Using
        sal_mali = so_mali
        taein_sal()
        taghir_sale_mali()
        msgbox1("سال مالی به سال " & so_mali & "  تغییر کرد ", "", 0)
    End Sub

    ''' <summary>
    ''' The user name on the menu page: change user.
    ''' </summary>
    Private Sub user_taghir(sender As Object, e As MouseButtonEventArgs)
        _user_taghir()
    End Sub

    ''' <summary>
    ''' The change-user tile.
    ''' </summary>
    Private Sub notification_information_503(sender As Object, e As RoutedEventArgs)
        _user_taghir()
    End Sub

    ''' <summary>
    ''' On the other receipts and payments screen the tab of the other banks takes the user back to
    ''' the menu, as it does in the projects menu.
    ''' </summary>
    Private Sub tab_sayer_bank_Loaded(sender As Object, e As RoutedEventArgs)
        namayesh_menu_asli()
    End Sub

    ''' <summary>
    ''' A screen writes a screen name into wind_nemoneh_box: that screen opens in its own window.
    ''' </summary>
    Private Sub wind_nemoneh_box_SelectionChanged(sender As Object, e As RoutedEventArgs)
        _MenuItem_Click_DataChanged()
    End Sub

    ''' <summary>
    ''' The company name on the menu page moves the window.
    ''' </summary>
    Private Sub Windows_main_move(sender As Object, e As MouseButtonEventArgs)
        If e.ChangedButton <> MouseButton.Left Or WindowState = WindowState.Maximized Then Exit Sub
        Try
            DragMove()
        Catch ex As InvalidOperationException
        End Try
    End Sub

    ''' <summary>
    ''' Exit of a screen opened from the keyboard (F4): back to the menu.
    ''' </summary>
    Private Sub ejra_form_Controls(sender As Object, e As MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub

    ''' <summary>
    ''' A screen left the frame: its content is dropped so it does not stay alive behind the menu.
    ''' </summary>
    Private Sub pak_hafezeh_form(sender As Object, e As RoutedEventArgs)
        RemoveHandler CType(sender, UserControl).Unloaded, AddressOf pak_hafezeh_form
        If _main_form.Content Is sender Then Exit Sub
        Dim j1 As New clear_memory.clsMemory
        j1 = Nothing
    End Sub
#End Region

End Class
