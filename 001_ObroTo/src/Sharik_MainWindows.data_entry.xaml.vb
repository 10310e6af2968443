' Part of the main window's class. It loads company settings and user preferences from the options
' and acc_user tables into shared variables at start-up. It wires the main menu page's events to
' window handlers, and resets cached per-screen state when the financial year changes. On exit it
' writes back changed settings and may run a scheduled database backup. Screens are opened by
' passing a screen title string to view_form_select, and new_menu_main must call add_handler again
' each time because the handlers belong to the newly created MainViewPage.
Imports System
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports DevExpress
Imports DevExpress.Xpf.WindowsUI
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Grid
Imports DevExpress.Printing.Core.Native
Imports DevExpress.XtraEditors
Imports System.Threading.Timer
Imports DevExpress.Data.Utils.RichTextEdit
Imports System.Windows.Media.Color
Imports System.Windows.Threading
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.NavBar
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Permissions
Imports System.Management
Imports Intek.PcPosLibrary
Imports System.ServiceProcess
Imports sharik_sql.test_database
Imports sharik_sql.takdata_execute_table
Imports sharik_sql.module_payamha
Imports System.Data.OleDb
Imports sharik_sql.StoredProcedures
Imports sharik_sql.Module1


Imports System.Security.Cryptography

Imports System.Windows
Imports System.Net.Mail

Partial Public Class Sharik_MainWindows
    Inherits System.Windows.Window

#Region "def_Sharik_MainWindows"

#End Region

