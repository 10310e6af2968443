' Implements the main window's keyboard shortcuts, a typed-word buffer, the Escape-back
' navigation, hidden commands typed into a password field, a bulk data wipe, screen sizing, gold
' price persistence and context-menu routing. Three key handlers share state: PreviewKeyDown sets
' old_key and _Escape, PreviewTextInput fills _kalameh, and PreviewKeyUp acts on _Escape.
' fontEdit_KeyDown leads to insert_Encoding and delete_all_record, which read the password held by
' super_vayzer(1). One insert_Encoding command sets bazsazi, and a later registration run reads it
' to pick where the serial file goes. Menu clicks pass a numeric code, taken from the item's name,
' to form_Mouseright_click, which opens the matching form.
Imports System.Data.SqlClient
Imports DevExpress.Xpf.PivotGrid
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports System.Text
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Imports System.Xml.Serialization
Imports SabteAhvalLibrary
Imports DevExpress.Xpf.Core
Imports System.ServiceProcess
Imports System.Management
Imports POS_PC

Partial Public Class Sharik_MainWindows
    Inherits System.Windows.Window

    ''' <summary>
    ''' Handles keys in two stages: Ctrl shortcuts decided by the previously pressed key, then plain
    ''' function keys for every press. Any exception is shown through payam_msgbox instead of being
    ''' raised.
    ''' </summary>
    Private Sub Sharik_MainWindows_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        Try
            ' In WPF's Key enumeration the values 34 through 43 are D0 through D9, so top-row
            ' digit keys leave here before the click sound and before old_key is updated.
            If e.Key > 33 And e.Key < 44 Then Exit Sub
            play_klid()

            ' Ctrl is detected from old_key, not from the modifier state, so only the key pressed
            ' right after Ctrl counts; holding Ctrl and pressing C then O opens only the first
            ' form, because old_key has become C.
            If old_key = Key.RightCtrl Or old_key = Key.LeftCtrl Then
                Select Case e.Key
                    Case Key.C
                        _name_form = "فروش"
                        view_form_select(_name_form, 1)
                    Case Key.C
                        Dim frm As New mashin_hesab
                    Case Key.T
                    Case Key.O
                        _name_form = "خرید"
                        view_form_select(_name_form, 1)
                    Case Key.D
                        _name_form = "دریافت ها"
                        view_form_select(_name_form, 1)
                    Case Key.E
                        _name_form = "پرداخت ها"
                        view_form_select(_name_form, 1)
                    Case Key.A
                        _name_form = ("اطلاعات اولیه اشخاص و شرکتها")
                        view_form_select(_name_form, 1)
                    Case Key.K
                        _name_form = ("تعریف کالا")
                        view_form_select(_name_form, 1)
                    Case Key.M
                        _name_form = ("مدل های چاپ فاکتور فروش")
                        view_form_select(_name_form, 1)
                    Case Key.X
                        dectop()
                    Case Key.Z
                        ' The first argument after the text is 4, and only a result of 6 (Yes in
                        ' VB's MsgBoxResult numbering) sends the mail.
                        If msgbox_hazf("آیا مایلید تنظیمات کامپیوتر جهت تهیه قفل نرم افزاری به ایمیل آقای نمونه ارسال شود ؟", 4, "ارسال ایمیل") = 6 Then
                            Dim th = Send_Email_to_lanvatro()
                        End If
                    Case Key.N
                        _name_form = ("دفاتر حساب")
                        view_form_select(_name_form, 1)
                    Case Key.H
                        _name_form = ("اسناد حسابداری")
                        view_form_select(_name_form, 1)
                    Case Key.L
                        view_form_select("تبادلات طلا با ریال", 1)
                    Case 50 And noe_hesabdari = 0
                        view_form_select("قطعی کردن طلای شرطی", 1)
                    Case Key.S
                        view_form_select("سایر دریافت ها و پرداختها", 1)
                    Case Key.Y
                        Dim frm As New yaddasht
                        Uid_select = ""
                    Case 75 Or e.Key = Key.D1
                        Dim tac = payam_kod_bedehkaran_ril(0)
                    Case 76 Or e.Key = Key.D2
                        Dim ftr1 = payam_kod_bedehkaran_tala()
                    Case 77 Or e.Key = Key.D3
                        Dim frm1 As New vrod_tahadat_ril
                    Case 78 Or e.Key = Key.D4
                        ' A string compared with > "" is true only when non-empty, so an account
                        ' code opens aghsati for that account; otherwise the statement window
                        ' title is set, as F6 does.
                        If kode_hesab_daftar > "" Then
                            Dim frm As New aghsati(kode_hesab_daftar)

                        Else
                            wind_nemoneh_box.Text = "صورت حساب"

                        End If
                    Case Key.E
                        view_form_select("تعریف حسابها و هزینه های تفصیلی", 1)
                End Select
            End If
            ' This second Select runs for every key, including one already handled as a Ctrl
            ' shortcut above.
            Select Case e.Key
                Case Key.F1

                    Dim fr As New Win_help
                    fr.name_form = name_form_ejra
                    fr.Show()

                Case Key.F2
                    ' Cycles through 0 to 3: from 3 the value becomes 4 and is reset to 0, and the
                    ' combo box index follows, so it needs at least four items.
                    size_font += 1
                    If size_font > 3 Then
                        size_font = 0
                    End If
                    combobox_size_font.SelectedIndex = size_font
                Case Key.F4
                    Dim Frm As New chart_manabeh
                    ' The exit image's MouseDown is wired to ejra_form_Controls before ejra_form
                    ' shows the chart form.
                    AddHandler Frm.image_exit.MouseDown, AddressOf ejra_form_Controls

                    ejra_form(Frm, 1)
                Case 94 And noe_hesabdari = 0
                    Dim frm_tala As New sorat_tala
                    frm_tala.Show()

                Case Key.F6
                    wind_nemoneh_box.Text = "صورت حساب"
                    Uid_select = ""
                Case Key.F7
                    ' sal_mali is offered as the default; an empty answer cancels the change.
                    Dim so_mali = inputbox_payam("تغییر سال مالی", "سال مالی را انتخاب کنید", sal_mali)
                    If so_mali <> "" Then

                        ' Single quotes are doubled so the year cannot end the SQL literal early;
                        ' only the row whose id equals id_user is changed.
                        Dim sql1 As String = "update acc_user set user_sal_change='" & Replace(CStr(so_mali), "'", "''") & "'    where  id ='" & id_user & "'"
                        takdata_execute_table.sqlExecute(sql1)
                        ' The database is written first, then the global year, so taein_sal and
                        ' taghir_sale_mali run with the new year already set.
                        sal_mali = so_mali
                        taein_sal()
                        main_form.sal_mali_chang = so_mali
                        taghir_sale_mali()
                        msgbox1("سال مالی به سال " & so_mali & "  تغییر کرد ", "", 0)

                    End If

                Case Key.F3
                    jostejo_show()
                Case Key.Escape
                    ' Escape only raises a flag here; PreviewKeyUp and PreviewTextInput perform
                    ' the actual action.
                    _Escape = True
                Case Key.F11
                    _efect()
                    ' F11 reopens old_form with 0 as the second argument, where the shortcuts
                    ' above pass 1.
                    view_form_select(old_form, 0)
                Case Key.Enter
                    ' Enter empties the typed-word buffer.
                    _kalameh = ""
            End Select
            ' Stored after both Selects so the next keydown sees this key; an exception skips it
            ' and leaves the earlier key in place.
            old_key = e.Key
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' On release after Escape, resets the current form title and the buffer, then steps _main back
    ''' at most three pages; each CanGoBack check keeps a shorter history from throwing.
    ''' </summary>
    Private Sub Sharik_MainWindows_PreviewKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyUp
        If _Escape Then
            name_form_ejra = "منوی اصلی"
            _Escape = False
            _kalameh = ""
            If _main.CanGoBack Then _main.GoBack()
            If _main.CanGoBack Then _main.GoBack()
            If _main.CanGoBack Then _main.GoBack()

        End If

    End Sub

    ''' <summary>
    ''' Builds _kalameh from typed characters; with Escape pending and an empty buffer it shows the
    ''' main menu instead.
    ''' </summary>
    Private Sub Sharik_MainWindows_PreviewTextInput(ByVal sender As System.Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles Me.PreviewTextInput
        Try

            If _Escape Then
                ' LTrim(RTrim()) makes a buffer of only spaces count as empty.
                If LTrim(RTrim(_kalameh)) = "" Then
                    _Escape = False
                    _kalameh = ""
                    namayesh_menu_asli()
                End If
            Else
                ' Characters 27 and 13 (Esc and carriage return) are not appended; Asc on empty
                ' text throws, which the empty Catch swallows.
                If Asc(e.Text) = 27 Or Asc(e.Text) = 13 Then
                Else

                    _kalameh = LTrim(RTrim(_kalameh)) & e.Text
                End If
            End If

        Catch ex As Exception

        End Try
        ' Outside the Try, so the flag is cleared after every text input, even one that failed.
        _Escape = False
    End Sub


    ''' <summary>
    ''' Runs hidden commands chosen by the password from super_vayzer(1), copied into
    ''' _PasswordBoxEdit first. Prefixes are checked in order at lengths 4, 5, 6 and 10, and
    ''' anything else falls through to registration.
    ''' </summary>
    Public Sub insert_Encoding()
        Dim noe_hesab As String
        Dim sql As String
        Dim _pass = New super_vayzer(1)
        _PasswordBoxEdit.Password = _pass.pass__user
        ' Flips options.item between "0" and "1", with a missing row read as "1": a read of "1"
        ' writes "0" and the gold message, anything else writes "1". noe_hesabdari is reloaded,
        ' then End stops the process at once, so the user must start again.
        If Mid(_PasswordBoxEdit.Password.ToString, 1, 4) = "فشمش" Or Mid(_PasswordBoxEdit.Password.ToString, 1, 4) = "tala" Then
            takdata_execute_table.sqlExecute("update options set kod_sayer1='0'")
            Dim noe_hesab1 As String = takdata_execute_table.tak_Data("select isnull((select top(1) item FROM options),'1')")
            If noe_hesab1 = "1" Then noe_hesab = "0" Else noe_hesab = "1"
            sql = "update options set item='" & noe_hesab & "'"
            takdata_execute_table.sqlExecute(sql)
            If noe_hesab = "0" Then payam_msgbox("کاربری سیستم  به حسابداری طلا تغییر کرد . از سیستم خارج شوید و مجددا وارد شوید")
            If noe_hesab = "1" Then payam_msgbox("کاربری سیستم به حسابداری فروشگاهی تغییر کرد . از سیستم خارج شوید و مجددا وارد شوید")
            noe_hesabdari = Convert.ToInt32(takdata_execute_table.tak_Data("select isnull((select top(1) item FROM options),'1')"))

            End

        Else
            ' Forces item to '1' and kod_sayer1 to '1', then ends the process the same way.
            If Mid(_PasswordBoxEdit.Password.ToString, 1, 5) = "فخمهی" Or Mid(_PasswordBoxEdit.Password.ToString, 1, 5) = "tolid" Then
                Dim sql1 As String = "update options set item='1'"
                takdata_execute_table.sqlExecute(sql1)
                takdata_execute_table.sqlExecute("update options set kod_sayer1='1'")
                payam_msgbox("کاربری سیستم  به حسابداری تولید تغییر کرد . از سیستم خارج شوید و مجددا وارد شوید")
                noe_hesabdari = 1

                End

            Else
                ' Flips only kod_sayer1, with a missing value read as '0', so the first use writes
                ' '1'; the program keeps running.
                If Mid(_PasswordBoxEdit.Password.ToString, 1, 6) = "sayer1" Then
                    Dim noe_hesab1 As String = takdata_execute_table.tak_Data("select isnull((select top(1) kod_sayer1 FROM options),'0')")
                    If noe_hesab1 = "1" Then
                        noe_hesab = "0"
                    Else
                        noe_hesab = "1"
                    End If
                    Dim sql1 As String = "update options set kod_sayer1='" & noe_hesab & "'"
                    takdata_execute_table.sqlExecute(sql1)
                    If noe_hesab = "0" Then payam_msgbox("قسمت مصرف در پروژه ها حذف شد  ")
                    If noe_hesab = "1" Then payam_msgbox("قسمت مصرف در پروژه ها فعال شد")

                Else
                    ' The ten-character prefix is compared with a string built at run time by
                    ' removing letters. A match sets bazsazi and resets the field's text, so no
                    ' registration happens on this call; the next registration run reads the flag.
                    If Mid(_PasswordBoxEdit.Password.ToString, 1, 10) = Replace("dsdakhdtgdhdofdl", "d", "") Then
                        bazsazi = True
                        _PasswordBoxEdit.Password = "رمز ورود"
                    Else
                        Try
                            ' Mid from position 5 takes everything after the first four
                            ' characters. That rest must equal My.Settings.elrivel, or
                            ' registration stops silently.
                            If Mid(_PasswordBoxEdit.Password.ToString, 5) <> My.Settings.elrivel Then Exit Sub

                            ' Queries WMI's Win32_DiskDrive. Each drive whose model lacks "USB"
                            ' overwrites Serial_str, so the last such drive listed wins, and with
                            ' none the serial stays empty.
                            Dim Data_obj As ManagementObjectSearcher, Info_objs As ManagementObject
                            Data_obj = New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
                            Dim Serial_str As String = ""
                            For Each Info_objs In Data_obj.Get()
                                If InStr(Info_objs("model").ToString(), "USB") = 0 Then
                                    Serial_str = Info_objs("SerialNumber").ToString()
                                End If
                            Next

                            ' With bazsazi set, the operator may replace the detected serial,
                            ' which is offered as the default.
                            If bazsazi = True Then Serial_str = inputbox_payam("تهیه فایل سریال جهت کاربران", "اطلاعات را وارد کنید", Serial_str)

                            Dim mycrypt As String = My.Settings.elrivel
                            ' The encryptor is keyed with the same settings value that the
                            ' password suffix had to match.
                            Dim instance5 As New elrivel(mycrypt)
                            Dim encrypted_str As String = instance5.EncryptData(Serial_str)


                            ' With bazsazi set, Serial.txt goes to the current directory and is
                            ' mailed on. Otherwise it goes under server_dir's DataModel folder,
                            ' and the program is marked active. WriteAllText with False overwrites
                            ' any earlier file.
                            If bazsazi = True Then
                                If msgbox_eslah("آیا مایلید قفل برنامه رجیستر شود ؟", 4, "رجیستر برنامه ") <> 6 Then Exit Sub
                                My.Computer.FileSystem.WriteAllText(CurDir() & "\Serial.txt", encrypted_str, False)
                                payam_msgbox("عملیات ساخت قفل جهت کاربران با موفقیت انجام شد")
                                Send_Email_to_karbaran_whith_ghofl()
                            Else
                                If msgbox_eslah("آیا مایلید برنامه رجیستر شود ؟", 4, "رجیستر برنامه ") <> 6 Then Exit Sub
                                My.Computer.FileSystem.WriteAllText(serverdir.server_dir() & "\DataModel\Serial.txt", encrypted_str, False)
                                payam_msgbox("عملیات قفل گذاری با موفقیت انجام شد")
                                main_form.label_nasb_kamel.Content = ""
                                active_program = True
                            End If

                            mycrypt = ""
                        Catch ex As Exception
                            payam_msgbox(ex.Message)

                        End Try

                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Key.System is what WPF reports for Alt combinations and F10; every branch calls english_read
    ''' before its action.
    ''' </summary>
    Private Sub fontEdit_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles fontEdit.KeyDown
        If e.Key = Key.System Then
            english_read()
            insert_Encoding()
        End If
        If e.Key = Key.F5 Then
            english_read()
            delete_all_record()
        End If


        If e.Key = Key.F12 Then
            english_read()
            Dim frma As New Window_j
            frma.Show()
        End If

    End Sub

    ''' <summary>
    ''' Runs only when pass__user equals a string built at run time and the user confirms with 6.
    ''' </summary>
    Private Sub delete_all_record()
        Dim _pass = New super_vayzer(1)
        If _pass.pass__user = Replace(Replace("kkjk6k3kk1d3dkd6ddk14kkddk9dAdkk", "d", ""), "k", "") Then
            If msgbox_hazf("آیا مایلید کل اطلاعات تمامی بانک ها در کل سالها حذف شود ؟", 4, "حذف کل اطلاعات ") <> 6 Then Exit Sub
            Try
                ' Delete failures are ignored; since the writer below opens in append mode, a file
                ' that could not be deleted would have the new script added to its end.
                File.Delete(CurDir() & "\DataModel\myfiledel.sql")
            Catch ex As Exception

            End Try
            Dim fstr1 As New StreamWriter(CurDir() & "\DataModel\myfiledel.sql", True)
            fstr1.Write(file_dll_read("delete_all_bank"))
            fstr1.Close()
            ' Splits the script into batches at lines exactly equal to "GO" and runs each batch
            ' separately, dropping blank lines; lines "DELETE A", "", "GO", "DELETE B" give the
            ' two batches "DELETE A" and "DELETE B".
            Dim Sqltext As New StringBuilder()
            Dim accessTrans As String = ""
            Dim sr As StreamReader
            sr = New StreamReader(CurDir() & "\DataModel\myfiledel.sql")
            Do
                Sqltext = New StringBuilder()
                Do
                    accessTrans = sr.ReadLine()
                    If accessTrans > "" And accessTrans <> "GO" Then
                        Sqltext.Append(accessTrans + vbCr + vbLf)
                    End If
                Loop Until accessTrans = "GO" Or sr.Peek() = -1
                If Sqltext.ToString > "" Then
                    Try
                        takdata_execute_table.sqlExecute(Sqltext.ToString)
                    Catch ex As SqlException
                        MessageBox.Show(ex.Message)
                    End Try

                End If
                Sqltext = Nothing
            Loop Until sr.Peek() = -1
            sr.Close()
            fstr1.Dispose()
            payam_msgbox("حذف اطلاعات بانکها با موفقیت انجام شد")
            fstr1.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Sizes label_size against a 1600 by 900 reference for one of three areas: the primary screen,
    ''' the virtual width minus the work area, or the whole virtual screen. Right and bottom margins
    ''' get the surplus pixels, width and height the scale ratio. A 1920 by 1080 primary screen
    ''' gives margins 320 and 180 and both sizes 1.2.
    ''' </summary>
    Private Sub theme_Screen()

        Dim width1 As Integer = 1600
        Dim height1 As Integer = 900
        Try
            noe_screen += 1
            ' Cycles 1, 2, 3 and back: 3 becomes 4 and is reset to 1; starting from 0, the first
            ' call picks 1.
            If noe_screen = 4 Then noe_screen = 1
            Dim x_left As Double = SystemParameters.PrimaryScreenWidth - width1
            Dim y_left As Double = SystemParameters.PrimaryScreenHeight - height1
            Dim x_left1 As Double = SystemParameters.PrimaryScreenWidth / width1
            Dim y_left1 As Double = SystemParameters.PrimaryScreenHeight / height1

            Dim x_right As Double = System.Windows.Forms.SystemInformation.VirtualScreen.Width - SystemParameters.WorkArea.Width - width1
            Dim y_right As Int32 = System.Windows.Forms.SystemInformation.VirtualScreen.Height - height1
            Dim x_right1 As Double = (System.Windows.Forms.SystemInformation.VirtualScreen.Width - SystemParameters.WorkArea.Width) / width1
            Dim y_right1 As Double = System.Windows.Forms.SystemInformation.VirtualScreen.Height / height1

            Dim x_light As Integer = System.Windows.Forms.SystemInformation.VirtualScreen.Width - width1
            Dim y_light As Integer = System.Windows.Forms.SystemInformation.VirtualScreen.Height - height1
            Dim x_light1 As Double = System.Windows.Forms.SystemInformation.VirtualScreen.Width / width1
            Dim y_light1 As Double = System.Windows.Forms.SystemInformation.VirtualScreen.Height / height1

            Dim primaryWidth = SystemParameters.PrimaryScreenWidth
            Dim primaryWorkingWidth = SystemParameters.WorkArea.Width
            Dim allWidth = System.Windows.Forms.SystemInformation.VirtualScreen.Width

            If noe_screen = 1 Then
                label_size.Margin = New System.Windows.Thickness(0, 0, x_left, y_left)
                label_size.Width = x_left1
                label_size.Height = y_left1
            End If
            If noe_screen = 2 Then
                label_size.Margin = New System.Windows.Thickness(0, 0, x_right, y_right)
                label_size.Width = x_right1
                label_size.Height = y_right1
            End If

            If noe_screen = 3 Then
                label_size.Margin = New System.Windows.Thickness(0, 0, x_light, y_light)
                label_size.Width = x_light1
                label_size.Height = y_light1
            End If

            ' Any exception in the sizing above exits before this line, so the theme is then not
            ' applied.
            DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName = ("Office2007Black")

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Saves the raw text on leaving the field, with quotes doubled and no numeric check.
    ''' </summary>
    Private Sub tala18_LostFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles tala18.LostFocus
        Dim sql = "update options set nerkh_tala18='" & Replace(tala18.Text, "'", "''") & "'"
        takdata_execute_table.sqlExecute(sql)
    End Sub
    Private Sub mazaneh_bazar_LostFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles mazaneh_bazar.LostFocus

        Dim sql1 As String
        sql1 = "update options set nerkh_mazaneh='" & Replace(mazaneh_bazar.Text, "'", "''") & "'"
        takdata_execute_table.sqlExecute(sql1)

        ' The same text is stored in options as typed, while the global gets the value converted
        ' by StoredProcedures.num.
        mazaneh_tala = StoredProcedures.num(mazaneh_bazar.Text)

        ' Computed in Double, for example 7050 / 705 = 10, then × 750 = 7500, then / 4.608 ≈
        ' 1627.6.
        arzesh_roz_tala_kharid = mazaneh_tala / 705 * 750 / 4.608
    End Sub

    Private Sub Atuo2_MouseLeave(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Atuo2.MouseLeave
    End Sub

    ''' <summary>
    ''' Mouse down, selection change and text input in any of the three Atuo controls all clear
    ''' main_form.menu_fouc.
    ''' </summary>
    Private Sub Atuo2_PreviewMouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles Atuo1.PreviewMouseDown, Atuo2.PreviewMouseDown, Atuo3.PreviewMouseDown
        main_form.menu_fouc = False
    End Sub

    Private Sub Atuo2_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Docking.Base.SelectedItemChangedEventArgs) Handles Atuo1.SelectedItemChanged, Atuo2.SelectedItemChanged, Atuo3.SelectedItemChanged
        main_form.menu_fouc = False
    End Sub


    Private Sub Atuo1_TextInput(ByVal sender As Object, ByVal e As TextCompositionEventArgs) Handles Atuo1.TextInput, Atuo2.TextInput, Atuo3.TextInput
        main_form.menu_fouc = False
    End Sub


    ''' <summary>
    ''' Maps a numeric code to a form or action: 0 and codes not listed do nothing, and 99 minimizes
    ''' the window.
    ''' </summary>
    Private Sub form_Mouseright_click(ByVal name_form As Integer)

        Select Case name_form

            Case 0
                Return
            Case 1
                view_form_select("فروش", 1)
            Case 2
                view_form_select("خرید", 1)
            Case 3
                view_form_select("تبادلات طلا با ریال", 1)
            Case 4
                view_form_select("دریافت ها", 1)
            Case 5
                ' The same branch as the Ctrl shortcut handler uses: an account code opens
                ' aghsati, and none sets the statement title.
                If kode_hesab_daftar > "" Then
                    Dim frm As New aghsati(kode_hesab_daftar)

                Else
                    wind_nemoneh_box.Text = "صورت حساب"

                End If

            Case 6
                view_form_select("پرداخت ها", 1)
            Case 7
                view_form_select("سایر دریافت ها و پرداختها", 1)
            Case 8
                view_form_select(("اطلاعات اولیه اشخاص و شرکتها"), 1)
            Case 9
                view_form_select(("تعریف کالا"), 1)
            Case 10
                wind_nemoneh_box.Text = "صورت حساب"
            Case 11
                Dim Frm As New kharid_kala_jostejo
                Dim win As New Win_Nemoneh
                win.user_control = Frm

            Case 12
                namayesh_menu_asli()
            Case 13
                view_form_select("قطعی کردن طلای شرطی", 1)
            Case 14
                view_form_select("ساخت جواهر", 1)
            Case 15
                view_form_select("دفاتر حساب", 1)
            Case 16
                view_form_select("دفتر حساب", 1)
            Case 17
                view_form_select("اسناد دریافتی نزد صندوق / نزد بانک / وصول شده", 1)
            Case 18
                view_form_select("چکهای پرداختنی", 1)
            Case 19
                view_form_select("تراز ماهیانه حساب ها", 1)
            Case 20
                view_form_select("بهای تمام شده تولید", 1)
            Case 21
                view_form_select("موجودی اول دوره", 1)
            Case 22
                view_form_select("گالری", 1)
            Case 23
                view_form_select("سرفصل های حساب ها", 1)
            Case 24
                view_form_select("تعریف حسابها و هزینه های تفصیلی", 1)
            Case 25
                view_form_select("قیمت گذاری فروش", 1)
            Case 26
                view_form_select("کارت کالا", 1)
            Case 27
                view_form_select("موجودی انبارها", 1)
            Case 28
                view_form_select("موجودی انبارهای طلا", 1)
            Case 29
                view_form_select("قرارداد های شرکاء", 1)
            Case 30
                view_form_select("قرارداد های خرید و فروش", 1)
            Case 31
                view_form_select("خدمات و پشتیبانی سیستم", 1)
            Case 32
                view_form_select("سیستم", 1)
            Case 33
                view_form_select("مدل های چاپ فاکتور فروش", 1)
            Case 41
                Dim tac = payam_kod_bedehkaran_tala()
            Case 42
                Dim tac = payam_kod_bedehkaran_ril(0)


            Case 43

                Dim frm As New sorat_motalebat_shenavar
            Case 44
                Dim frm As New vrod_tahadat_ril
            Case 51
                view_form_select("اسناد حسابداری", 1)
            Case 52
                view_form_select("تعریف حسابها و هزینه های تفصیلی", 1)
            Case 60
                Dim frm As New mashin_hesab
            Case 61
                Dim frm As New yaddasht
            Case 99
                Me.WindowState = Windows.WindowState.Minimized
        End Select
    End Sub

    Private Sub MenuProcurar_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' The menu item's name must end in two digits: "mnu_15" gives "15", which becomes 15
            ' and opens the account books. A name like "m5", or a source that is not a MenuItem,
            ' throws, and the empty Catch makes the click do nothing.
            form_Mouseright_click(Convert.ToInt32(Right(CType(e.Source, MenuItem).Name, 2)))

        Catch Ex As Exception
        End Try

    End Sub

End Class
