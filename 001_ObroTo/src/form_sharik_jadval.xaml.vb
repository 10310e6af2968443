Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.LayoutControl
Imports DevExpress.Xpf.NavBar
Imports DevExpress.Xpf.Controls
Imports System.Windows.Input
Imports System.Windows.Forms
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports System.Windows.Controls.Primitives
''' <summary>
''' WPF form that edits rows of the Sharik_jadval table in a DevExpress grid. A table number chosen
''' in combo_shomareh or combo_shomareh2 loads that table's rows through the sharik_jadval_shomareh
''' function. The entry fields add rows through save_insert. In-grid cell edits are captured by
''' CellValueChanged and then written back or rolled back when focus leaves the row or column.
''' </summary>
Public Class form_sharik_jadval
    ''' <summary>
    ''' Virtual-key code passed to keybd_event so that Enter can be turned into a Tab press and
    ''' release.
    ''' </summary>
    Const VK_TAB As Byte = &H9
    Dim _eslah As Boolean
    Dim _Changing As Boolean
    ''' <summary>
    ''' Hold the last captured cell edit; the focus-change handlers treat the two values differing
    ''' as a pending change.
    ''' </summary>
    Dim old_value, new_value As String
    Dim col_chang_name As String
    ''' <summary>
    ''' Grid row handle of the last edit, selection or new row; rollback is skipped when it is
    ''' negative.
    ''' </summary>
    Dim row_chang As Integer
    Dim _id As String
    ''' <summary>
    ''' While set, Enter is not converted to Tab; save_insert clears it on every call.
    ''' </summary>
    Dim new_record As Boolean
    Dim delete_ok As Boolean
    Private _kod_sahamdar As Integer

    Public Sub New()
        InitializeComponent()
        Me.Uid = "قرارداد های شرکاء"
    End Sub

    ''' <summary>
    ''' Fills the lookups on load: people with noe = 4 for the shareholder combo, and the distinct
    ''' table numbers. The highest number is preselected, or 0 when the view has no rows (isnull).
    ''' </summary>
    Private Sub page_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        Dim str As String = "SELECT  id AS [کد سهامدار], name AS [نام سهامدار]  FROM dbo.ashkhas WHERE  (noe = 4)"
        combo_sahamdar.ItemsSource = databasetable(str).DefaultView

        str = "SELECT shomareh  FROM View_shark_jadval   GROUP BY shomareh "
        combo_shomareh2.ItemsSource = databasetable(str).DefaultView
        combo_shomareh2.Text = tak_Data("select isnull(max(shomareh),0) from View_shark_jadval")

    End Sub

    ''' <summary>
    ''' Outside a new record, Enter sends a synthetic Tab key down (flag 0) then key up (flag 2), so
    ''' focus moves to the next cell.
    ''' </summary>
    Private Sub view_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        If e.Key = Key.Enter And Not new_record Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub del_record_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record.Click
        _delete()
    End Sub

    ''' <summary>
    ''' _eslah keeps the clicked state even when the permission check then refuses it. Grid editing
    ''' is only switched when dasrasi_sabt_eslah allows edits for this user on tarikh_roz.
    ''' </summary>
    Private Sub checbox_eslah_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        _eslah = CBool(checbox_eslah.IsChecked)
        If Not dasrasi_sabt_eslah("قرارداد های شرکاء", tarikh_roz, CStr(id_user)) Then
            msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
            checbox_eslah.IsChecked = False
            Exit Sub
        End If
        view.AllowEditing = CBool(checbox_eslah.IsChecked)

    End Sub

    ''' <summary>
    ''' The IsInitialized guard matters because Checked/Unchecked can fire inside
    ''' InitializeComponent before afzodan exists.
    ''' </summary>
    Private Sub checbox_eslah_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        If Not IsInitialized Then Exit Sub
        If checbox_eslah.IsChecked = True Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If
    End Sub

    ''' <summary>
    ''' Records a pending cell edit for the focus-change handlers. Negative row handles, such as the
    ''' new-item row, are ignored.
    ''' </summary>
    Private Sub view_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged

        If e.RowHandle < 0 Then Exit Sub
        row_chang = view.FocusedRowHandle

        If e.Column.FieldName = "name" Then

        End If
        _id = CType((grid.CurrentItem), DataRowView).Item(("id")).ToString

        ' If e.OldValue is Nothing, its ToString throws and control jumps to L0. If either value
        ' is DBNull, the test fails and execution also falls to L0. There an empty old value is
        ' recorded, so a null cell filled with "7" becomes old "" and new "7". Clearing a cell to
        ' DBNull records nothing. Changing "5" to "7" records old "5" and new "7"; an unchanged
        ' value leaves the previous state.
        On Error GoTo L0
        Dim rwc As Integer
        rwc = view.FocusedRowHandle
        If Not (e.OldValue Is DBNull.Value) And Not (e.Value Is DBNull.Value) Then
            If e.OldValue.ToString <> e.Value.ToString Then
                _Changing = True
                old_value = e.OldValue.ToString
                new_value = e.Value.ToString
                col_chang_name = e.Column.FieldName
            End If
            Exit Sub
        End If
L0:
        If Not (e.Value Is DBNull.Value) Then
            _Changing = True
            old_value = ""
            new_value = e.Value.ToString
            col_chang_name = e.Column.FieldName
        Else

        End If

    End Sub

    ''' <summary>
    ''' When focus leaves the row with a change pending, the cell is restored and editing turned off
    ''' outside edit mode; in edit mode the change is saved. Both branches make old_value equal
    ''' new_value, so the same change is not handled twice.
    ''' </summary>
    Private Sub grid_CurrentItemChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged

        If old_value <> new_value Then
            If row_chang >= 0 And CBool(Not checbox_eslah.IsChecked) Then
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
    ''' Same rule as grid_CurrentItemChanged, applied when focus moves to another column in the same
    ''' row.
    ''' </summary>
    Private Sub grid_CurrentColumnChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        If old_value <> new_value Then
            If row_chang >= 0 And CBool(Not checbox_eslah.IsChecked) Then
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
    ''' Updates only the one changed column, named by col_chang_name, of the row whose id is _id;
    ''' single quotes in the value are doubled. If the update throws, the message is shown and the
    ''' grid cell is reset to old_value.
    ''' </summary>
    Private Sub save_chang()
        Dim save_str As String = "update Sharik_jadval set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & _id
        Try
            tak_Data(save_str)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try
        grid.RefreshRow(row_chang)
    End Sub

    ''' <summary>
    ''' Copies the current row into the entry controls so it can be resubmitted through save_insert.
    ''' Any exception, for example when there is no current item, is swallowed.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            row_chang = view.FocusedRowHandle
            combo_sahamdar.Text = CType((grid.CurrentItem), DataRowView).Item(("name")).ToString
            textbox_sharh.Text = CType((grid.CurrentItem), DataRowView).Item(("sharh_jadval")).ToString
            textbox_sahm_sahamdar.Text = CType((grid.CurrentItem), DataRowView).Item(("sahm_sahamdar")).ToString
            combo_shomareh.Text = CType((grid.CurrentItem), DataRowView).Item(("shomareh")).ToString
        Catch ex As Exception

        End Try

    End Sub


    Private Sub view_InitNewRow(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle
    End Sub

    ''' <summary>
    ''' Adds a row from the entry fields. In edit mode, after confirmation, the current row is
    ''' deleted once the insert succeeds, so an edit is an insert followed by a delete. Returns
    ''' False when the user declines or the insert fails.
    ''' </summary>
    Function save_insert() As Boolean
        new_record = False
        delete_ok = False
        Dim shomareh As Integer
        Dim sharh_jadval, shomareh_jadval As String
        Dim insert_ok As Boolean
        Dim insert_str, new_record_str As String
        ' The edit confirmation is only asked when the first grid row has an id, that is, when the
        ' grid shows data.
        If Not grid.GetCellValue(0, "id") = vbNullString Then
            If checbox_eslah.IsChecked = True Then
                Dim answer = msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", vbYesNo, "اصلاح رکورد")
                If answer = vbYes Then
                    delete_ok = True
                Else
                    Return False
                End If
            End If
        End If

        shomareh_jadval = combo_shomareh.Text
        ' A blank table number defaults to 1, and an empty shareholder selection falls back to the
        ' first item.
        If LTrim(RTrim(shomareh_jadval)) = "" Then shomareh_jadval = 1
        If combo_sahamdar.SelectedIndex < 0 Then combo_sahamdar.SelectedIndex = 0
        sharh_jadval = str_num(textbox_sharh.Text)
        ' The local named shomareh holds the numeric value of textbox_sahm_sahamdar and is written
        ' to the sahm_sahamdar column.
        shomareh = CInt(num(textbox_sahm_sahamdar.Text))
        _kod_sahamdar = CInt(combo_sahamdar.EditValue)
        Try
            insert_str = "INSERT INTO Sharik_jadval   (sharh_jadval,shomareh,kod_sahamdar,sahm_sahamdar)" & _
            "   VALUES('" & Replace(sharh_jadval, "'", "''") & "','" & Replace(shomareh_jadval, "'", "''") & "','" & _kod_sahamdar & "','" & shomareh & "')"
            tak_Data(insert_str)
            insert_ok = True

        Catch ex As Exception
            ' Any insert error is reported with the same fixed message, whatever its cause.
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Return False
        End Try

        Dim rwc As Integer
        rwc = view.FocusedRowHandle
        ' The former position is clamped to 0 so focus can return to it after a replacement.
        If rwc < 0 Then rwc = 0
        If insert_ok Then
            If delete_ok Then
                Try
                    ' The grid is only reloaded after this delete, so the current item still
                    ' points at the row being replaced.
                    Dim delete_str As String = "delete  Sharik_jadval  where id = " & CType((grid.CurrentItem), DataRowView).Item(("id"))
                    sqlExecute(delete_str)
                    If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                        view.DeleteRow(view.FocusedRowHandle)

                    End If
                Catch ex As Exception
                    msgbox1(ex.Message, "پیام29 سیستم", 0)
                End Try
            End If
            grid.ItemsSource = databasetable("select * from dbo.sharik_jadval_shomareh('" & Replace(shomareh_jadval, "'", "''") & "')")

        End If
        If insert_ok Then
            ' Every row with the same table number gets the new description. For example,
            ' inserting into table 3 with description X overwrites sharh_jadval on all rows where
            ' shomareh is 3.
            new_record_str = "update  Sharik_jadval  set sharh_jadval='" & Replace(sharh_jadval, "'", "''") & "' where shomareh='" & Replace(shomareh_jadval, "'", "''") & "'"
            sqlExecute(new_record_str)
        End If
        Dim str As String = "SELECT shomareh  FROM View_shark_jadval   GROUP BY shomareh "
        combo_shomareh2.ItemsSource = databasetable(str).DefaultView
        combo_shomareh2.Text = shomareh_jadval
        ' A new row leaves focus on the last visible row; a replaced row keeps its former
        ' position.
        If Not delete_ok Then
            view.MoveFocusedRow(grid.VisibleRowCount - 1)
        Else
            view.MoveFocusedRow(rwc)
        End If
        delete_ok = False
        Return True

    End Function
    ''' <summary>
    ''' After confirmation, deletes the focused row from the database by its id, removes it from the
    ''' grid, then refocuses the grid and opens the editor.
    ''' </summary>
    Private Sub _delete()

        grid.Focus()
        Dim answer = msgbox_hazf("آيا مايليد این  رکورد حذف شود", vbYesNo, "حذف رکورد")
        If answer = vbYes Then
            Try
                Dim delete_str As String = "delete  Sharik_jadval  where id = " & grid.GetCellValue(view.FocusedRowHandle, "id")
                sqlExecute(delete_str)

                If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                    view.DeleteRow(view.FocusedRowHandle)

                End If
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()

            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Deletes every row whose shomareh matches combo_shomareh. Non-numeric text makes
    ''' Convert.ToInt32 throw, and the message is shown. The grid is emptied only when the delete
    ''' succeeds.
    ''' </summary>
    Private Sub _delete_kol_jadval()

        Dim answer = msgbox_hazf("آيا مايليد این  جدول حذف شود", vbYesNo, "حذف کل جدول")
        If answer = vbYes Then
            Try
                Dim delete_str As String = "delete  sharik_jadval  where  shomareh  = " & Convert.ToInt32(combo_shomareh.Text)
                sqlExecute(delete_str)
                grid.ItemsSource = Nothing
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try

        End If
    End Sub

    Private Sub group_vorod_1_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group_vorod_1.PreviewKeyDown
        If e.Key = Key.Enter And Not new_record Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Also wired to DragEnter, so dragging onto the button runs a save. The Boolean result is
    ''' ignored.
    ''' </summary>
    Private Sub afzodan_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click, afzodan.DragEnter
        save_insert()
        textbox_sharh.Focus()
    End Sub

    Private Sub Image_MouseDown_2(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

    End Sub


    ''' <summary>
    ''' The Delete key acts like the delete button, but only while that button is enabled.
    ''' </summary>
    Private Sub lanvatro_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles lanvatro.PreviewKeyDown
        If e.Key = Key.Delete And del_record.IsEnabled Then
            _delete()
        End If
    End Sub
    ''' <summary>
    ''' Each text change reloads the grid. Non-numeric or partial text throws inside
    ''' Convert.ToInt32, which is ignored, so the previous rows stay shown.
    ''' </summary>
    Private Sub combo_shomareh_TextChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.TextChangedEventArgs) Handles combo_shomareh.TextChanged
        Try
            grid.ItemsSource = databasetable(" select * from dbo.sharik_jadval_shomareh('" & Convert.ToInt32(combo_shomareh.Text) & "')")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub combo_shomareh2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles combo_shomareh2.SelectedIndexChanged
        Try
            grid.ItemsSource = databasetable(" select * from dbo.sharik_jadval_shomareh('" & Replace(combo_shomareh2.Text, "'", "''") & "')")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub del_record_kol_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record_kol.Click
        _delete_kol_jadval()
    End Sub

    ''' <summary>
    ''' save_insert reads combo_sahamdar.EditValue again before inserting, so this value is
    ''' overwritten there.
    ''' </summary>
    Private Sub combo_sahamdar_SelectedIndexChanged(sender As Object, e As RoutedEventArgs) Handles combo_sahamdar.SelectedIndexChanged
        _kod_sahamdar = CInt(CType(e.Source, LookUp.LookUpEdit).EditValue)
    End Sub
End Class
