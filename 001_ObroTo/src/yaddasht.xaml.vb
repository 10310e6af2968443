Imports ObroTo.takdata_execute_table
Imports DevExpress.Xpf.Grid
Imports System.Windows
Imports System.Windows.Input

Public Class yaddasht
#Region "Var's"
    Private ReadOnly ww As New Win_Nemoneh
    Public Property eslah_name As String = ""
    Private ReadOnly d_b As New DataTable
    Private ReadOnly d_b2 As New DataTable
    ''' <summary>
    ''' VK_TAB is the Windows virtual-key code for Tab, which keybd_event sends to move focus to the
    ''' next cell or control.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    Private _eslah As Boolean
    ''' <summary>
    ''' old_value through __id are filled in by view_CellValueChanged and then read by save_chang,
    ''' so save_chang is only meaningful straight after that handler has set them.
    ''' </summary>
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Private row_chang As Integer
    Private __id As String
    ''' <summary>
    ''' new_record is True only while afzodan_Click runs, and the Enter-to-Tab handling is off
    ''' during that time.
    ''' </summary>
    Dim new_record As Boolean
#End Region

#Region "Load"
    Public Sub New()
        InitializeComponent()
        Uid = "یادداشت روزانه"
        ww.user_control = Me
        ' The grid is filled once here, and me_Loaded fills it again. This query passes tarikh to
        ' Fardate as it is, while the Loaded and insert queries first convert it to varchar style
        ' 111 (yyyy/mm/dd).
        sql_data1()
    End Sub

    Private Sub me_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        view.ShowSearchPanelMode = ShowSearchPanelMode.Always
        view.AllowEditing = True
        _eslah = True
        view.NavigationStyle = GridViewNavigationStyle.Cell
        grid_matn.TextWrapping = TextWrapping.Wrap
        TextBox_yaddasht.Focus()
        grid.ItemsSource = databasetable("SELECT  dbo.yaddasht.id, dbo.yaddasht.kod, dbo.yaddasht.text, CAST(tarikh AS time(0)) AS saat, dbo.Fardate(convert(varchar,tarikh,111)) AS tarikh, dbo.ashkhas.name  FROM  dbo.yaddasht LEFT OUTER JOIN  dbo.ashkhas ON dbo.yaddasht.kod = dbo.ashkhas.id").DefaultView

        ' name_hesab_daftar is the shared value that namayesh_daftar_MouseDown sets. When it holds
        ' a name, the grid opens filtered to that person and the note box is cleared.
        If name_hesab_daftar > "" Then
            comboashkhas.Text = name_hesab_daftar
            ' Quotes are doubled so the name stays inside the filter literal, e.g. O'Neil becomes
            ' name='O''Neil'.
            grid.FilterString = "name='" & Replace(name_hesab_daftar, "'", "''") & "'"
            TextBox_yaddasht.Text = ""
        End If
    End Sub
    Private Sub sql_data1()
        Try
            grid.ItemsSource = databasetable("SELECT  dbo.yaddasht.id, dbo.yaddasht.kod, dbo.yaddasht.text, CAST(tarikh AS time(0)) AS saat, dbo.Fardate(dbo.yaddasht.tarikh) AS tarikh, dbo.ashkhas.name  FROM  dbo.yaddasht LEFT OUTER JOIN  dbo.ashkhas ON dbo.yaddasht.kod = dbo.ashkhas.id").DefaultView
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 4 سیستم", 0)
        End Try
    End Sub
    Private Sub view_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles view.PreviewKeyDown
        ' Delete removes the row only when no cell editor is open, so pressing Delete while
        ' editing a cell still edits its text. Permission is checked here and again inside
        ' _delete.
        If e.Key = Key.Delete AndAlso view.ActiveEditor Is Nothing Then
            If Not dasrasi_sabt_delete(Uid, tarikh_roz, CStr(id_user)) Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If
            _delete()
        End If
    End Sub
    Private Sub me_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' Enter becomes a Tab press followed by a Tab release (flag 2 is key-up), so Enter steps
        ' through the fields.
        If e.Key = Key.Enter And new_record = False Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
    End Sub
#End Region

#Region "Save Entery"
    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click
        Dim sqlupdate As String
        If Not dasrasi_sabt_save(Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        new_record = True
        ' Only kod and text are written, so the row's id and tarikh are left to the database.
        sqlupdate = "insert into yaddasht (kod,text)  VALUES ('" & Replace(comboashkhas.value_combo, "'", "''") & "','" & Replace(TextBox_yaddasht.Text, "'", "''") & "')"
        sqlExecute(sqlupdate)

        ' The grid is reloaded so the new row and its database-side values appear.
        grid.ItemsSource = databasetable("SELECT  dbo.yaddasht.id, dbo.yaddasht.kod, dbo.yaddasht.text, CAST(tarikh AS time(0)) AS saat, dbo.Fardate(convert(varchar,tarikh,111)) AS tarikh, dbo.ashkhas.name  FROM  dbo.yaddasht LEFT OUTER JOIN  dbo.ashkhas ON dbo.yaddasht.kod = dbo.ashkhas.id").DefaultView
        comboashkhas.Focus()
        new_record = False
    End Sub
    Private Sub Button_Click_delete(sender As Object, e As RoutedEventArgs)
        _delete()
    End Sub
    Private Sub checkBox1_Click(sender As Object, e As RoutedEventArgs) Handles checkBox1.Click
        ' The checkbox switches between editing mode with cell navigation and browsing mode with
        ' whole-row navigation.
        view.AllowEditing = checkBox1.IsChecked.Value
        _eslah = checkBox1.IsChecked.Value
        If checkBox1.IsChecked = True Then
            view.NavigationStyle = GridViewNavigationStyle.Cell
        End If
        If checkBox1.IsChecked = False Then
            view.NavigationStyle = GridViewNavigationStyle.Row
        End If

    End Sub
    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Negative row handles do not refer to data rows, so such changes are never saved.
        If e.RowHandle < 0 Then
            Exit Sub
        End If
        __id = CType(e.Row, DataRowView)("id").ToString
        Try
            old_value = Convert.ToString(e.OldValue)
            new_value = Convert.ToString(e.Value)
            row_chang = e.RowHandle
            col_chang_name = CType(e.Column, GridColumn).FieldName
            save_chang()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub save_chang()
        If Not dasrasi_sabt_save(Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
            Exit Sub
        End If
        If col_chang_name = Nothing Then
        Else
            If col_chang_name = "id" Then
                ' If the id column itself was edited, the WHERE clause must use the id still
                ' stored in the table. For example, changing 12 to 15 gives "update yaddasht set
                ' id='15' where id = 12".
                __id = old_value
            End If
            ' The grid's field name is used as the column name. For example, text edited to It's
            ' on row id 7 gives "update yaddasht set text='It''s' where id = 7".
            Dim sqlNewFac As String = "update yaddasht set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id
            Try
                tak_Data(sqlNewFac)
            Catch ex As Exception
                msgbox1(ex.Message, "پیام 5 سیستم", 0)
                ' On a database error, the grid, row, column and old value are handed to
                ' bargasht_cell, the same as when permission is refused.
                bargasht_cell(grid, row_chang, col_chang_name, old_value)
            End Try
            grid.RefreshRow(row_chang)
        End If
    End Sub
    Private Sub _delete()
        If Not dasrasi_sabt_delete(Uid, tarikh_roz, CStr(id_user)) Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        ' The delete goes ahead only when msgbox_hazf returns 6, the standard Yes result for a
        ' Yes/No box (type 4).
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") <> 6 Then Exit Sub
        Try
            Dim str_sql As String = CStr("delete  yaddasht  where id = " & CType(grid.CurrentItem, DataRowView)("id"))
            sqlExecute(str_sql)
            ' The focused handle is read before the reload so focus can land on the row above the
            ' deleted one. Deleting row 5 focuses row 4, and deleting row 0 stays at Max(-1, 0) =
            ' 0.
            Dim i As Integer = view.FocusedRowHandle
            grid.ItemsSource = databasetable("SELECT  dbo.yaddasht.id, dbo.yaddasht.kod, dbo.yaddasht.text, CAST(tarikh AS time(0)) AS saat, dbo.Fardate(dbo.yaddasht.tarikh) AS tarikh, dbo.ashkhas.name  FROM  dbo.yaddasht LEFT OUTER JOIN  dbo.ashkhas ON dbo.yaddasht.kod = dbo.ashkhas.id").DefaultView
            grid.SelectedItem = Nothing
            view.MoveFocusedRow(Math.Max(i - 1, 0))
            grid.SelectItem(view.FocusedRowHandle)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام6 سیستم", 0)
        End Try
    End Sub
#End Region

#Region "other"
    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Uid, "")
    End Sub
    Private Sub TextBox_yaddasht_GotFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_yaddasht.GotFocus
        ' The whole note is selected on focus so typing replaces it.
        TextBox_yaddasht.SelectionStart = 0
        TextBox_yaddasht.SelectionLength = TextBox_yaddasht.Text.Length
    End Sub
    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            ' Convert.ToString turns a DBNull name (a note with no matching person from the LEFT
            ' JOIN) into "". A DBNull text, or a Nothing NewItem after selection is cleared, makes
            ' the cast fail, and the catch leaves the fields unchanged.
            comboashkhas.Text = Convert.ToString(CType(e.NewItem, DataRowView)("name"))
            TextBox_yaddasht.Text = CStr(CType(e.NewItem, DataRowView)("text"))
        Catch ex As Exception

        End Try
    End Sub
    Private Sub namayesh_daftar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        ' The chosen name is stored in name_hesab_daftar, which me_Loaded reads to pre-filter the
        ' grid.
        name_hesab_daftar = comboashkhas.Text
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub
#End Region

End Class
