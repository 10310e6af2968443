' Code-behind for a WPF page, built on DevExpress grids, that shows the detail rows of one factor,
' identified by a number and a date, and lets the user browse, renumber or delete them. Everything
' is keyed by the text in shomareh and tarikh_persianDatePicker. The navigation helpers move
' combo_shomareh's index, combo_shomareh_SelectionChanged copies the chosen pair into those two
' editors, and namayesh_factor reloads grid from dbo.frosh_del_faktor unless the pair matches the
' cached tarikh_shomareh_old. Selecting a grid row fills the entry editors, switches tab_control
' to match the row's noe_frosh, and writes shared module-level values such as
' shomareh_factor_frosh. The sabt toggle gates changes: deletes and renumbering refuse while it is
' checked.
Imports DevExpress.Xpf.Grid
Imports System.Data
Imports DevExpress.Xpf.Grid.GridColumn
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Core
Imports System.Windows.Input

Public Class frosh_del_form
    ''' <summary>
    ''' Guards page_Loaded so the lookup lists and the jump to the last factor happen once, even
    ''' though WPF can raise Loaded again when the page is re-attached to the visual tree.
    ''' </summary>
    Dim start As Boolean = True
    Dim afzodani As Boolean = True
    ''' <summary>
    ''' Virtual-key code of Tab; the Enter handlers send it through keybd_event so that Enter moves
    ''' to the next cell.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    Dim _eslah As Boolean
    ''' <summary>
    ''' Holds the DevExpress row handle of the newly initialised grid row, set in view_InitNewRow.
    ''' </summary>
    Dim _Changing As Boolean
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer
    Dim other_chang As Boolean
    Dim __id As String
    Dim current_item
    Dim new_record As Boolean
    Dim _dasteh_kala_name As String
    Dim _groh_kala_name As String
    Dim _weight_name As String
    Dim _kala_id As Integer
    Dim noe_tasvieh As Integer
    Dim old_text_darsad As String
    Dim _id As String
    Dim other_chang2 As Boolean
    Dim tab_index As Integer
    Dim noe_ojrat As Boolean = False 'ریالی=false و سکه یا سوت گرمی نون اجرتی =true است
    Dim not_chage As Boolean = False
    Dim _lookup_kala_PreviewMouseDown As Boolean
    Dim my_Content As Object
    Private origWidth As Integer = 1280
    Private origHeight As Integer = 720
    Dim combo_not_chage As Boolean
    Dim factor_new As Boolean
    Public tarikh As String
    Dim tarikh_shomareh_old As String
    ''' <summary>
    ''' Concatenation of date text and number text for the factor last loaded into grid;
    ''' namayesh_factor skips the query when the current pair produces the same string.
    ''' </summary>
    Dim _Content As Object
    Dim _text As String
    Dim mLeftCtrlDown As Boolean
    ''' <summary>
    ''' Sets the uid key used for printing and the permission check, then picks one of two layouts
    ''' from noe_hesabdari.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        uid = "فروش"

        ' With noe_hesabdari = 1 the tabs before tabcontrol5 and every tala-related editor and
        ' grid column are hidden, so only tabcontrol5 remains; tab_control_SelectionChanging
        ' enforces the same layout again.
        If noe_hesabdari = 1 Then
            image_talaei.Visibility = System.Windows.Visibility.Collapsed
            tabcontrol1.Visibility = System.Windows.Visibility.Collapsed
            tabcontrol2.Visibility = System.Windows.Visibility.Collapsed
            tabcontrol3.Visibility = System.Windows.Visibility.Collapsed
            tabcontrol4.Visibility = System.Windows.Visibility.Collapsed
            tabcontrol5.Header = "فروش کالا"
            label_arzesh_roz.Visibility = Windows.Visibility.Collapsed
            ghimat_roz_tala.Visibility = Windows.Visibility.Collapsed
            fild_ayar_tala.Visible = False
            fild_noe_frosh.Visible = False
            fild_ojrat_darsad_tala.Visible = False
            fild_ojrat_ril.Visible = False
            fild_standard_vazn.Visible = False
            fild_sum_seton.Visible = False
            fild_vazn.Visible = False
        Else
            tedad_barkod_khan.Visibility = Windows.Visibility.Collapsed
            fild_fi.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Loads grid0 from dbo.frosh_ght_kala for the chosen kala and warehouse, then fills the
    ''' editors from its current row; errors, including the case where no warehouse is selected, are
    ''' swallowed silently.
    ''' </summary>
    Private Sub kala1_SelectedIndexChanged()
        Try
            grid0.ItemsSource = databasetable(" select * from dbo.frosh_ght_kala('" & Replace(combokala.value_combo, "'", "''") &
                                              "','" & DirectCast(combo_noe_anbar.SelectedItem, System.Data.DataRowView).Item("id").ToString & "')")

            arzesh.EditValue = CType(grid0.CurrentItem, System.Data.DataRowView).Item("pish_farz_frosh_vahed")
            ' Converts the totals to per-unit values; for example, vazn 12 with tedad 3 gives 4 in
            ' the editor, and ojrat_ril is split the same way.
            vazn.EditValue = CType(grid0.CurrentItem, System.Data.DataRowView).Item("vazn") / CType(grid0.CurrentItem, System.Data.DataRowView).Item("tedad")
            ojrat.EditValue = CType(grid0.CurrentItem, System.Data.DataRowView).Item("ojrat_ril") / CType(grid0.CurrentItem, System.Data.DataRowView).Item("tedad")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' AllowEditing is reset on every load, but the database lists are filled only on the first
    ''' one.
    ''' </summary>
    Private Sub page_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        view.AllowEditing = False
        If start Then
            combo_ashkhas.ItemsSource = databasetable(" select * from dbo.View_ashkhas").DefaultView
            combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
            ghimat_roz_tala.Text = arzesh_roz_tala.ToString
            ' The list is ordered by date and then number, so index order is the navigation order
            ' that faktor_ghabli, faktor_badi, avalin_faktor and akharin_faktor rely on; column 0
            ' (tarikh) is later read back as the date.
            combo_shomareh.ItemsSource = databasetable("SELECT DISTINCT  tarikh_frosh as tarikh,frosh_shomareh_factor as shomareh  FROM dbo.frosh_del   where bayegani ='" & sal_mali & "' order by tarikh_frosh,frosh_shomareh_factor ").DefaultView
            ' Opens the page on the last factor of the year; this also sets tab_control to its
            ' starting page.
            akharin_faktor()
            start = False
        End If
    End Sub
    ''' <summary>
    ''' Refreshes the displayed daily value from the shared arzesh_roz_tala whenever the page
    ''' regains focus, because other code can change that value.
    ''' </summary>
    Private Sub frosh_del_form_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.GotFocus
        ghimat_roz_tala.Text = arzesh_roz_tala.ToString
    End Sub
    Private Sub view_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        ' Enter acts as Tab, sent as a key press and then a key release (flag 2), except on a new
        ' record or when chekbox_tak_vahed is ticked.
        If (e.Key = Key.Enter And Not new_record) And chekbox_tak_vahed.IsChecked = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub

    Private Sub del_record_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles del_record.Click
        _delete(0)

    End Sub
    Private Sub checbox_eslah_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        ' Checked and Unchecked can fire while XAML is still loading; before initialisation the
        ' afzodan button may not exist yet.
        If Not Me.IsInitialized Then Exit Sub
        If checbox_eslah.IsChecked.GetValueOrDefault() = True Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If

    End Sub
    Private Sub checbox_eslah_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        ' Only a user click updates _eslah; code that changes IsChecked, for example the date and
        ' number handlers, leaves it unchanged.
        _eslah = checbox_eslah.IsChecked.Value
    End Sub

    ''' <summary>
    ''' Fills the editors from the focused row and points the shared stock-card values at it. If any
    ''' step throws, for example on an empty grid or a null field, the remaining editors are skipped
    ''' silently and keep their old values, while the shared values still follow the focused row.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            ' Classifies the row as 0 by default, 1 when arzesh_roz_tala is positive, or 2 when it
            ' is zero and tedad is positive; only classification 1 is used below.
            Dim noe_kala As Integer = 0
            combo_noe_anbar.SelectedValue = CType(grid.CurrentItem, System.Data.DataRowView).Item("kod_anbar")
            fi.EditValue = CType(grid.CurrentItem, System.Data.DataRowView).Item("fi_frosh")
            comboashkhas.Text = CType(grid.CurrentItem, System.Data.DataRowView).Item("kharidar_name")
            combo_ashkhas.Text = CType(grid.CurrentItem, System.Data.DataRowView).Item("kharidar_name")
            combo_noe_anbar.Text = CType(grid.CurrentItem, System.Data.DataRowView).Item("anbar_name")
            If CType(grid.CurrentItem, System.Data.DataRowView).Item("arzesh_roz_tala") > 0 Then
                noe_kala = 1 ' تالا است
            End If
            If CType(grid.CurrentItem, System.Data.DataRowView).Item("arzesh_roz_tala") = 0 And CType(grid.CurrentItem, System.Data.DataRowView).Item("tedad") > 0 Then
                noe_kala = 2
            End If
            combokala.Text = CType(grid.CurrentItem, System.Data.DataRowView).Item("kala_name").ToString
            shomareh.Text = CType(grid.CurrentItem, System.Data.DataRowView).Item("frosh_shomareh_factor").ToString
            tarikh_persianDatePicker.Text = CType(grid.CurrentItem, System.Data.DataRowView).Item("tarikh_frosh").ToString
            tedad.EditValue = CType(grid.CurrentItem, System.Data.DataRowView).Item("tedad")

            vazn.EditValue = CType(grid.CurrentItem, System.Data.DataRowView).Item("vazn")
            ayar.EditValue = CType(grid.CurrentItem, System.Data.DataRowView).Item("ayar_tala")

            ' A class-1 row with noe_ojrat False shows ojrat per unit of weight; for example,
            ' ojrat_ril 600000 and vazn 4 give 150000, while the other cases show the stored
            ' total.
            If noe_ojrat = False And noe_kala = 1 Then
                ojrat.EditValue = CType(grid.CurrentItem, System.Data.DataRowView).Item("ojrat_ril") / CType(grid.CurrentItem, System.Data.DataRowView).Item("vazn")
            Else
                ojrat.EditValue = CType(grid.CurrentItem, System.Data.DataRowView).Item("ojrat_ril")
            End If

            ' The stored fraction is shown as a percentage, so 0.07 appears as 7.
            ojrat_tala.EditValue = CType(grid.CurrentItem, System.Data.DataRowView).Item("ojrat_darsad_tala") * 100
            arzesh.EditValue = CType(grid.CurrentItem, System.Data.DataRowView).Item("arzesh_kol")
            If CType(grid.CurrentItem, System.Data.DataRowView).Item("noe_frosh") < 3 Then
                ghimat_roz_tala.EditValue = CType(grid.CurrentItem, System.Data.DataRowView).Item("arzesh_roz_tala")
            End If

            ' These shared values follow the focused row and are read elsewhere; faktor_moshakhas
            ' reopens a factor from shomareh_factor_frosh and tarikh_factor_frosh.
            kod_anbar_kart_anbar = CType(grid.CurrentItem, System.Data.DataRowView).Item("kod_anbar").ToString
            kod_kala_kod_kart_anbar = CType(grid.CurrentItem, System.Data.DataRowView).Item("kod_kala").ToString
            tarikh_kart_anbar = CType(grid.CurrentItem, System.Data.DataRowView).Item("tarikh_frosh").ToString
            shomareh_factor_frosh = shomareh.Text
            tarikh_factor_frosh = tarikh_persianDatePicker.Text
            ' Maps noe_frosh to a tab index: 9 becomes 3, noe_hesabdari = 1 forces 4, and values
            ' of 5 and above leave the tab unchanged; changing the tab runs
            ' tab_control_SelectionChanging.
            Dim noe_frosh = CType(grid.CurrentItem, System.Data.DataRowView).Item("noe_frosh")
            If noe_frosh() = 9 Then
                noe_frosh = 3
            End If
            If noe_hesabdari = 1 Then
                noe_frosh = 4
            End If
            If noe_frosh() < 5 Then
                tab_control.SelectedIndex = noe_frosh()
            End If

        Catch ex As Exception
            Dim _row As System.Data.DataRowView = TryCast(grid.CurrentItem, System.Data.DataRowView)
            If _row IsNot Nothing Then
                kod_anbar_kart_anbar = _row.Item("kod_anbar").ToString
                kod_kala_kod_kart_anbar = _row.Item("kod_kala").ToString
                tarikh_kart_anbar = _row.Item("tarikh_frosh").ToString
                shomareh_factor_frosh = _row.Item("frosh_shomareh_factor").ToString
                tarikh_factor_frosh = _row.Item("tarikh_frosh").ToString
            End If
        End Try
    End Sub
    ''' <summary>
    ''' NoAction suppresses the grid's built-in error dialog for an invalid row and takes no other
    ''' action.
    ''' </summary>
    Private Sub view_InvalidRowException(sender As Object, e As InvalidRowExceptionEventArgs) Handles view.InvalidRowException
        e.ExceptionMode = ExceptionMode.NoAction
    End Sub


    Private Sub view_InitNewRow(sender As Object, e As InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle
    End Sub
    ''' <summary>
    ''' noe = 0 is the interactive path, which asks for confirmation and returns focus to the view
    ''' afterwards; any other value deletes without asking.
    ''' </summary>
    Private Sub _delete(noe As Integer)
        If sabt.ischecked = True Then
            payam_msgbox("فاکتور ثبت شده است . برای حذف بایستی ابتدا فاکتور را ثبت خارج نمائید و سپس حذف کنید.")
            Exit Sub
        End If
        If noe = 0 Then
            ' Only a return value of 6 from the prompt continues, so cancelling or closing the
            ' prompt leaves the data unchanged.
            If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") <> 6 Then
                Exit Sub
            End If
        End If
        Try
            ' The database row is deleted by id first, and the grid row is removed only after that
            ' succeeds, so a failed delete leaves the grid as it was.
            Dim _cmd As String = "delete  frosh_del  where id = " & CType(grid.CurrentItem, System.Data.DataRowView).Item("id").ToString
            sqlExecute(_cmd)
            If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                view.DeleteRow(view.FocusedRowHandle)
            End If
            If noe = 0 Then
                view.Focus()
            End If
            view.ScrollIntoView(view.FocusedRowHandle)
            view.ShowEditor()
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes every frosh_kol row that matches the current date and number, reloads the grid for
    ''' that pair, and then moves to the next entry in combo_shomareh.
    ''' </summary>
    Private Sub _delete_kol_factor()
        If sabt.ischecked = True Then
            payam_msgbox("فاکتور ثبت شده است . برای حذف بایستی ابتدا فاکتور را ثبت خارج نمائید و سپس حذف کنید.")
            Exit Sub
        End If
        If msgbox_hazf("آيا مايليد این  فاکتور حذف شود", 4, "حذف کل فاکتور") = 6 Then
            Try
                Dim _cmd As String = "delete  frosh_kol  where tarikh_frosh ='" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
                sqlExecute(_cmd)


                grid.ItemsSource = databasetable("select * from dbo.frosh_del_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "')")
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
            ' Runs outside the Try, so navigation continues even when the delete or the reload
            ' failed.
            faktor_badi()


        End If
    End Sub


    ''' <summary>
    ''' Shared handler for the toolbar images, which dispatches on the image's Name.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs)
        DirectCast(e.Source, System.Windows.Controls.Image).Effect = Nothing
        ' Before any action that leaves the current factor, an unchecked sabt is switched on and
        ' routed through sabt_Click, which reverts the switch if the user is not allowed to make
        ' it.
        If (DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "factor_jadid" Or
            DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "namayesh_sanad" Or DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "namayesh_daftar" Or
            DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "namayesh_motalebat" Or DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "namayesh_motalebat_tala" Or
            DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "image_exit") And sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        If DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "ghbli" Then
            faktor_ghabli()
        End If
        If DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "badi" Then
            faktor_badi()
        End If
        If DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "factor_jadid" Then
            factorjadid()
        End If
        If DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "avalin_factor" Then
            avalin_faktor()
        End If
        If DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "akharin_factor" Then
            akharin_faktor()
        End If
        If DirectCast(e.Source, System.Windows.Controls.Image).Name.ToString = "delete_factor" Then
            _delete_kol_factor()
        End If


    End Sub

    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, uid, " فاکتور  شماره  " & shomareh.Text)
    End Sub


    Private Sub tarikh_persianDatePicker_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles tarikh_persianDatePicker.PreviewKeyDown
    End Sub

    Private Sub combo_noe_anbar_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles combo_noe_anbar.PreviewKeyDown

    End Sub
    Private Sub stack_vorod_data_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles stack_vorod_data.PreviewKeyDown
    End Sub

    Private Sub afzodan_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles afzodan.Click

    End Sub

    Private Sub col_error_value(sender As System.Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim valor As Double = Convert.ToDouble(e.Value, e.Culture)
        ' Accepts values above 0 and up to 999000000000; 0 or a negative value is rejected, as is
        ' 999000000001.
        If valor <= 0 OrElse valor > 999000000000 Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If

    End Sub
    Private Sub col_error_darsad_sood(sender As System.Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim valor As Double = Convert.ToDouble(e.Value, e.Culture)
        ' Rejects values above 10, so 0.15 passes and 15 fails.
        If valor > 10 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If

    End Sub


    ''' <summary>
    ''' Reloads the warehouse list and selects its first entry.
    ''' </summary>
    Private Sub Image_MouseDown_2(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs)
        combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
    End Sub

    Private Sub GroupFrame_PreviewKeyDown_1(sender As System.Object, e As System.Windows.Input.KeyEventArgs)
    End Sub


    Private Sub Grid_PreviewKeyDown_1(sender As System.Object, e As System.Windows.Input.KeyEventArgs)
        If (e.Key = Key.Enter And Not new_record) And chekbox_tak_vahed.IsChecked = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub darsad_amani_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles darsad_amani.GotFocus
        ' Saves the text shown when the editor gains focus so that it can later be compared with
        ' or restored to.
        old_text_darsad = darsad_amani.Text
    End Sub


    ''' <summary>
    ''' Runs after the toggle has already flipped; when dasrasi_sabt_eslah denies permission, or
    ''' when it throws, the flip is undone so that sabt keeps its previous state.
    ''' </summary>
    Private Sub sabt_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Try
            If Not dasrasi_sabt_eslah(uid, tarikh_roz, id_user) Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                sabt.ischecked = Not (sabt.ischecked)
                Exit Sub
            End If
        Catch ex As Exception
            sabt.ischecked = Not (sabt.ischecked)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the entry layout for the tab being selected, using e.NewSelectedIndex because the
    ''' selection has not changed yet.
    ''' </summary>
    Private Sub tab_control_SelectionChanging(sender As Object, e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles tab_control.SelectionChanging
        Try
            tab_index = e.NewSelectedIndex
            If noe_hesabdari = 1 Then
                tab_index = 4
            End If
            ' Every group is first made visible, and then each mode hides its own set, so that no
            ' group stays hidden from the previous tab.
            group_tedad.Visibility = System.Windows.Visibility.Visible
            group_ang.Visibility = System.Windows.Visibility.Visible
            group_vazn.Visibility = System.Windows.Visibility.Visible
            group_ayar.Visibility = System.Windows.Visibility.Visible
            group_fi.Visibility = System.Windows.Visibility.Visible
            GroupFrame_ojrat.Visibility = System.Windows.Visibility.Visible
            group_ojrat_tala.Visibility = System.Windows.Visibility.Visible
            group_ojrat_tala2.Visibility = System.Windows.Visibility.Visible
            group_arzesh_ezafeh.Visibility = Windows.Visibility.Visible
            group_arzesh.Visibility = Windows.Visibility.Visible
            group_darsad_sood.Visibility = Windows.Visibility.Visible
            chekbox_tak_vahed.Visibility = Windows.Visibility.Visible

            ' group_vorod must be detached from every tab before it is placed in the new one,
            ' because a WPF element can have only one logical parent; VB is case-insensitive, so
            ' tabControl1 and tabcontrol1 name the same control.
            tabControl1.Content = Nothing
            tabControl2.Content = Nothing
            tabControl3.Content = Nothing
            tabControl4.Content = Nothing
            tabControl5.Content = Nothing
            If tab_index = 0 Then
                tabControl1.Content = group_vorod
                group_ang.Visibility = System.Windows.Visibility.Hidden
                group_fi.Visibility = System.Windows.Visibility.Hidden
                group_arzesh.Visibility = Windows.Visibility.Hidden
                group_darsad_sood.Visibility = Windows.Visibility.Hidden
                group_arzesh_ezafeh.Visibility = Windows.Visibility.Hidden
                group_ojrat_tala2.Visibility = Windows.Visibility.Hidden
                chekbox_tak_vahed.Visibility = Windows.Visibility.Hidden
            End If
            If tab_index = 1 Then
                tabControl2.Content = group_vorod
                group_arzesh.Visibility = Windows.Visibility.Hidden
                GroupFrame_ojrat.Visibility = System.Windows.Visibility.Hidden
                group_ojrat_tala.Visibility = System.Windows.Visibility.Hidden
                group_fi.Visibility = System.Windows.Visibility.Hidden
                group_darsad_sood.Visibility = Windows.Visibility.Hidden
                chekbox_tak_vahed.Visibility = Windows.Visibility.Hidden
            End If
            If tab_index = 2 Then
                tabControl3.Content = group_vorod
                group_fi.Visibility = System.Windows.Visibility.Hidden
                group_ang.Visibility = System.Windows.Visibility.Hidden
                group_ojrat_tala.Visibility = Windows.Visibility.Hidden
                group_arzesh_ezafeh.Visibility = Windows.Visibility.Hidden
                group_darsad_sood.Visibility = Windows.Visibility.Hidden
                group_ojrat_tala2.Visibility = Windows.Visibility.Hidden
                chekbox_tak_vahed.Visibility = Windows.Visibility.Hidden
            End If
            If tab_index = 3 Then
                tabControl4.Content = group_vorod
                GroupFrame_ojrat.Visibility = System.Windows.Visibility.Hidden
                group_ojrat_tala.Visibility = System.Windows.Visibility.Hidden
                group_ojrat_tala2.Visibility = Windows.Visibility.Hidden
                group_ayar.Visibility = Windows.Visibility.Hidden
                group_ang.Visibility = System.Windows.Visibility.Hidden
                group_arzesh_ezafeh.Visibility = Windows.Visibility.Hidden
                group_darsad_sood.Visibility = Windows.Visibility.Hidden
                group_tedad.Visibility = Windows.Visibility.Hidden
            End If
            If tab_index = 4 Then
                tabControl5.Content = group_vorod

                GroupFrame_ojrat.Visibility = System.Windows.Visibility.Hidden
                group_ojrat_tala.Visibility = System.Windows.Visibility.Hidden
                group_ojrat_tala2.Visibility = Windows.Visibility.Hidden
                group_ayar.Visibility = Windows.Visibility.Hidden
                group_ang.Visibility = System.Windows.Visibility.Hidden
                group_arzesh_ezafeh.Visibility = Windows.Visibility.Hidden
                group_darsad_sood.Visibility = Windows.Visibility.Hidden
                group_vazn.Visibility = Windows.Visibility.Hidden
            End If
            ' Tab 4 corresponds to noe_frosh 3. If the focused row belongs to a different mode,
            ' edit mode is switched off so that the row cannot be saved under the wrong mode.
            Dim _noe_vorod As Integer = tab_index
            If tab_index = 4 Then
                _noe_vorod = 3
            End If
            ' On an empty grid this cast throws, and the Catch then also skips the noe_hesabdari
            ' re-collapse below.
            If CType(grid.CurrentItem, System.Data.DataRowView).Item("noe_frosh") <> _noe_vorod Then
                If checbox_eslah.IsChecked = True Then
                    checbox_eslah.IsChecked = False
                End If

            End If
            If noe_hesabdari = 1 Then
                tabcontrol1.Visibility = System.Windows.Visibility.Collapsed
                tabcontrol2.Visibility = System.Windows.Visibility.Collapsed
                tabcontrol3.Visibility = System.Windows.Visibility.Collapsed
                tabcontrol4.Visibility = System.Windows.Visibility.Collapsed
                tabcontrol5.Header = "فروش کالا"
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub lookup_kala_PreviewMouseDown()
        _lookup_kala_PreviewMouseDown = True
    End Sub
    Private Sub grid_MouseDoubleClick(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' Looks up time_hazf for the clicked row and shows it together with the row's
            ' kod_anbardar; an empty grid is ignored silently.
            Dim shart_str As String = ("select time_hazf from frosh_del where id = " & CType(grid.CurrentItem, System.Data.DataRowView).Item("id").ToString)
            Dim date_hazf As String = tak_Data(shart_str)
            payam_msgbox("تاریخ و ساعت حذف  یا اصلاح اطلاعات  : ( " & date_hazf & "   )  توسط کاربر با کد   " & CType(grid.CurrentItem, System.Data.DataRowView).Item("kod_anbardar").ToString)
        Catch ex As Exception
        End Try
    End Sub


    Private Sub namayesh_menu_asli()
        ' Replaces the page content with the object held in my_Content.
        Me.Content = my_Content
    End Sub

    Private Sub group_grid_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles group_grid.PreviewKeyDown

        ' Delete removes the focused row only when sabt is unchecked and del_record is enabled,
        ' through the same confirmed path as the button.
        If sabt.ischecked = True Then Exit Sub
        If e.Key = Key.Delete And del_record.IsEnabled Then
            _delete(0)
        End If

    End Sub

    Private Sub fi_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles fi.GotFocus
        ' Quotes in the kala value are doubled before it is placed inside the SQL string literal.
        Dim sal_ang As String = Replace(combokala.value_combo, "'", "''")
        Dim fi_vahed As Double = CDbl(tak_Data(" select dbo.fi_vahed_frosh_new('" & sal_ang & "')"))
        fi.Text = fi_vahed.ToString
    End Sub


    ''' <summary>
    ''' Fills ojrat when it gains focus, from the per-unit price returned by dbo.fi_vahed_frosh_new.
    ''' </summary>
    Private Sub ojrat_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles ojrat.GotFocus
        Dim sal_ang As String = Replace(combokala.value_combo, "'", "''")
        Dim fi_vahed As Double = CDbl(tak_Data(" select dbo.fi_vahed_frosh_new('" & sal_ang & "')"))
        Dim javaher_or_tala As Integer = CInt(tak_Data(" select dbo.javaher_or_tala_inkharid('" & sal_ang & "','" & sal_mali & "')"))
        ' A positive javaher_or_tala_inkharid result makes ojrat a total, price times vazn; for
        ' example, 200000 times 3 gives 600000. It also sets noe_ojrat True, which changes how
        ' grid_SelectedItemChanged displays ojrat.
        If javaher_or_tala > 0 Then
            ojrat.Text = fi_vahed.ToString * vazn.EditValue

            noe_ojrat = True
            If noe_ojrat = False Then
                GroupFrame_ojrat.Header = "اجرت گرمی به ریال"
            Else
                GroupFrame_ojrat.Header = "اجرت کل و ارزش سنگ ها"
            End If
        Else
            ' In the other case, noe_ojrat decides between the per-unit price and the price
            ' multiplied by the weight.
            If noe_ojrat = False Then
                ojrat.Text = fi_vahed.ToString
            Else
                ojrat.Text = (fi_vahed * vazn.EditValue).ToString

            End If
        End If

    End Sub

    Private Sub label_kharidar_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles label_kharidar.MouseDown
        Dim code_ashkhas As String = payam_kod_bedehkaran_tala()
        Dim helper As Integer = 0
    End Sub
    Private Sub frosh_del_form_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.KeyDown
    End Sub

#Region "namayesh_faktor"
    ''' <summary>
    ''' Copies the selected list entry into shomareh and the date picker and then shows that factor.
    ''' </summary>
    Private Sub combo_shomareh_SelectionChanged()
        If combo_shomareh.SelectedIndex < 0 Then Exit Sub
        ' Stops when the list has items but the selection is blank, or when combo_not_chage is
        ' set; combo_not_chage lets code change the selection without triggering a reload.
        If combo_shomareh.Items.Count > 0 And (combo_shomareh.SelectedValue.ToString = "" Or combo_shomareh.Text = "" Or combo_not_chage) Then Exit Sub
        shomareh.Text = combo_shomareh.SelectedValue.ToString
        tarikh_persianDatePicker.Text = DirectCast(combo_shomareh.SelectedItem, System.Data.DataRowView).Row.ItemArray(0).ToString
        namayesh_factor()
    End Sub
    ''' <summary>
    ''' Switches tab_control_1 to its first page and reopens the factor recorded in the shared
    ''' shomareh_factor_frosh and tarikh_factor_frosh.
    ''' </summary>
    Private Sub faktor_moshakhas()
        tab_control_1.SelectedIndex = 0
        shomareh.Text = shomareh_factor_frosh
        tarikh_persianDatePicker.Text = tarikh_factor_frosh
        namayesh_factor()

    End Sub
    Private Sub faktor_ghabli()
        Try
            ' With an empty grid the index stays where it is, so the same entry is re-shown
            ' instead of skipping one.
            If grid.VisibleRowCount = 0 Then
                combo_shomareh.SelectedIndex = combo_shomareh.SelectedIndex
            Else
                combo_shomareh.SelectedIndex = combo_shomareh.SelectedIndex - 1
            End If
        Catch ex As Exception

        End Try
        ' Clamps to the first entry, so moving back from index 0 stays on 0.
        If combo_shomareh.SelectedIndex < 0 Then
            combo_shomareh.SelectedIndex = 0
        End If
        combo_shomareh_SelectionChanged()
    End Sub

    Private Sub faktor_badi()
        ' Moves forward by one; when this leaves the index negative,
        ' combo_shomareh_SelectionChanged returns without loading anything.
        combo_shomareh.SelectedIndex = combo_shomareh.SelectedIndex + 1
        combo_shomareh_SelectionChanged()
    End Sub
    Private Sub avalin_faktor()
        ' Resets tab_control to the starting tab for the accounting mode before jumping, which
        ' rebuilds the entry layout.
        If noe_hesabdari = 0 Then
            tab_control.SelectedIndex = 0
        Else
            tab_control.SelectedIndex = 4

        End If
        combo_shomareh.SelectedIndex = 0
        combo_shomareh_SelectionChanged()
    End Sub
    Private Sub akharin_faktor()
        If noe_hesabdari = 0 Then
            tab_control.SelectedIndex = 0
        Else
            tab_control.SelectedIndex = 4

        End If
        ' With an empty list this gives -1, and combo_shomareh_SelectionChanged then returns
        ' without loading anything.
        combo_shomareh.SelectedIndex = combo_shomareh.Items.Count - 1
        combo_shomareh_SelectionChanged()
    End Sub
    Private Sub factorjadid()

    End Sub
#End Region


    Private Sub tarikh_persianDatePicker_SelectedDateChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles tarikh_persianDatePicker.SelectedDateChanged
        Try
            ' Dates outside the range checked by kontrol_tarikh_salmali are rejected, and focus
            ' returns to the picker.
            If (Not kontrol_tarikh_salmali(tarikh_persianDatePicker.Text)) Then
                msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                tarikh_persianDatePicker.Focus()
                Exit Sub
            End If

            ' In edit mode, changing the date renames the current factor to the new date and
            ' number instead of just opening another one.
            If checbox_eslah.IsChecked.GetValueOrDefault() Then
                checbox_eslah.IsChecked = False
                tagit_tarikh_shomareh()
            End If
            namayesh_factor()
            combo_noe_anbar.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub shomareh_KeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles shomareh.KeyDown
        ' Enter moves focus to the date picker unless a new record is being entered.
        If e.Key = Key.Enter And Not new_record Then
            tarikh_persianDatePicker.Focus()
        End If
        If e.Key = Key.Enter Then
            If checbox_eslah.IsChecked.GetValueOrDefault() Then
                checbox_eslah.IsChecked = False
                tagit_tarikh_shomareh()
            End If
            ' Sets the list's text to keep it in step with the typed number, then loads the
            ' factor.
            combo_shomareh.Text = shomareh.Text
            namayesh_factor()
        End If
    End Sub

    ''' <summary>
    ''' Reloads grid only when the date and number differ from the last load; for example, date D
    ''' with number 15 is stored as the string D15, and entering the same pair again is a no-op.
    ''' </summary>
    Private Sub namayesh_factor()
        Try
            If shomareh.Text = "" Then
                Exit Sub
            End If
            If tarikh_persianDatePicker.Text & shomareh.Text = tarikh_shomareh_old Then
                Exit Sub
            Else

                grid.ItemsSource = databasetable("select * from dbo.frosh_del_faktor('" & num_Integer(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "')")
                ' A first row without a positive id marks the factor as new.
                If Not grid.GetCellValue(0, "id") > 0 Then
                    factor_new = True

                End If
                ghimat_roz_tala.Text = arzesh_roz_tala.ToString
                grid.Focus()


            End If
        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & tarikh, "پیام سیستم", 1)
        End Try
        ' Recorded even when the load failed, so the same pair is not retried until the date or
        ' the number changes.
        tarikh_shomareh_old = tarikh_persianDatePicker.Text & shomareh.Text
    End Sub
    ''' <summary>
    ''' Renames the factor shown in the focused grid row to the date and number currently in the
    ''' editors; this requires a focused row and an unchecked sabt.
    ''' </summary>
    Private Sub tagit_tarikh_shomareh()
        If sabt.ischecked = True Then
            msgbox1("در صورت تمایل  به  تغییر تاریخ و شماره  بایستی  فاکتور را از ثبت خارج کنید", "", 1)
            Exit Sub
        End If
        If msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", 4, "تغییر شماره و تاریخ فاکتور") <> 6 Then
            Exit Sub
        End If
        Dim tarikh_new As String
        Dim tarikh_old As Object
        Dim shomareh_old As Object
        tarikh_old = CType(grid.CurrentItem, System.Data.DataRowView).Item("tarikh_frosh")
        shomareh_old = CType(grid.CurrentItem, System.Data.DataRowView).Item("frosh_shomareh_factor")
        ' Removes the automatic hesab_asnad_auto documents of types 2 and 88 for both the old pair
        ' and the new pair in the current sal_mali, then moves the frosh rows to the new pair.
        sqlExecute("delete hesab_asnad_auto where  bayegani='" & sal_mali & "' and   ((tarikh_factor='" & Replace(Convert.ToString(tarikh_old), "'", "''") & "' and shomareh_factor=" & Convert.ToInt32(shomareh_old) & ") or (tarikh_factor='" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "' and shomareh_factor=" & Convert.ToInt32(shomareh.Text) & "))  and (noe IN (2, 88)) ")
        tarikh_new = "update frosh set tarikh_frosh='" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "',frosh_shomareh_factor= '" &
                         Replace(shomareh.Text, "'", "''") & "'  where tarikh_frosh='" & Replace(Convert.ToString(tarikh_old), "'", "''") & "' and frosh_shomareh_factor= '" & Replace(Convert.ToString(shomareh_old), "'", "''") & "'"
        Try
            tak_Data(tarikh_new)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Exit Sub
        End Try
        Dim help1 As Integer
        help1 = combo_shomareh.SelectedIndex
        ' Clearing the cache makes the next namayesh_factor call reload the grid even if the pair
        ' looks unchanged.
        tarikh_shomareh_old = ""
        ' The list is rebuilt because the renamed pair changes its contents, and the previous
        ' index is restored; after a rename that index can point to a different entry.
        combo_shomareh.ItemsSource = databasetable("SELECT DISTINCT  tarikh_frosh as tarikh,frosh_shomareh_factor as shomareh  FROM dbo.frosh_del   where bayegani ='" & sal_mali & "' order by tarikh_frosh,frosh_shomareh_factor ").DefaultView
        combo_shomareh.SelectedIndex = help1
        msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)

    End Sub


    Private Sub tedad_LostFocus(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles tedad.LostFocus
        ' Only modes 0 to 2 derive weight from the count: the weight per item from dbo.vazn times
        ' tedad, for example 2.5 times 4 gives 10.
        If tab_index < 3 Then
            If tedad.EditValue > 0 Then
                vazn.Text = (CDbl(tak_Data(" select dbo.vazn('" & sal_mali & "','" & Replace(combokala.Text, "'", "''") & "')")) * Convert.ToDouble(tedad.Text))

            End If
        End If
    End Sub

    Private Sub tab_control_1_SelectionChanging(sender As Object, e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles tab_control_1.SelectionChanging

    End Sub

    ''' <summary>
    ''' Reopens the factor referenced by the last grid selection.
    ''' </summary>
    Private Sub fakor_entekhab()
        faktor_moshakhas()

    End Sub
End Class
