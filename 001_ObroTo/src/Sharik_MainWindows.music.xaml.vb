' Code-behind for the main window: a small MP3 player, percentage-based window sizing, a coloured
' message banner, and handlers that save date, font and currency settings. The player shares
' music_list and the index music_shomareh. music_list_new or music_list_add must fill the list
' before play_music, MediaEnded and the next/previous buttons read it. When the list is empty,
' play_music asks for a folder itself. Settings go to an ini file through read_Write_IniFile and
' are read back from the same section and key.
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors
Imports dframework
Imports frameWork


Imports DevExpress.Data.Summary
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.LayoutControl
Imports DevExpress.Xpf.Grid.TreeList
Imports DevExpress.Xpf.Grid.TreeList.Native
Imports DevExpress.Xpo
Imports DevExpress.Xpf.Charts
Imports System.Windows.Threading

Partial Public Class Sharik_MainWindows
    Inherits System.Windows.Window


    ''' <summary>
    ''' Double-click on the time control prompts for a new day date, with the current tarikh_roz as
    ''' the default. The only check is length: any 10-character answer is kept, and a cancelled or
    ''' shorter entry leaves the date unchanged.
    ''' </summary>
    Private Sub timeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles _time.MouseDoubleClick

        Dim myDate As String
        myDate = inputbox_payam("تاریخ جدید را با  فرمت   1111/11/11 تایپ کنید", "تغییر تاریخ روز", Module_dadeha.tarikh_roz)
        If Len(myDate) = 10 Then
            Module_dadeha.tarikh_roz = myDate
        End If


    End Sub

    ''' <summary>
    ''' Plays the entry at music_shomareh and returns True once playback starts, or False when there
    ''' is nothing to play or an error was shown.
    ''' </summary>
    Function play_music() As Boolean


        Try

            ' Previous-track can push the index below zero, so it is clamped back to the first
            ' entry here.
            If music_shomareh < 0 Then
                music_shomareh = 0
            End If
            Dim kk As String = music_list(music_shomareh)

            ' An empty slot means the index is past the last loaded file. At index 0 the list is
            ' empty, so the user picks a folder. Otherwise it wraps to the first track and plays
            ' again.
            If kk = Nothing Then
                If music_shomareh = 0 Then
                    payam_msgbox("بعد از انتخاب فولدر مورد نظر , سپس کلیک کنید")
                    music_list_new()
                Else
                    music_shomareh = 0
                    play_music()
                End If

                Return False
            End If
            media_1.Source = New Uri(kk, UriKind.RelativeOrAbsolute)
            ' Manual mode is needed for the Play, Pause and Stop calls to control the element.
            media_1.LoadedBehavior = System.Windows.Controls.MediaState.Manual

            If media_1.IsSealed = True Then

            End If
            media_1.Play()


        Catch ex As Exception

            payam_msgbox(ex.Message)
            Return False

        End Try


        Return True

    End Function

    ''' <summary>
    ''' Auto-advance when a track ends. It wraps to entry 0 when the next slot is empty, so the
    ''' folder loops without stopping.
    ''' </summary>
    Private Sub media_1_MediaEnded(sender As Object, e As RoutedEventArgs) Handles media_1.MediaEnded
        music_shomareh = music_shomareh + 1


        Dim kk As String = music_list(music_shomareh)
        If kk = Nothing Then
            music_shomareh = 0
            kk = music_list(music_shomareh)

        End If
        media_1.Source = New Uri(kk, UriKind.RelativeOrAbsolute)
        media_1.LoadedBehavior = System.Windows.Controls.MediaState.Manual
        media_1.Play()

    End Sub

    ''' <summary>
    ''' Reloads the list from the folder saved under main/music_folder, with "c:\" as the fallback.
    ''' Any failure is swallowed, so the list can be left cleared.
    ''' </summary>
    Private Sub music_list_add()
        music_shomareh = 0


        Dim file As System.IO.FileInfo
        Dim file_folder As String = ""
        Dim dir As System.IO.DirectoryInfo
        Dim jam As Integer
        Try
            ' Slots 0 to 100 are reset so entries from an earlier, larger folder do not linger
            ' after the new files.
            For j As Integer = 0 To 100
                music_list(j) = Nothing

            Next


            file_folder = read_Write_IniFile("main", "music_folder", "c:\", False)


            dir = New System.IO.DirectoryInfo(file_folder)
            Dim files() As IO.FileInfo
            files = dir.GetFiles("*.mp3")

            jam = 0
            ' Files are stored from slot 0 in GetFiles order, each as a full path made of the
            ' folder, a backslash and the file name.
            For Each file In files

                music_list(jam) = file_folder + "\" + file.Name

                jam = jam + 1
            Next

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Same loading as music_list_add, but the folder comes from open_folder() and is saved to the
    ''' same main/music_folder key first. Errors are shown to the user instead of being ignored.
    ''' </summary>
    Private Sub music_list_new()

        Dim file As System.IO.FileInfo
        Dim file_folder, fc As String
        Dim dir As System.IO.DirectoryInfo
        Dim jam As Integer
        Try

            For j As Integer = 0 To 100
                music_list(j) = Nothing

            Next

            music_shomareh = 0
            file_folder = open_folder()

            fc = read_Write_IniFile("main", "music_folder", file_folder, True)

            dir = New System.IO.DirectoryInfo(file_folder)
            Dim files() As IO.FileInfo
            files = dir.GetFiles("*.mp3")

            jam = 0
            For Each file In files

                music_list(jam) = file_folder + "\" + file.Name

                jam = jam + 1
            Next

        Catch ex As Exception

            payam_msgbox(ex.Message)

        End Try

    End Sub


    Private Sub media_play_Click(sender As Object, e As RoutedEventArgs) Handles media_play.Click



        play_music()

    End Sub

    Private Sub media_push_Click(sender As Object, e As RoutedEventArgs)
        Try

            media_1.LoadedBehavior = System.Windows.Controls.MediaState.Manual
            media_1.Pause()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub media_stop_Click(sender As Object, e As RoutedEventArgs) Handles media_stop.Click
        Try

            media_1.LoadedBehavior = System.Windows.Controls.MediaState.Manual
            media_1.Stop()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub media_open_Click(sender As Object, e As RoutedEventArgs) Handles media_open.Click

        music_list_new()

    End Sub

    ''' <summary>
    ''' Next track: stops the current one and advances. If that passes the last file, play_music
    ''' wraps to the first.
    ''' </summary>
    Private Sub media_badi_Click(sender As Object, e As RoutedEventArgs) Handles media_badi.Click
        Try


            media_1.Stop()
            music_shomareh = music_shomareh + 1


            play_music()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Previous track: from the first file the index goes to -1, and play_music clamps it to 0.
    ''' </summary>
    Private Sub media_ghabli_Click(sender As Object, e As RoutedEventArgs) Handles media_ghabli.Click
        Try


            media_1.Stop()
            music_shomareh = music_shomareh - 1


            play_music()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub label_font_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles label_font.MouseDown



        ' Clears the stored font in the options table, then applies Atuo3's font family to the
        ' window.
        sqlExecute("update options set  font_famili=''")
        Me.FontFamily = Atuo3.FontFamily


    End Sub


    Private Sub Touch_FrameReported(sender As Object, e As TouchFrameEventArgs)

        touch_ok = True

    End Sub

    ''' <summary>
    ''' The banner is 650 wide only when payam_welrarel is non-empty, and it also plays the error
    ''' sound then. Width 0 hides it. A payam_welrarel_noe of 1 gives red, any other value green.
    ''' </summary>
    Private Sub payam_daryafti()

        If payam_welrarel > "" Then

            payam.Width = "650"
        Else
            payam.Width = 0
        End If


        If payam_welrarel > "" Then
            play_error()
        End If


        If payam_welrarel_noe = 1 Then

            Dim xx = New System.Windows.Media.SolidColorBrush
            xx.Color = Colors.Red
            payam.Background = xx
        Else

            Dim xx = New System.Windows.Media.SolidColorBrush
            xx.Color = Colors.Green
            payam.Background = xx
        End If

        payam.Content = payam_welrarel

    End Sub

    ''' <summary>
    ''' Sizes and centres the window at size_safhe percent of the primary screen, captured once on
    ''' the first call. Example: on 1920x1080 at 80, the window is 1536x864 at left 192, top 108.
    ''' </summary>
    Private Sub Taghir_size_safeh()

        Dim mali, rati As Double
        Dim khali_mali As Double
        Dim khali_rati As Double
        Dim old_win_w = 1620
        Dim old_win_h = 920

        Try
            If start_size = True Then

                win_size_Width = SystemParameters.PrimaryScreenWidth
                win_size_Height = SystemParameters.PrimaryScreenHeight
                start_size = False

            End If

            mali = size_safhe / 100 * win_size_Width
            rati = size_safhe / 100 * win_size_Height

            ' Setting the minimum equal to the maximum locks the window at the computed size.
            Me.MaxWidth = mali
            Me.MaxHeight = rati
            Me.MinWidth = mali
            Me.MinHeight = rati

            ' Offsets and scale factors are taken against a 1620x920 reference layout. At 1536
            ' wide the margin is -84 and the width ratio is about 0.948.
            khali_mali = mali - (old_win_w)
            khali_rati = rati - old_win_h

            Dim khali_rati_ratio As Double = mali / old_win_w
            Dim khali_rati_rati As Double = rati / old_win_h


            label_size.Margin = New Thickness(0, 0, khali_mali, khali_rati)
            label_size.Width = khali_rati_ratio
            label_size.Height = khali_rati_rati
            Me.WindowState = System.Windows.WindowState.Normal
            Me.Left = (win_size_Width - mali) / 2
            Me.Top = (win_size_Height - rati) / 2
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Grows the window by 5 percentage points, capped at 100, saves the value and resizes. From 95
    ''' it becomes 100, and at 100 it stays there.
    ''' </summary>
    Private Sub image_mosbat_size_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_mosbat_size.MouseDown

        Dim xx As String
        size_safhe += 5
        If size_safhe > 100 Then
            size_safhe = 100
        End If
        xx = read_Write_IniFile("main", "size_safhe", size_safhe, True)


        Taghir_size_safeh()

    End Sub

    ''' <summary>
    ''' Shrinks by 5 points with a floor of 50, so 52 becomes 50. The value is saved before
    ''' resizing.
    ''' </summary>
    Private Sub image_manfi_size_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_manfi_size.MouseDown

        Dim xx As String
        size_safhe -= 5
        If size_safhe < 50 Then
            size_safhe = 50
        End If
        xx = read_Write_IniFile("main", "size_safhe", size_safhe, True)

        Taghir_size_safeh()

    End Sub


    ''' <summary>
    ''' Saves the sell rate under arz/frosh when the editor loses focus, then copies it into
    ''' arz_frosh for use elsewhere.
    ''' </summary>
    Private Sub arz_frosh_LostFocus(sender As Object, e As RoutedEventArgs) Handles text_arz_frosh.LostFocus
        Dim xx As String

        xx = read_Write_IniFile("arz", "frosh", text_arz_frosh.EditValue, True)
        arz_frosh = text_arz_frosh.EditValue
    End Sub

    ''' <summary>
    ''' Same handling for the buy rate, under arz/kharid and arz_kharid.
    ''' </summary>
    Private Sub arz_kharid_LostFocus(sender As Object, e As RoutedEventArgs) Handles text_arz_kharid.LostFocus
        Dim xx As String

        xx = read_Write_IniFile("arz", "kharid", text_arz_kharid.EditValue, True)
        arz_kharid = text_arz_kharid.EditValue
    End Sub

    ''' <summary>
    ''' Sets a fixed caption on wind_nemoneh_box.
    ''' </summary>
    Private Sub image_control_frosh_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_control_frosh.MouseDown
        wind_nemoneh_box.Text = "کنترل فروش"
    End Sub
End Class
