Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports System.Windows
Imports System.Windows.Input

Public Class form_sharik
    ''' <summary>
    ''' Win32 virtual-key code for Tab. The Enter-key handlers pass it to keybd_event to fake a Tab
    ''' keystroke.
    ''' </summary>
    Const VK_TAB As Byte = &H9
    Private _eslah As Boolean
    Private _Changing As Boolean
    ''' <summary>
    ''' Pending cell-edit state. view_CellValueChanged fills these fields, and the row and column
    ''' change handlers read them. The handlers treat old_value equal to new_value as "nothing
    ''' pending".
    ''' </summary>
    Dim old_value, new_value As String, col_chang_name As String, row_chang As Integer
    ''' <summary>
    ''' Id of the grid row whose cell was last changed, kept as text. save_chang appends it unquoted
    ''' to its where clause.
    ''' </summary>
    Dim _id As String
    ''' <summary>
    ''' new_record gates the Enter-to-Tab handlers, which act only while it is False. delete_ok
    ''' makes save_insert delete the focused row after inserting a new one, so an edit is done as
    ''' insert then delete.
    ''' </summary>
    Dim new_record, delete_ok As Boolean

    Public Sub New()
        InitializeComponent()
        ' Uid is the key passed to every dasrasi_user permission check on this form (save, edit
        ' and delete).
        Me.Uid = "قرارداد های شرکاء"
    End Sub

    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        grid.Focus()
        ' save_insert casts each combo SelectedItem to DataRowView. Both sources yield DataRowView
        ' items: one is given the DefaultView, and WPF binds the other DataTable through its
        ' default view.
        combo_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_groh_kala.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_tafzil_group")
        ' The same query is run again after every insert and delete to refresh the grid.
        grid.ItemsSource = takdata_execute_table.databasetable(" select * from  View_sharik_sood_bar_asas_kok_kala ")
        ' These are the default date range, from the global year start and end values. Selecting a
        ' grid row overwrites them.
        tarikh_az.Text = shoroe_sal
        tarikh_ta.Text = payan_sal
        data_sharik_b()
    End Sub
    ''' <summary>
    ''' Loads five settings from the first row of options into text boxes. afzodan1_Click writes the
    ''' same five columns back.
    ''' </summary>
    Private Sub data_sharik_b()
        textbox_darsad11.Text = takdata_execute_table.tak_Data("select top(1) sahm_darsadi_roz_shemar from options").ToString
        textbox_darsad12.Text = takdata_execute_table.tak_Data("select top(1) sahm_sod_jadval_1 from options").ToString
        textbox_darsad13.Text = takdata_execute_table.tak_Data("select top(1) sahm_sod_jadval_2 from options").ToString

        shomareh_jadval1000.Text = takdata_execute_table.tak_Data("select top(1) shomareh_jadval_1 from options").ToString
        shomareh_jadval2000.Text = takdata_execute_table.tak_Data("select top(1) shomareh_jadval_2 from options").ToString


    End Sub
    ''' <summary>
    ''' Sends a Tab key-down (flag 0) then key-up (flag 2) on Enter, so Enter moves focus like Tab.
    ''' This happens only while new_record is False.
    ''' </summary>
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        If e.Key = Key.Enter And new_record = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
    Private Sub del_record_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record.Click
        _delete()
    End Sub

    ''' <summary>
    ''' Checks whether this user may edit on today's date (tarikh_roz). If not, it unchecks the box
    ''' and leaves AllowEditing unchanged. Otherwise grid editing follows the checkbox.
    ''' </summary>
    Private Sub checbox_eslah_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        _eslah = checbox_eslah.IsChecked.Value
        If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) = False Then
            msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
            checbox_eslah.IsChecked = False
            Exit Sub
        End If
        view.AllowEditing = checbox_eslah.IsChecked.Value

    End Sub

    ''' <summary>
    ''' Checked and Unchecked can be raised while the XAML is still loading, so the IsInitialized
    ''' guard skips them. The caption switch lets the single afzodan button serve for both saving
    ''' and editing through save_insert.
    ''' </summary>
    Private Sub checbox_eslah_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        If Not IsInitialized Then
            Exit Sub
        End If
        If checbox_eslah.IsChecked = True Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If

    End Sub
    ''' <summary>
    ''' Records a pending change. Row handles below zero are ignored. If both values are non-null
    ''' and differ, both are stored. If the old value is DBNull, the L0 block stores "" as
    ''' old_value: a change from DBNull to 5 gives old_value "" and new_value "5".
    ''' </summary>
    Private Sub view_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        If e.RowHandle < 0 Then
            Exit Sub
        End If
        row_chang = view.FocusedRowHandle

        If e.Column.FieldName = "name" Then

        End If
        _id = DirectCast(grid.CurrentItem, DataRowView)(("id")).ToString()

        ' A runtime error in the comparison also jumps to L0. For example, when e.OldValue is
        ' Nothing, ToString throws and the change is recorded as coming from "".
        On Error GoTo L0
        Dim i As Integer = view.FocusedRowHandle

        If Not DBNull.Value.Equals(e.OldValue) And Not DBNull.Value.Equals(e.Value) Then

            If Not e.OldValue.ToString = e.Value.ToString Then
                _Changing = True
                old_value = e.OldValue.ToString
                new_value = e.Value.ToString
                col_chang_name = e.Column.FieldName
            End If
            ' This exit keeps the L0 block for null old values and errors only.
            Exit Sub

        End If
