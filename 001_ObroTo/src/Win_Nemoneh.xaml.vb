' Hosts a supplied UserControl in a modal window: assigning the user_control property shows the
' dialog, and the Loaded handler checks access, sizes and centres the window, then navigates
' grid_1 to the control. While the window is open, key and mouse handlers close it or open other
' tools, and Ctrl shortcuts rely on old_key remembering the previous key press.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Public Class Win_Nemoneh
    Dim _user_control As UserControl
    Dim old_key As Key
    Dim win_size_Width, win_size_Height As Double
    Dim start_size As Boolean = True
    Public Property user_control() As UserControl
        Get
            Return _user_control
        End Get
        Set(ByVal value As UserControl)
            ' The control must be stored before ShowDialog, because the Loaded handler reads
            ' _user_control. The setter then blocks until the window closes.
            _user_control = value
            ' Any exception raised while the dialog runs is shown to the user; it is not passed
            ' on, because most callers catch nothing and the program has no global handler.
            Try
                Me.ShowDialog()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End Set
    End Property

    Private Sub MainWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' The check uses the control's Uid. When access is denied, the window closes before fonts,
        ' size or content are set.
        Dim rid As Boolean = dasrasi_user.dasrasi_user_form_loaded(_user_control.Uid)
        If rid = False Then
            Me.Close()
            payam_msgbox("کاربر گرامی دسترسی به این قسمت  برای شما تعریف نشده است")

            Exit Sub
        End If
        Me.FontFamily = New FontFamily(_font_famili)
        Me.FontSize = _font_size
        ' The window starts at zero size so nothing flashes before Taghir_size_safeh fixes its
        ' real bounds.
        Me.Width = 0
        Me.Height = 0

        Call Taghir_size_safeh()
        ejra_form(_user_control)
        Me.Visibility = Windows.Visibility.Visible
    End Sub

    Private Sub ejra_form(ByVal form_loading As UserControl)
        grid_1.Navigate(form_loading)
    End Sub

    Private Sub MainWindow_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        ' Escape does not close the window while the hosted control itself has focus.
        If e.Key = Key.Escape AndAlso _user_control.IsFocused = False Then
            Me.Close()
        End If
        play_klid()
        ' old_key is the previous key pressed, not a held modifier. For example, pressing Ctrl,
        ' releasing it, and then pressing C still counts as Ctrl+C.
        If old_key = Key.RightCtrl Or old_key = Key.LeftCtrl Then
            If e.Key = Key.C Then
                Dim mc As New mashin_hesab()
            End If
            If e.Key = Key.Y Then
                Dim yadd As New yaddasht()
                Uid_select = ""
            End If

            If e.Key = Key.NumPad1 Or e.Key = Key.D1 Then
                Dim ss As String = payam_kod_bedehkaran_ril(0)

            End If
            If e.Key = Key.NumPad2 Or e.Key = Key.D2 Then
                Dim ss As String = payam_kod_bedehkaran_tala()
            End If
            If e.Key = Key.NumPad3 Or e.Key = Key.D3 Then
                Dim va_til As New vrod_tahadat_ril()
            End If
            If e.Key = Key.NumPad4 Or e.Key = Key.D4 Then
                If kode_hesab_daftar > "" Then
                    Dim tflmokammal As New aghsati(kode_hesab_daftar)
                Else
                    wind_nemoneh_box.Text = "صورت حساب"

                End If
            End If
        End If
        If e.Key = Key.F5 And noe_hesabdari = 0 Then
            Dim st As New sorat_tala
            st.Show()
        End If
        If e.Key = Key.F6 Then
            wind_nemoneh_box.Text = "صورت حساب"

            Uid_select = ""
        End If

        old_key = e.Key
    End Sub

    Private Sub Win_Nemoneh_PreviewMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Me.PreviewMouseDown
        Try
            ' DirectCast throws when the click source is not an Image. The outer Catch swallows
            ' that, so only a click on an Image named image_exit closes the window.
            If DirectCast(e.OriginalSource, Image).Name.ToString = "image_exit" Then
                Try
                    e.Handled = True
                    Me.Close()
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Taghir_size_safeh()
        Dim size_width As Integer = 1620
        Dim size_height As Integer = 920
        Try
            If start_size = True Then
                win_size_Width = SystemParameters.PrimaryScreenWidth
                win_size_Height = SystemParameters.PrimaryScreenHeight
                start_size = False
            End If


            ' size_safhe is a percentage of the primary screen size. For example, 80 on a
            ' 1920x1080 screen gives 1536x864. The screen size is read once, on the first call.
            Dim width_new As Double = size_safhe / 100 * win_size_Width
            Dim height_new As Double = size_safhe / 100 * win_size_Height
            ' An unset Width is NaN, which fails the > 0 test. A control sized exactly 1600x900
            ' also keeps the screen-based size. For example, an 800x600 control at 80 gives
            ' 660x490 against a base of 820x610.
            If user_control.Width > 0 And user_control.Height > 0 And Not (user_control.Width = 1600 And user_control.Height = 900) Then
                size_width = user_control.Width + 20
                size_height = user_control.Height + 10
                width_new = size_safhe / 100 * user_control.Width + 20
                height_new = size_safhe / 100 * user_control.Height + 10
            End If

            ' Equal minimum and maximum values lock the window to one size.
            Me.MaxWidth = width_new
            Me.MaxHeight = height_new
            Me.MinWidth = width_new
            Me.MinHeight = height_new
            ' label_size gets a margin equal to the size difference and dimensions equal to the
            ' scale ratio. For example, with 1536 against 1620, the right margin is -84 and w is
            ' about 0.948.
            Dim right_margin = width_new - size_width
            Dim bottom_margin = height_new - size_height
            Dim w = width_new / size_width
            Dim h = height_new / size_height
            label_size.Margin = New Thickness(0, 0, right_margin, bottom_margin)
            label_size.Width = w
            label_size.Height = h
            Me.WindowState = Windows.WindowState.Normal
            Me.Left = (win_size_Width - width_new) / 2
            Me.Top = (win_size_Height - height_new) / 2
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Win_Nemoneh_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        ' Any effect comes from the clsMemory constructor. The instance is dropped at once.
        Dim clsMem As New clear_memory.clsMemory
        clsMem = Nothing
    End Sub
End Class