#Region "data_entry"
    ''' <summary>
    ''' Settings are read one tak_data query at a time, so most groups sit in their own Try and a
    ''' failed read keeps the variable's earlier value; the outer Try also swallows errors so the
    ''' captions after it still get set.
    ''' </summary>
    Private Sub data_entry()
        avalin_chap = True
        Try
            Try

                noe_faaliat = tak_data("select isnull(noe_faaliat,0) from options")
                option_noe_frosh = tak_data("select top(1) isnull(noe_frosh,1)  FROM options")

                ' The currency panel is made visible only for activity type 9; for any other value
                ' it keeps the visibility it was declared with.
                If noe_faaliat = 9 Then
                    LayoutPanel_arz.Visibility = Windows.Visibility.Visible
                End If

            Catch ex As Exception

            End Try
            ' Uses the user's markaz from acc_user, and falls back to the largest tafzil id with
            ' tepe 7 when the user has no row or a null markaz. Single quotes in the login are
            ' doubled so it can sit inside the SQL string literal.
            control_anbar = tak_data("select isnull((SELECT TOP 1 markaz  FROM acc_user  where user_login ='" & Replace(CStr(id_user), "'", "''") & "'),(SELECT max(id)  FROM tafzil where tepe=7))")


            Dim tarikh As New Class_date
            tarikh_roz = tarikh.t_f_tarikh(Now)


            Dim add_month As String


            ' When dbo.sal() returns null, the first four characters of today's t_f_tarikh text
            ' are used as the year. If that text is not numeric, Convert.ToInt32 throws into the
            ' outer Catch and every setting after it is skipped.
            add_month = tak_data("select isnull(dbo.sal(),'" & Mid(tarikh_roz, 1, 4) & "')")
            sal_mali = Convert.ToInt32(add_month)
            ' Stored for the user as F7 and the year label store it: dbo.sal_jari_user() reads it
            ' under the user's login, so the server works in the screens' year.
            takdata_execute_table.sqlExecute("update acc_user set user_sal_change=@sal where id=@id", New SqlParameter("@sal", CStr(sal_mali)), New SqlParameter("@id", CStr(id_user)))

            Try
                ' The print type defaults to 2 when the column is null; a missing row or a
                ' conversion error is swallowed and leaves the previous value.
                user_noe_chap_frosh = Convert.ToInt32(tak_data("select top(1) isnull(user_noe_chap_frosh,2) from  acc_user  where user_login ='" & Replace(CStr(id_user), "'", "''") & "'"))
            Catch ex As Exception

            End Try


            frosh_bishtar_az_mojodi = tak_data("select top(1) isnull(frosh_bish_az_mojodi,'False')  from options")
            noe_format_vazn_tala = tak_data("select top(1) isnull(noe_format_vazn_tala,0)  FROM options")

            main_form.label_salmali.Text = sal_mali
            name_sherkat = tak_data("select top(1) name_sherkat FROM options ")
            Me.Title = name_sherkat

            darsad_sood_omomi = tak_data("select top(1) darsad_sood_omomi FROM options ")
            hesabha_panj_sathi = tak_data("select top(1) hesabha_panj_sathi FROM options ")
            sal_shoroe = tak_data("select top(1) sal_shoroe FROM options ")
            sal_payan = tak_data("select top(1) sal_payan FROM options ")


            ' Set to "0" first so the label shows zero if any read in the following block fails.
            tala18.Text = "0"
            Try

                arzesh_roz_tala = tak_data("select top(1) nerkh_tala18 FROM options ")
                ' The sale rate is the stored rate times 4.33152; for example, 1,000,000 gives
                ' 4,331,520.
                mazaneh_tala_frosh = arzesh_roz_tala * 4.33152
                mazaneh_tala = tak_data("select top(1) isnull(nerkh_mazaneh,0) FROM options ")
                ' Traced with a mazaneh of 705,000: 705,000 / 705 = 1,000, times 750 = 750,000,
                ' divided by 4.608 ≈ 162,760.4.
                arzesh_roz_tala_kharid = mazaneh_tala / 705 * 750 / 4.608
                mazaneh_bazar.Text = mazaneh_tala
                tala18.Text = arzesh_roz_tala
            Catch ex As Exception

            End Try


            main_form.label_name_sherkat.Content = name_sherkat
            shoroe_sal_mali = Module1.shoroesal_mali()
            payan_sal_mali = Module1.payansal_mali()
            Module1.taein_sal()

            main_Width = SystemParameters.PrimaryScreenWidth

            ' form_aram_chek is only constructed, never shown here, and only for users whose
            ' noe_user is below 3.
            Dim alarm_chek As Boolean = tak_data("select top(1) isnull(alarm_chek,'False') FROM options ")
            If alarm_chek And noe_user < 3 Then
                Dim win_ As New form_aram_chek
            End If


            Try

                chap_auto = tak_data("select top(1) isnull(chap_factor_auto,'False') FROM options ")
                sedaie_klid = tak_data("select top(1) isnull(klid_play,'False') FROM options ")
                msgbox_sabt = tak_data("select top(1) isnull(msgbox_sabt,'False') FROM options ")

            Catch ex As Exception
                ' If any of the three reads fails, all three flags are reset to False together,
                ' including any that had already been read.
                chap_auto = False
                sedaie_klid = False
                msgbox_sabt = False
            End Try


            Try
                vahed_andazeh_giri_dovom = tak_data("select top(1) isnull(vahed_dovom,'False') FROM options ")
                new_ril_in_barcode_dovom = tak_data("select top(1) isnull(barcode_dovom,'False') FROM options ")

            Catch ex As Exception

            End Try

            ' When noe_hesabdari is 0, the second unit is turned off whatever the option says.
            If noe_hesabdari = 0 Then
                vahed_andazeh_giri_dovom = False
            End If


            Try

                noe_group_frosh = tak_data("select top(1) isnull(group_frosh,'False') FROM options ")
                noe_namayesh_groh_dasteh = tak_data("select top(1) isnull(namayesh_groh_dasteh,'False') FROM options ")

            Catch ex As Exception
                noe_group_frosh = False
                noe_namayesh_groh_dasteh = False
            End Try

        Catch ex As Exception

        End Try
        ' Placed outside the outer Try so the captions are set even after a load failure; sal_mali
        ' then shows whatever value it held before.
        LayoutPanel_sal.Caption = "    " & sal_mali.ToString & "  : سال مالی  "
        LayoutPanel_sherkat.Caption = "      " & name_sherkat & "       "
        ' Clears active_program when label_nasb_kamel has any content and frosh has more than 500
        ' rows or hesab_asnad_auto has more than 5000. isnull(sum(1),0) yields 0 for an empty
        ' table instead of null.
        If main_form.label_nasb_kamel.Content > "" And (num(tak_data("SELECT isnull(sum(1),0)  FROM frosh").ToString) > 500 Or num(tak_data("SELECT isnull(sum(1),0)  FROM hesab_asnad_auto").ToString) > 5000) Then
            active_program = False

        End If
        Try
            Dim default_printer As String = ""

            ' default_printer stays "" unless printDoc's settings report the default printer, and
            ' that value is then passed as the default to the ini reads below.
            For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
                If printDoc.PrinterSettings.IsDefaultPrinter Then
                    default_printer = printDoc.PrinterSettings.PrinterName
                End If

            Next


            ' Each printer name comes from the printer section of the ini file, with the value
            ' found above passed as the default; priner2 gets "False" as its default.
            name_printer_for_faktor = read_Write_IniFile("printer", "faktor", default_printer, False)
            name_printer_for_fish = read_Write_IniFile("printer", "fish", default_printer, False)
            name_printer_for_ashpaz = read_Write_IniFile("printer", "ashpaz", default_printer, False)
            printer_kargah_active = read_Write_IniFile("printer", "priner2", "False", False)


            Try
                sherkat_sh_froshgah = tak_data("select top(1) isnull(sh_froshgah,0) FROM options ")
                sherkat_sh_namayandeh = tak_data("select top(1) isnull(sh_namayandeh,0) FROM options ")
            Catch ex As Exception

            End Try


            ' The buy and sell currency rates come from the arz section, with 104000 and 100000
            ' passed as defaults, and are shown in the two edit boxes.
            arz_frosh = read_Write_IniFile("arz", "frosh", "104000", False)
            arz_kharid = read_Write_IniFile("arz", "kharid", "100000", False)
            text_arz_frosh.EditValue = arz_frosh
            text_arz_kharid.EditValue = arz_kharid

            AddHandler wind_nemoneh_box.SelectionChanged, AddressOf wind_nemoneh_box_SelectionChanged


        Catch ex As Exception
            payam_msgbox(ex.Message)

        End Try
    End Sub

#End Region
#Region "Efect_mazaneh_global"
    ''' <summary>
    ''' Applies the theme at index _them, with spaces removed from its display name, then advances
    ''' the index and wraps to 0 after 14. If the combo has fewer items, SelectedItem is Nothing,
    ''' ToString throws, and the error is swallowed.
    ''' </summary>
    Private Sub _efect()

        Try
            ComboBox_themes.SelectedIndex = _them
            DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName = Replace(ComboBox_themes.SelectedItem.ToString, " ", "")
            _them = _them + 1
            If _them > 14 Then
                _them = 0
            End If


        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "Add _handler"
    ''' <summary>
    ''' Must run against each new MainViewPage, because handlers attached to a previous page stay on
    ''' that old instance.
    ''' </summary>
    Private Sub add_handler()
        AddHandler main_form.menuEvent, AddressOf new_menu_main
        AddHandler main_form.AnEvent, AddressOf list_add1


        AddHandler main_form.label_name_sherkat.MouseDown, AddressOf Windows_main_move
        AddHandler main_form.dectop.MouseDown, AddressOf dectop
        AddHandler main_form.exit.MouseDown, AddressOf _exit
        AddHandler main_form.Tite_503.Click, AddressOf notification_information_503
        AddHandler main_form.label_salmali.MouseDown, AddressOf salmali
        AddHandler main_form.label_salmali.MouseLeave, AddressOf salmali_Leave
        AddHandler main_form.label_salmali2.MouseDown, AddressOf user_taghir
        AddHandler main_form.timeEvent, AddressOf _time1
    End Sub