L0:

        If Not DBNull.Value.Equals(e.Value) Then
            _Changing = True
            old_value = ""
            new_value = e.Value.ToString
            col_chang_name = e.Column.FieldName

        Else

        End If
    End Sub
    ''' <summary>
    ''' Runs when focus leaves the row. With the edit box unchecked and a valid row_chang, the cell
    ''' is reset to old_value and editing is turned off. Otherwise save_chang writes new_value. Both
    ''' branches make the two values equal, which clears the pending change.
    ''' </summary>
    Private Sub grid_CurrentItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged

        If old_value <> new_value Then
            If row_chang >= 0 And checbox_eslah.IsChecked.Value = False Then
                view.AllowEditing = False
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
            Else
                save_chang()
                old_value = new_value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same logic as grid_CurrentItemChanged. Whichever of the two events fires first handles the
    ''' pending change, and the other then finds nothing to do.
    ''' </summary>
    Private Sub grid_CurrentColumnChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        If old_value <> new_value Then
            If row_chang >= 0 And checbox_eslah.IsChecked.Value = False Then
                view.AllowEditing = False
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
            Else
                save_chang()
                old_value = new_value
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the grid field name as the column name and doubles single quotes in the value. For
    ''' example, darsah_sahm changed to 12 on id 7 gives "update … set darsah_sahm='12' where id =
    ''' 7". On failure it shows the message and puts old_value back in the cell.
    ''' </summary>
    Private Sub save_chang()
        Dim sql As String = "update sharik_sood_bar_asas_kod_kala set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & _id
        Try
            takdata_execute_table.tak_Data(sql)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try
        grid.RefreshRow(row_chang)
    End Sub

    ''' <summary>
    ''' Copies the current row into the entry controls, so save_insert can save them again as an
    ''' edit. Any exception, such as no current item, is swallowed and the controls keep their
    ''' previous text.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try

            row_chang = view.FocusedRowHandle
            textbox_darsad.Text = DirectCast(grid.CurrentItem, DataRowView)(("darsah_sahm")).ToString()
            combo_groh_kala.Text = DirectCast(grid.CurrentItem, DataRowView)(("نام")).ToString()
            combo_anbar.Text = DirectCast(grid.CurrentItem, DataRowView)(("name")).ToString()

            tarikh_az.Text = DirectCast(grid.CurrentItem, DataRowView)(("az_tarikh")).ToString()
            tarikh_ta.Text = DirectCast(grid.CurrentItem, DataRowView)(("to_tarikh")).ToString()

            shomareh_jadval.Text = DirectCast(grid.CurrentItem, DataRowView)(("shomareh_jadval")).ToString()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Points row_chang at the newly started row, so the change handlers target it.
    ''' </summary>
    Private Sub view_InitNewRow(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle
    End Sub
    ''' <summary>
    ''' Returns False when permission is denied, the edit is declined, a field is empty or the
    ''' insert fails. Otherwise it returns True after reloading the grid and moving focus.
    ''' </summary>
    Public Function save_insert() As Boolean
        If Not dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If
        new_record = False
        delete_ok = False

        ' The edit confirmation is asked only while the edit box is checked and row 0 of the grid
        ' holds an id.
        If Not grid.GetCellValue(0, "id") = Nothing Then
            If checbox_eslah.IsChecked = True Then
                If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", MessageBoxButton.YesNo, "اصلاح رکورد") = MessageBoxResult.Yes Then
                    delete_ok = True
                Else
                    Return False

                End If
            End If
        End If

        ' The two combo codes stay Nothing when no item is selected. In VB, Nothing = "" is True,
        ' so the completeness check below also catches them.
        Dim monfaat, kod_groh_kala, kod_anbar, tarikh_az, tarikh_ta, shomareh_jadval As String

        monfaat = StoredProcedures.str_num(textbox_darsad.Text)
        If combo_groh_kala.SelectedItem IsNot Nothing Then kod_groh_kala = DirectCast(combo_groh_kala.SelectedItem, DataRowView)(("id")).ToString()
        If combo_anbar.SelectedItem IsNot Nothing Then kod_anbar = DirectCast(combo_anbar.SelectedItem, DataRowView)(("id")).ToString()
        tarikh_az = StoredProcedures.str_num(Me.tarikh_az.Text)
        tarikh_ta = StoredProcedures.str_num(Me.tarikh_ta.Text)

        shomareh_jadval = StoredProcedures.str_num(Me.shomareh_jadval.Text)
        ' All six values must be non-empty after str_num, or nothing is written.
        If monfaat = "" Or kod_groh_kala = "" Or kod_anbar = "" Or tarikh_az = "" Or tarikh_ta = "" Or shomareh_jadval = "" Then
            msgbox1("اطلاعات کامل  ثبت نشده است . بررسی گردد  ", "پیام سیستم", 0)
            Return False
        End If
        Dim b As Boolean
        Try
            ' shomareh_gharadad is always the literal 1. Every other value is quoted, with its
            ' single quotes doubled.
            Dim sql2 As String = "INSERT INTO sharik_sood_bar_asas_kod_kala " & "(shomareh_gharadad,kod_anbar,az_tarikh ,to_tarikh,darsah_sahm ,shomareh_jadval,kod_groh)" & " VALUES(" & "1" & ",'" & Replace(kod_anbar, "'", "''") & "','" & Replace(tarikh_az, "'", "''") & "','" & Replace(tarikh_ta, "'", "''") & "','" & Replace(monfaat, "'", "''") & "','" & Replace(shomareh_jadval, "'", "''") & "','" & Replace(kod_groh_kala, "'", "''") & "')"
            takdata_execute_table.tak_Data(sql2)
            b = True
        Catch ex As Exception
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Return False
        End Try
        ' The focused position is captured before the grid reloads and clamped to 0, so an edit
        ' can return focus to the same position.
        Dim i As Integer = view.FocusedRowHandle
        If i < 0 Then i = 0
        If b = True Then
            If delete_ok Then
                Try
                    Dim sql As String
                    ' grid.CurrentItem is still the row selected before the insert, because the
                    ' grid reloads only after this delete.
                    sql = "delete  sharik_sood_bar_asas_kod_kala  where id = " & DirectCast(grid.CurrentItem, DataRowView)("id")
                    takdata_execute_table.sqlExecute(sql)
                Catch ex As Exception
                    msgbox1(ex.Message, "پیام28  سیستم", 0)
                End Try
            End If
            grid.ItemsSource = takdata_execute_table.databasetable(" select * from  View_sharik_sood_bar_asas_kok_kala ")

        End If
        ' A plain insert moves focus to the last visible row. An edit goes back to the saved
        ' position i.
        If delete_ok = False Then
            view.MoveFocusedRow(grid.VisibleRowCount - 1)

        Else

            view.MoveFocusedRow(i)
        End If
        ' Cleared so the next call starts without a pending delete.
        delete_ok = False
        Return True

    End Function
    ''' <summary>
    ''' Checks delete permission for this user and date, asks for confirmation, deletes by the
    ''' focused row's id and reloads the grid. On an error it shows the message and does not reload.
    ''' </summary>
    Private Sub _delete()
        grid.Focus()
        If dasrasi_user.dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", MessageBoxButton.YesNo, "حذف رکورد") = MessageBoxResult.Yes Then
            Try
                Dim sql As String
                sql = "delete  sharik_sood_bar_asas_kod_kala  where id = " & grid.GetCellValue(view.FocusedRowHandle, "id")
                takdata_execute_table.sqlExecute(sql)
                grid.ItemsSource = takdata_execute_table.databasetable(" select * from  View_sharik_sood_bar_asas_kok_kala ")
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Same Enter-to-Tab behaviour as the grid, for the first input group.
    ''' </summary>
    Private Sub group_vorod_1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group_vorod_1.PreviewKeyDown
        If e.Key = Key.Enter And new_record = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
    ''' <summary>
    ''' Same Enter-to-Tab behaviour for the second input group.
    ''' </summary>
    Private Sub group_vorod_2_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group_vorod_2.PreviewKeyDown
        If e.Key = Key.Enter And new_record = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
    
    ''' <summary>
    ''' DragEnter is handled too, so dragging over the button also runs save_insert. Focus then
    ''' returns to the percentage box for the next entry.
    ''' </summary>
    Private Sub afzodan_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click, afzodan.DragEnter
        Call save_insert()
        textbox_darsad.Focus()
    End Sub

    Private Sub Image_MouseDown_2(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

    End Sub

    ''' <summary>
    ''' The Delete key reaches _delete only while the del_record button is enabled, so that button's
    ''' state controls both ways of deleting.
    ''' </summary>
    Private Sub lanvatro_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles lanvatro.PreviewKeyDown
        If e.Key = Key.Delete Then
            If del_record.IsEnabled = True Then
                _delete()
            End If
        End If

    End Sub

    Private Sub jadval_buton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles jadval_buton.Click
        ' Hosts form_sharik_jadval in a new Win_Nemoneh through its user_control property. The
        ' report buttons below do the same with their own controls.
        Dim form As New form_sharik_jadval
        Dim win_nemoneh As New Win_Nemoneh
        win_nemoneh.user_control = form



    End Sub

    Private Sub mohasebeh_buton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles mohasebeh_buton.Click
        Dim w_w As New WaitWind
        StoredProcedures.mohasebeh_sharik()

    End Sub

    Private Sub afzodan1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan1.Click
        Dim sql As String

        ' The update has no where clause, so every row of options gets the five text box values,
        ' with single quotes doubled. data_sharik_b reads back only the top row.
        sql = "update options set sahm_darsadi_roz_shemar='" & Replace(textbox_darsad11.Text, "'", "''") & "',shomareh_jadval_1 ='" & Replace(shomareh_jadval1000.Text, "'", "''") & "',sahm_sod_jadval_1 ='" & Replace(textbox_darsad12.Text, "'", "''") & "',shomareh_jadval_2='" & Replace(shomareh_jadval2000.Text, "'", "''") & "',sahm_sod_jadval_2='" & Replace(textbox_darsad13.Text, "'", "''") & "'"
        takdata_execute_table.sqlExecute(sql)
    End Sub

    Private Sub gozaresh_kol_buton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles gozaresh_kol_buton.Click
        Dim form As New sharik_gozaresh_kol
        Dim win_nemoneh As New Win_Nemoneh
        win_nemoneh.user_control = form

    End Sub

    Private Sub gozaresh1_buton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles gozareh1_buton.Click
        Dim form As New sharik_gozaresh_sod_kala
        Dim win_nemoneh As New Win_Nemoneh
        win_nemoneh.user_control = form

    End Sub

    Private Sub gozareh2_buton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles gozaresh2_buton.Click
        Dim form As New sharik_gozaresh_sarmayeh
        Dim win_nemoneh As New Win_Nemoneh
        win_nemoneh.user_control = form
    End Sub

    Private Sub gozareh3_buton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles gozaresh3_buton.Click
        Dim form As New sharik_gozaresh_sarmayeh_kol
        Dim win_nemoneh As New Win_Nemoneh
        win_nemoneh.user_control = form

    End Sub


End Class
