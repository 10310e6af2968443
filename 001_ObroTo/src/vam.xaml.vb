Imports DevExpress.Xpf.Core
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Forms
Imports DevExpress.Xpf.Docking
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Media.Effects
Imports System.Windows.Threading


Public Class vam

    ''' <summary>
    ''' Created with the control; the constructor hands this instance to it through user_control.
    ''' </summary>
    Private ww As New Win_Nemoneh
    ''' <summary>
    ''' Windows virtual-key code for Tab, passed to keybd_event so that Enter behaves like Tab.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    Private _eslah As Boolean
    Private _Changing As Boolean
    ''' <summary>
    ''' Re-entry guard: set just before the code writes the jam cell itself, so the CellValueChanged
    ''' event that this write raises is skipped and not recorded as a user edit.
    ''' </summary>
    Private item_chang As Boolean
    ''' <summary>
    ''' old_value, new_value, col_chang_name and row_chang describe one pending edit; the
    ''' focus-change handlers treat a difference between old_value and new_value as an unsaved
    ''' change.
    ''' </summary>
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Private row_chang As Integer
    ''' <summary>
    ''' Key of the edited row, placed into the WHERE clause of the update in save_chang.
    ''' </summary>
    Private __id As String
    Private new_record As Boolean

    Public Sub New()
        InitializeComponent()
        ' The Uid is the key passed to every dasrasi_user permission check in this class.
        Me.Uid = "پرداختها"
        ww.user_control = Me
    End Sub

    Private Sub me_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' Enter in the month box of the date picker triggers the fiscal-year range check.
        AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        tarikh_persianDatePicker.mah_roz = True

        combo_ashkhas.sql_data_String = "SELECT name,id  FROM ashkhas  where noe in(4,3)"
        combo_ashkhas.SelectedIndex = 0


        view.ShowSearchPanelMode = DevExpress.Xpf.Grid.ShowSearchPanelMode.Always

        ' The LEFT OUTER JOIN keeps loan rows whose id_ashkhas has no match in ashkhas; their name
        ' column is null.
        grid.ItemsSource = databasetable("SELECT dbo.hoghogh_vam.*, dbo.ashkhas.name FROM  dbo.hoghogh_vam LEFT OUTER JOIN   dbo.ashkhas ON dbo.hoghogh_vam.id_ashkhas = dbo.ashkhas.id  ")
    End Sub

    Private Sub me_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = System.Windows.Input.Key.Enter Then
            ' Sends a Tab key-down and then a key-up (flag 2), so focus moves to the next control.
            Call keybd_event(VK_TAB, 0, 0, 0)
            Call keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click
        Dim sql As String

        ' No insert happens without save permission for this Uid and tarikh_roz.
        If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) = False Then

            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        ' An empty installment count defaults to 1, but an empty amount cancels the insert without
        ' a message.
        If tedad_ghest.Text = "" Then
            tedad_ghest.Text = "1"
        End If
        If text_ril_vam.Text = "" Then
            Exit Sub
        End If
        ' Every value is written as a quoted literal with each apostrophe doubled, so the server
        ' converts the text to the column types.
        sql = "insert into hoghogh_vam (id_ashkhas,tarikh_vam,ril_vam,tedad_ghest)  " & _
              "VALUES ('" & Replace(combo_ashkhas.value_combo, "'", "''") & _
                     "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & _
                     "','" & Replace(text_ril_vam.Text, "'", "''") & _
                     "','" & Replace(tedad_ghest.Text, "'", "''") & "')"


        sqlExecute(sql)
        ' Reloads the whole grid so that the inserted row appears together with its joined name.
        grid.ItemsSource = databasetable("SELECT dbo.hoghogh_vam.*, dbo.ashkhas.name FROM  dbo.hoghogh_vam LEFT OUTER JOIN   dbo.ashkhas ON dbo.hoghogh_vam.id_ashkhas = dbo.ashkhas.id  ")
        new_record = False
    End Sub

    Private Sub Button_Click_delete(sender As Object, e As RoutedEventArgs)
        _delete()
    End Sub

    Private Sub checkBox1_Click(sender As Object, e As RoutedEventArgs) Handles checkBox1.Click
        ' IsChecked is nullable, so an indeterminate state sets neither navigation style below.
        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked
        If checkBox1.IsChecked = True Then

            view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
        End If
        If checkBox1.IsChecked = False Then

            view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Row

        End If
    End Sub

    ''' <summary>
    ''' Records the edited cell as a pending change for the focus handlers to save or revert. In
    ''' columns whose names start with "item", jam is also adjusted by the difference, with DBNull
    ''' read as 0: jam 100 with an item changed from 30 to 50 gives 100 + 50 - 30 = 120.
    ''' </summary>
    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        Dim oldvalue As Double = 0.0
        Dim newvalue As Double = 0.0
        Dim m_oldvalue As String
        Dim m_newvalue As String

        If item_chang Then
            item_chang = False
            Exit Sub
        End If
        ' Negative handles belong to rows that are not data rows, so they are ignored.
        If e.RowHandle < 0 Then Exit Sub
        If Left(e.Column.FieldName, 4) = "item" Then
            If Not DBNull.Value.Equals(e.OldValue) Then
                oldvalue = CDbl(e.OldValue)
            End If

            If Not DBNull.Value.Equals(e.Value) Then
                newvalue = CDbl(e.Value)
            End If
            item_chang = True

            ' This write raises this event again at once; item_chang makes that nested call
            ' return, and the outer call then records the item edit.
            grid.SetCellValue(view.FocusedRowHandle, "jam", num(CType(grid.CurrentItem, DataRowView)("jam").ToString) + newvalue - oldvalue)
        End If

        __id = CType(e.Row, DataRowView)("id")

        Try
            Dim row_handle = view.FocusedRowHandle
            ' When both values are non-null, an edit is recorded only if its text changed, and the
            ' Exit Sub keeps the null-old branch below from running.
            If Not DBNull.Value.Equals(e.OldValue) And Not DBNull.Value.Equals(e.Value) Then
                If e.Value = Nothing Then
                    new_value = ""
                Else
                    new_value = e.Value.ToString
                End If


                If e.OldValue.ToString <> new_value Then
                    _Changing = True
                    old_value = e.OldValue.ToString

                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName

                End If
                Exit Sub
            End If
        Catch ex As Exception
            new_value = ""
        End Try

        ' Reached when the old value was DBNull: old_value becomes "", so any non-null new value
        ' counts as a change; a DBNull new value records nothing.
        Try
            If Not DBNull.Value.Equals(e.Value) Then
                _Changing = True
                old_value = ""

                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName
                new_value = e.Value.ToString


                Exit Sub
            End If
        Catch ex As Exception
            new_value = ""

        End Try

    End Sub

    Private Sub grid_CurrentItemChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        ' When editing is unchecked, the cell is restored to old_value and editing is switched
        ' off; otherwise the change is saved and the pending state cleared so it is not saved
        ' twice.
        If old_value <> new_value Then
            If row_chang >= 0 And checkBox1.IsChecked = False Then
                view.AllowEditing = False

                grid.SetCellValue(row_chang, col_chang_name, old_value)

                grid.RefreshRow(row_chang)
                new_value = old_value

                Exit Sub
            End If

            save_chang()
            old_value = new_value

        End If
    End Sub

    ''' <summary>
    ''' Same logic as the row handler, so an edit is also settled when the user moves to another
    ''' cell of the same row.
    ''' </summary>
    Private Sub grid_CurrentColumnChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        If old_value <> new_value Then

            If row_chang >= 0 And checkBox1.IsChecked = False Then
                view.AllowEditing = False

                grid.SetCellValue(row_chang, col_chang_name, old_value)

                grid.RefreshRow(row_chang)
                new_value = old_value

                Exit Sub
            End If
            save_chang()
            old_value = new_value

        End If
    End Sub

    Private Sub save_chang()

        Dim _sql As String

        If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) = False Then

            payam_msgbox("این امکان برای شما تعریف نشده")
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
            new_value = old_value
            Exit Sub

        End If

        ' VB string comparison treats Nothing and "" as equal, so an empty column name also stops
        ' here.
        If col_chang_name = Nothing Then Exit Sub

        ' When the id itself was edited, the old id is needed to find the row: id changed from 7
        ' to 9 gives "set id='9' where id = 7".
        If col_chang_name = "id" Then __id = old_value
        ' The column name is inserted unquoted from the grid field name; only the value is quoted.
        _sql = "update hoghogh_vam set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id
        Try
            tak_Data(_sql)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 5 سیستم", 0)
            ' On a database error the grid cell is put back to old_value.
            bargasht_cell(grid, row_chang, col_chang_name, old_value)

        End Try

        grid.RefreshRow(row_chang)
    End Sub

    Private Sub _delete()
        Dim sql As String
        Dim idx As Integer

        If dasrasi_user.dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        ' Style 4 asks a Yes/No question; only Yes deletes.
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = vbYes Then
            Try
                sql = "delete  hoghogh_vam  where id = " & CType(grid.CurrentItem, DataRowView)("id")
                sqlExecute(sql)
                idx = view.FocusedRowHandle
                grid.ItemsSource = databasetable("SELECT dbo.hoghogh_vam.*, dbo.ashkhas.name FROM  dbo.hoghogh_vam LEFT OUTER JOIN   dbo.ashkhas ON dbo.hoghogh_vam.id_ashkhas = dbo.ashkhas.id  ")
                grid.SelectedItem = Nothing
                ' Focus moves to the row above the deleted one, clamped at 0: deleting handle 5
                ' focuses handle 4, deleting handle 0 keeps 0.
                view.MoveFocusedRow(Math.Max(idx - 1, 0))
                grid.SelectItem(view.FocusedRowHandle)
            Catch ex As Exception
                msgbox1(ex.Message, "پیام6 سیستم", 0)
            End Try

        End If
    End Sub


    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, "بیمه و سرفصل های مشمول و نرخ بیمه در قسمت حقوق و دستمزد", "")

    End Sub

    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs)

        If e.Key = System.Windows.Input.Key.Enter Then
            Try
                ' The date must lie between shoroe_sal and payan_sal; otherwise focus returns to
                ' the picker, and any exception from the check is swallowed.
                If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
                    msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                    tarikh_persianDatePicker.Focus()
                    Exit Sub
                End If
            Catch : End Try

        End If

    End Sub

End Class