#End Region
#Region "New_menu"

    Private Sub new_menu_main()
        Try
            start_page = True


            ' A fresh page replaces the old one, so the handlers are attached again and the year
            ' and company labels are copied back onto it.
            main_form = New MainViewPage

            add_handler()


            _main.Content = main_form
            main_form.label_salmali.Text = sal_mali.ToString
            main_form.label_name_sherkat.Content = name_sherkat
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "_user_taghir"

    ''' <summary>
    ''' Hides the main window while the login dialog runs modally; me_show is attached to the
    ''' login's menuEvent to bring the window back.
    ''' </summary>
    Private Sub _user_taghir()
        Try
            Me.Hide()
            Dim frm_login As New Login
            AddHandler frm_login.menuEvent, AddressOf me_show
            frm_login.ShowDialog()

        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "taghir_sale_mali"
    ''' <summary>
    ''' Clears cached numbers, dates and filters so no screen reopens with values from the previous
    ''' year. Indices 0 to 100 are cleared, so kontrol_form needs at least 101 elements.
    ''' </summary>
    Private Sub taghir_sale_mali()
        For i As Integer = 0 To 100
            kontrol_form(i) = ""
        Next
        public_name_kala = ""
        sql_where_daftar = ""
        name_hesab_daftar = ""
        noe_factor_bazdidi = 0

        shomareh_factor_frosh = ""
        tarikh_factor_frosh = ""

        shomareh_factor_kharid = ""
        tarikh_factor_kharid = ""

        shomareh_factor_daryaft = ""
        tarikh_factor_daryaft = ""

        shomareh_factor_pardakht = ""
        tarikh_factor_pardakht = ""

        shomareh_sanad_hesabdari = ""
        tarikh_sanad_hesabdari = ""



        main_form.label_salmali.Text = sal_mali

        LayoutPanel_sal.Caption = "    " & sal_mali.ToString & "  : سال مالی  "
        LayoutPanel_sherkat.Caption = "      " & name_sherkat & "       "

    End Sub
