' Part of the main window: it turns shortcut calls and image clicks into form names for
' view_form_select, shows a loaded user control in the _main_form frame, and keeps a date and time
' caption. It also writes font and theme choices to the database and keeps five price editors in
' step. The price handlers share arzesh_roz_tala, mazaneh_tala_frosh and the counter chang.
' Whichever editor the user edits recomputes the others from arzesh_roz_tala, and chang keeps the
' other editors' change handlers from doing the same work while their text is rewritten.
Imports System.Data.SqlClient
Imports DevExpress.Xpf
Imports DevExpress
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.WindowsUI
Imports DevExpress.Xpf.Navigation
Imports System.Windows
Imports System.Windows.Media.Effects
Imports System.ComponentModel
Imports System.Windows.Controls
Imports DevExpress.Xpf.Editors
Imports System.Windows.Input
Imports DevExpress.Xpf.Editors.Settings


Partial Public Class Sharik_MainWindows
    Inherits System.Windows.Window

    ''' <summary>
    ''' Each shortcut sets the shared _name_form before calling view_form_select, so the selection
    ''' sees the current form name; all three pass 1 as the second argument.
    ''' </summary>
    Private Sub kharid_form()
        _name_form = "خرید"
        view_form_select(_name_form, 1)
    End Sub
    Private Sub marjoe_form()
        _name_form = "مرجوعی فروش"
        view_form_select(_name_form, 1)
    End Sub
    Private Sub frosh_form()
        _name_form = "فروش"
        view_form_select(_name_form, 1)
    End Sub
    ''' <summary>
    ''' Places form_loading in the _main_form frame. The main panel and main_form are hidden, the
    ''' menu flag is cleared and the slide animation is set, and only then are Content and
    ''' visibility changed. An exception goes to msgbox1 and does not propagate.
    ''' </summary>
    Private Sub ejra_form(form_loading As UserControl, typ As Integer)

        Try
            Dim wind As New WaitWind
            Dim wind_nemoneh As Win_Nemoneh

            If typ = 30 Then
                Dim new_nemoneh = New Win_Nemoneh()
                new_nemoneh.user_control = form_loading
                wind_nemoneh = new_nemoneh
            Else
                start_page = False

                If start_page = True Then
                    start_page = False
                    _main_form.Visibility = Windows.Visibility.Hidden
                Else
                    ' A handler is attached on each call, so pak_hafezeh_form runs when this form is unloaded
                    ' from the frame.
                    AddHandler form_loading.Unloaded, AddressOf pak_hafezeh_form

                    _main.Visibility = Windows.Visibility.Hidden
                    menu_namayesh = False

                    main_form.Visibility = System.Windows.Visibility.Hidden
                    ' The animation type is assigned before Content is replaced, so the new
                    ' content is shown with slid_form.
                    _main_form.AnimationType = slid_form

                    _main_form.Content = form_loading
                    _main_form.Visibility = Windows.Visibility.Visible
                End If


            End If

        Catch ex As Exception
            msgbox1("مشکل در اجرای برنامه  " & ex.Message, "", 1)
        End Try
    End Sub
    ''' <summary>
    ''' Formats one DateTime snapshot three ways, so the label and the caption always come from the
    ''' same instant.
    ''' </summary>
    Private Sub _time1()
        Dim tar_eem As DateTime = DateTime.Now


        _time.Content = tim.t_f_tarikh(tar_eem) & "    " & tim.t_f_shanbeh(tar_eem) & "     " & tim.t_f_tarikh_time(tar_eem)
        ' The caption keeps only the first five characters of the time string, while the _time
        ' label shows it in full.
        LayoutPanel_time.Caption = tim.t_f_tarikh(tar_eem) & "    " & tim.t_f_shanbeh(tar_eem) & "     " & Mid(tim.t_f_tarikh_time(tar_eem), 1, 5)

        ' When those five characters read "24:00", the user is told a new day has started,
        ' namayesh_menu_asli runs, and tarikh_roz is reloaded from the current date.
        If Mid(tim.t_f_tarikh_time(tar_eem), 1, 5) = "24:00" Then
            payam_msgbox("شروع روز جدید ..لطفا با توجه تاریخ روز جدید اسناد را وارد کنید")
            Call namayesh_menu_asli()
            tarikh_roz = tim.t_f_tarikh(Now())

        End If

    End Sub
    ''' <summary>
    ''' The clock text is refreshed on each size change of this panel. Errors are shown with the
    ''' suffix "3", so they can be told apart from the other handlers' suffixes "5" and "6".
    ''' </summary>
    Private Sub LayoutPanel_time_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles LayoutPanel_time.SizeChanged
        Try
            _time1()
        Catch ex As Exception
            payam_msgbox(ex.Message & "3")
        End Try
    End Sub
    Private Sub fontEdit_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles fontEdit.EditValueChanged
        Try
            ' The family's Source name goes into the options table with single quotes doubled
            ' inside the SQL literal. If sqlExecute throws, the catch is reached before the font
            ' is applied to the window or kept in _font_famili.
            sqlExecute("update options set font_famili='" & CType(fontEdit.SelectedItem, System.Windows.Media.FontFamily).Source.ToString.Replace("'", "''") & "'")
            Me.FontFamily = CType(fontEdit.SelectedItem, System.Windows.Media.FontFamily)

            _font_famili = CType(fontEdit.SelectedItem, System.Windows.Media.FontFamily).Source.ToString

        Catch ex As Exception
            payam_msgbox(ex.Message & "5")
        End Try

    End Sub
    Private Sub combobox_size_font_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles combobox_size_font.SelectionChanged
        Try

            ' The size is written to the database first. A non-numeric item content then throws on
            ' the Convert.ToInt32 below, leaving the stored value changed but the window font
            ' unchanged.
            sqlExecute("update options set font_size='" & CType(combobox_size_font.SelectedValue, ComboBoxItem).Content.ToString.Replace("'", "''") & "'")
            Me.FontSize = Convert.ToInt32(DirectCast(CType(combobox_size_font.SelectedItem, ComboBoxItem).Content, String))
            _font_size = CType(combobox_size_font.SelectedValue, ComboBoxItem).Content.ToString
            Me.FontSize = CDbl(_font_size)
            ' The size is also saved to the ini file, under section "main" and key "font".
            Dim order As String = read_Write_IniFile("main", "font", _font_size, True)
        Catch ex As Exception
            payam_msgbox(ex.Message & "6")
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches on the Name of the clicked Image taken from e.Source. Names that are not listed
    ''' fall through, and only the focus flag is set.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        Try
            Dim itm As String = CType(e.Source, System.Windows.Controls.Image).Name.ToString
            Select Case itm
                Case "image_frosh"
                    _name_form = "فروش"
                    view_form_select(_name_form, 1)

                Case "image_kharid"
                    _name_form = "خرید"
                    view_form_select(_name_form, 1)
                Case "image_daryaft"
                    _name_form = "دریافت ها"
                    view_form_select(_name_form, 1)
                Case "image_pardakht"
                    _name_form = "پرداخت ها"
                    view_form_select(_name_form, 1)
                Case "image_kala"
                    _name_form = "تعریف کالا"
                    view_form_select(_name_form, 1)


                Case "image_motalebat_ril"
                    ' The two debtor messages differ: the rial version takes noe_hesabdari, the
                    ' other takes no argument.
                    Call payam_kod_bedehkaran_ril(noe_hesabdari)
                Case "image_motalebat_tala"
                    Call payam_kod_bedehkaran_tala()
                Case "image_sorat_hesab"
                    ' This case only sets the text of wind_nemoneh_box and opens no form itself.
                    wind_nemoneh_box.Text = "صورت حساب"
                Case "image_ashkhas"
                    _name_form = "اطلاعات اولیه اشخاص و شرکتها"
                    view_form_select(_name_form, 1)

                Case "image_bargasht_frosh"
                    _name_form = "مرجوعی فروش"
                    view_form_select(_name_form, 1)
                Case "image_keybord"

                    Try

                        ' Starts the Windows on-screen keyboard. Any failure to launch it is
                        ' ignored.
                        System.Diagnostics.Process.Start("osk.exe")

                    Catch ex As Exception

                    End Try
                Case "image_barkod"

                    _name_form = "قیمت گذاری فروش"
                    view_form_select(_name_form, 1)
            End Select


            LayoutPanel_itemha.FocusContentOnActivating = True

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The first entry raises chang to 1. Any EditValueChanging raised by the Text assignments
    ''' below finds chang above 1 and returns, so only this handler computes. Every exit path below
    ''' resets chang to 0.
    ''' </summary>
    Private Sub tala18_EditValueChanging(sender As Object, e As EditValueChangingEventArgs) Handles tala18.EditValueChanging
        chang = chang + 1
        If chang > 1 Then Exit Sub
        Try
            Dim r As Int64 = Convert.ToInt64(e.NewValue)
            arzesh_roz_tala = Convert.ToInt32(r)

            ' Example: tala18 = 1,000,000 gives mazaneh 4,331,520 and tala17 = 1,000,000 / 750 *
            ' 705 = 940,000.
            mazaneh_tala_frosh = CDbl(arzesh_roz_tala) * 4.33152
            mazaneh.Text = Convert.ToString(Convert.ToInt64(CDbl(arzesh_roz_tala) * 4.33152))
            tala17.Text = Convert.ToString(Convert.ToInt64(CDbl(arzesh_roz_tala) / 750 * 705))

            ' Blank or zero fields are normalised to "0" so the Convert.ToInt32 calls below do not
            ' fail on empty text.
            If LTrim(dolar.Text) = "" Or LTrim(dolar.Text) = "0" Then dolar.Text = "0"
            If LTrim(ons_tala.Text) = "" Or LTrim(ons_tala.Text) = "0" Then ons_tala.Text = "0"

            ' An ounce value above 1000 takes priority: the dollar value is derived and the
            ' handler returns before the tooltip is updated. Example: 4,331,520 / 2000 * 9.5742 ≈
            ' 20,735.
            If Convert.ToInt32(CStr(ons_tala.Text)) > 1000 Then
                dolar.Text = Convert.ToInt64(((Convert.ToInt32(mazaneh.Text) / Convert.ToInt32(ons_tala.Text) * 9.5742))).ToString
                chang = 0
                Exit Sub
            End If

            ' Otherwise a positive dollar value derives the ounce by the same formula; if both are
            ' 0, neither changes.
            If Convert.ToInt32(CStr(dolar.Text)) > 0 Then
                ons_tala.Text = Convert.ToInt64(((Convert.ToInt32(mazaneh.Text) / Convert.ToInt32(dolar.Text) * 9.5742))).ToString
            End If
            ' The tooltip figure for arzesh_roz_tala = 1,000,000 is 1,000,000 / 750 * 900 * 8.133
            ' = 9,759,600, shown with thousands separators.
            sekeh_tamam.ToolTip = "قیمت واقعی سکه تمام بر اساس نرخ دلار و قیمت یک اونس طلا برابر  " & String.Format("{0:N0}", arzesh_roz_tala / 750 * 900 * 8.133) & " ریال  است ."
        Catch ex As Exception
            ' Conversion errors are dropped silently, and editors already rewritten keep their new
            ' text.
            chang = 0
        End Try
        chang = 0

    End Sub

    ''' <summary>
    ''' Mirrors the tala18 handler but starts from the inverse ratio, e.g. 940,000 / 705 * 750 =
    ''' 1,000,000 for arzesh_roz_tala.
    ''' </summary>
    Private Sub tala17_EditValueChanging(sender As Object, e As EditValueChangingEventArgs) Handles tala17.EditValueChanging
        chang = chang + 1
        If chang > 1 Then Exit Sub
        Try

            Dim r As Double = Convert.ToInt64(e.NewValue) / 705 * 750
            arzesh_roz_tala = Convert.ToInt32(r)

            mazaneh_tala_frosh = CDbl(arzesh_roz_tala) * 4.33152
            mazaneh.Text = Convert.ToString(Convert.ToInt64(CDbl(arzesh_roz_tala) * 4.33152))
            tala18.Text = Convert.ToString(arzesh_roz_tala)

            If LTrim(dolar.Text) = "" Or LTrim(dolar.Text) = "0" Then dolar.Text = "0"
            If LTrim(ons_tala.Text) = "" Or LTrim(ons_tala.Text) = "0" Then ons_tala.Text = "0"



            If Convert.ToInt32(CStr(ons_tala.Text)) > 1000 Then
                dolar.Text = Convert.ToInt64(((Convert.ToInt32(mazaneh.Text) / Convert.ToInt32(ons_tala.Text) * 9.5742))).ToString
                chang = 0
                Exit Sub
            End If

            If Convert.ToInt32(CStr(dolar.Text)) > 0 Then
                ons_tala.Text = Convert.ToInt64(((Convert.ToInt32(mazaneh.Text) / Convert.ToInt32(dolar.Text) * 9.5742))).ToString
            End If
            sekeh_tamam.ToolTip = "قیمت واقعی سکه تمام بر اساس نرخ دلار و قیمت یک اونس طلا برابر  " & String.Format("{0:N0}", arzesh_roz_tala / 750 * 900 * 8.133) & " ریال  است ."
        Catch ex As Exception
            chang = 0
        End Try
        chang = 0

    End Sub

    Private Sub mazaneh_EditValueChanging(sender As Object, e As EditValueChangingEventArgs) Handles mazaneh.EditValueChanging
        chang = chang + 1
        If chang > 1 Then Exit Sub
        Try
            Dim rooz As Double = Convert.ToInt64(e.NewValue) / 4.33152
            ' mazaneh_tala_frosh keeps the typed value unrounded, while arzesh_roz_tala is the
            ' typed value divided by 4.33152 and rounded to an integer.
            mazaneh_tala_frosh = CDbl(e.NewValue)
            arzesh_roz_tala = Convert.ToInt32(rooz)

            tala17.Text = Convert.ToString(Convert.ToInt64(CDbl(arzesh_roz_tala) / 750 * 705))
            tala18.Text = Convert.ToString(arzesh_roz_tala)

            If LTrim(dolar.Text) = "" Or LTrim(dolar.Text) = "0" Then dolar.Text = "0"
            If LTrim(ons_tala.Text) = "" Or LTrim(ons_tala.Text) = "0" Then ons_tala.Text = "0"

            If Convert.ToInt32(CStr(ons_tala.Text)) > 1000 Then
                ' The new value comes from e.NewValue because this editor is the one being
                ' changed, not from mazaneh.Text as in the other handlers.
                dolar.Text = Convert.ToInt64(((Convert.ToInt64(e.NewValue) / Convert.ToInt32(ons_tala.Text) * 9.5742))).ToString
                chang = 0
                Exit Sub
            End If

            If Convert.ToInt32(CStr(dolar.Text)) > 0 Then
                ons_tala.Text = Convert.ToInt64(((Convert.ToInt64(e.NewValue) / Convert.ToInt32(dolar.Text) * 9.5742))).ToString
            End If
            sekeh_tamam.ToolTip = "قیمت واقعی سکه تمام بر اساس نرخ دلار و قیمت یک اونس طلا برابر  " & String.Format("{0:N0}", arzesh_roz_tala / 750 * 900 * 8.133) & " ریال  است ."
        Catch ex As Exception
            chang = 0
        End Try
        chang = 0

    End Sub

    ''' <summary>
    ''' Needs a nonzero dollar value; without one, the guard is reset and nothing is computed.
    ''' </summary>
    Private Sub ons_tala_EditValueChanging(sender As Object, e As EditValueChangingEventArgs) Handles ons_tala.EditValueChanging
        chang = chang + 1
        If chang > 1 Then Exit Sub
        If num(dolar.Text) = 0 Then
            chang = 0
            Exit Sub
        End If
        Try
            ' Ounce times dollar rate is divided by 9.5742 and then by 4.33152 to reach the 18k
            ' gram price. The mithqal is then rebuilt from that rounded 18k value.
            Dim rooz As Double = Convert.ToInt64(e.NewValue) * Convert.ToInt64(dolar.Text)

            Dim Ray As Double = CDbl(rooz) / 9.5742
            Dim rial As Double = (CDbl(Ray) / 4.33152)
            arzesh_roz_tala = Convert.ToInt32(rial)

            mazaneh.Text = Convert.ToString(Convert.ToInt64(CDbl(arzesh_roz_tala) * 4.33152))
            ' mazaneh_tala_frosh is read back from the editor after its text is set, so it holds
            ' the rounded figure.
            mazaneh_tala_frosh = CDbl(mazaneh.EditValue)


            tala17.Text = Convert.ToString(Convert.ToInt64(CDbl(arzesh_roz_tala) / 750 * 705))
            tala18.Text = Convert.ToString(arzesh_roz_tala)
            sekeh_tamam.ToolTip = "قیمت واقعی سکه تمام بر اساس نرخ دلار و قیمت یک اونس طلا برابر  " & String.Format("{0:N0}", arzesh_roz_tala / 750 * 900 * 8.133) & " ریال  است ."
        Catch ex As Exception
            chang = 0
        End Try

        chang = 0
    End Sub

    ''' <summary>
    ''' Needs a nonzero ounce value; without one, the guard is reset and nothing is computed.
    ''' </summary>
    Private Sub dolar_EditValueChanging(sender As Object, e As EditValueChangingEventArgs) Handles dolar.EditValueChanging
        chang = chang + 1
        If chang > 1 Then Exit Sub
        If num(ons_tala.Text) = 0 Then
            chang = 0
            Exit Sub
        End If
        Try

            ' Example: dollar 20,000 and ounce 2000 give 40,000,000 / 4.608 ≈ 8,680,556, then /
            ' 9.5742 ≈ 906,661, then / 705 * 750 ≈ 964,530 for arzesh_roz_tala.
            Dim aaa As Double = Convert.ToInt64(e.NewValue) * Convert.ToInt64(ons_tala.Text)

            Dim roozf As Double = aaa / 4.608

            Dim ray As Double = roozf / 9.5742
            Dim bb As Double = ray / 705 * 750
            arzesh_roz_tala = Convert.ToInt32(bb)

            mazaneh.Text = Convert.ToString(Convert.ToInt64(arzesh_roz_tala * 4.33152))
            mazaneh_tala_frosh = CDbl(mazaneh.EditValue)


            tala17.Text = Convert.ToString(Convert.ToInt64(CDbl(arzesh_roz_tala) / 750 * 705))
            tala18.Text = Convert.ToString(arzesh_roz_tala)
            sekeh_tamam.ToolTip = "قیمت واقعی سکه تمام بر اساس نرخ دلار و قیمت یک اونس طلا برابر  " & String.Format("{0:N0}", arzesh_roz_tala / 750 * 900 * 8.133) & " ریال  است ."
        Catch ex As Exception
            chang = 0
        End Try

        chang = 0

    End Sub

    ''' <summary>
    ''' Stores the chosen theme name in the Style column of the current user's acc_user row. An
    ''' empty name skips the update, and any exception is swallowed.
    ''' </summary>
    Private Sub _themes_SelectedIndexChanged(sender As Object, e As RoutedEventArgs) Handles ComboBox_themes.SelectedIndexChanged

        Try
            Dim int As String = ComboBox_themes.SelectedItem.ToString

            If int = "" Then Exit Sub
            Dim order As String = "update acc_user set Style='" & int.Replace("'", "''") & "'     where  id ='" & CStr(id_user).Replace("'", "''") & "'"
            sqlExecute(order)
        Catch ex As Exception

        End Try

    End Sub


End Class