#End Region
#Region "DecTop_main"

    Private Sub dectop()
        Me.WindowState = WindowState.Minimized

    End Sub
#End Region
#Region "_exit"
    Private Sub _exit()

        ' The current mazaneh is written back to options only when noe_hesabdari is 0.
        If noe_hesabdari = 0 Then

            sqlExecute("update options set nerkh_mazaneh='" & mazaneh_tala & "'")
        End If

        ' Users with noe_user above 2, and client installs, end the program here without the
        ' noe_frosh restore or the backup.
        If noe_user > 2 Or user_client = True Then
            End
        End If

        Try


            Dim op As Integer = tak_data("select top 1 isnull(noe_frosh,1) from options")
            ' Writes noe_frosh back only when the stored value differs from the one read at
            ' start-up, undoing any change made during the session.
            If op <> option_noe_frosh Then
                sqlExecute("update options set noe_frosh='" & option_noe_frosh & "'")
            End If

        Catch ex As Exception

        End Try
        Try
            Me.Hide()
            '--------------------------------------------------------backup_auto

            Dim _classdate As New Class_date

            ' Seeds backup_tarikh with today only when it is empty, so the comparison below has a
            ' date to work with on the first run.
            sqlExecute("update options set backup_tarikh= case when isnull(backup_tarikh,'')='' then '" & tarikh_roz & "' else backup_tarikh end")
            Dim backup_tarikh As String = tak_data("select top 1 isnull(backup_tarikh,'') from options")
            Dim _day As Integer = tak_data("select top 1 isnull(backup_auto_roz,15) from options").ToString

            ' A plain string comparison, which orders correctly only for same-format, fixed-width
            ' dates. The backup is due when the stored date is today or earlier.
            If backup_tarikh <= tarikh_roz And backup_tarikh > "" Then

                System.Windows.Forms.Application.DoEvents()
                Dim today As DateTime = DateTime.Now
                Dim _tarikh As String = _classdate.t_f_tarikh_max(today)
                ' Spaces become underscores, colons are dropped and slashes become underscores so
                ' the timestamp can be part of a file name; for example, "a/b c:d" becomes
                ' "a_b_cd".
                _tarikh = Replace(_tarikh, " ", "_")
                _tarikh = Replace(_tarikh, ":", "")
                _tarikh = Replace(_tarikh, "/", "_")
                Dim current_file_location As String
                Try

                    ' Finds the database's .mdf path in sys.master_files and cuts it before the
                    ' "datamodel" folder; _position - 2 also drops the separator. If the folder is
                    ' not found, InStr gives 0, Mid throws, and CurDir is used instead.
                    current_file_location = tak_data(" SELECT top 1 physical_name AS current_file_location FROM sys.master_files  where CHARINDEX('" & test_database.name_file & "'+ '.mdf' ,physical_name)>0 ")
                    Dim _position As Integer = InStr(current_file_location.ToLower, "datamodel")
                    current_file_location = Mid(current_file_location, 1, _position - 2)
                Catch ex1 As Exception
                    current_file_location = CurDir()
                End Try


                Try


                    ' Writes to a backup subfolder under that path with a timestamped name; NOINIT
                    ' appends to the file rather than overwriting it. A failure shows two
                    ' messages, but the next due date below is still advanced.
                    sqlExecute_time("USE [master]  BACKUP DATABASE [" & test_database.name_file & "] TO  DISK = N'" & current_file_location & "\backup\file_backup" & _tarikh & "_" & test_database.name_file & ".MDF.bak ' WITH NOFORMAT, NOINIT,  NAME = N'" & current_file_location & "\backup\file_backup" & _tarikh & " Backup', SKIP, NOREWIND, NOUNLOAD,  STATS = 10")
                    msgbox1("عملیات تهیه  بک آپ با موفقیت انجام شد", "", 0)

                Catch ex As Exception
                    Payam_msgbox("مشکل در بک آپ گیری اتومات  ")
                    Payam_msgbox(ex.Message)

                End Try
                ' The next due date is today plus backup_auto_roz days, which is 15 when the
                ' column is null.
                Dim tarikh_add As String = _classdate.date_add(tarikh_roz, num(_day.ToString))
                sqlExecute("update options set backup_tarikh='" & tarikh_add & "'")

            End If
        Catch ex As Exception
            End
        End Try

        End
    End Sub

#End Region
#Region "namayesh_form_02"


    ''' <summary>
    ''' Each of these wrappers stores a screen title in _name_form and opens that screen through
    ''' view_form_select with mode 1.
    ''' </summary>
    Private Sub namayesh_pardakhtha()
        _name_form = "پرداخت ها"

        view_form_select(_name_form, 1)
    End Sub

    Private Sub namayesh_daryaftha()
        _name_form = "دریافت ها"

        view_form_select(_name_form, 1)

    End Sub

    Private Sub namayesh_daftar()
        _name_form = "دفتر حساب"

        view_form_select(_name_form, 1)

    End Sub

    Private Sub namayesh_sanad_hesabdari()

        _name_form = "سند حسابداری"

        view_form_select(_name_form, 1)
    End Sub

    ''' <summary>
    ''' Returns to the menu by emptying the hosted screen and switching visibility back to _main. It
    ''' sets menu_namayesh, which list_add1 checks before opening anything.
    ''' </summary>
    Private Sub namayesh_menu_asli()
        Try
            name_hesab_daftar = ""

            main_form.Visibility = Windows.Visibility.Visible
            name_form_ejra = "منوی اصلی"

            _main_form.Content = Nothing
            _main.Visibility = Windows.Visibility.Visible
            _main_form.Visibility = Windows.Visibility.Collapsed

            menu_namayesh = True
            main_form.menu_fouc = True

        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "list_add _main"


    ''' <summary>
    ''' Ignores menu selections while the menu flag is set or when Uid_select is DBNull or empty;
    ''' otherwise it records the title as new_form and opens that screen.
    ''' </summary>
    Private Sub list_add1()
        If menu_namayesh = True Then
            Return
        End If
        If System.DBNull.Value.Equals(Uid_select) Or Uid_select = "" Then
            Return
        End If
        new_form = Uid_select
        Module_dadeha.name_select = ""

        view_form_select(Uid_select, 1)

    End Sub
#End Region
#Region "jostejo_show"
    ''' <summary>
    ''' Maps the previous screen's title to a search type from 0 to 4; several receipt and payment
    ''' titles share a type, and any unlisted title keeps 0, the same as purchases.
    ''' </summary>
    Private Sub jostejo_show()


        Dim win_jostejo As New jostejo_form
        Dim _noe As Integer = 0
        If old_form = "خرید" Then
            _noe = 0
        End If
        If old_form = "فروش" Then
            _noe = 1
        End If
        If old_form = "دریافت ها" Then
            _noe = 2
        End If
        If old_form = "اسناد دریافتی نزد صندوق / نزد بانک / وصول شده" Then
            _noe = 2
        End If
        If old_form = "پرداخت ها" Then
            _noe = 3
        End If
        If old_form = "سایر دریافت ها و پرداختها" Then
            _noe = 3
        End If
        If old_form = "چکهای پرداختنی" Then
            _noe = 3
        End If

        If old_form = "اسناد حسابداری" Then
            _noe = 4
        End If
        win_jostejo.noe = _noe
        win_jostejo.Show()
    End Sub

#End Region


End Class
