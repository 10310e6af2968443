Imports System.Windows.Controls
Imports System.ComponentModel
Imports System.Windows.Input
Imports System.Windows.Media.Animation

''' <summary>
''' Screen that lists tabdili rows for the current sal_mali, lets the user insert, delete and edit
''' them, and, when the year has no rows yet, fills it by copying rows from the year before.
''' </summary>
Public Class tabdili
    ReadOnly ww As New Win_Nemoneh
    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' new_value, col_chang_name and _id carry one edited cell from view_CellValueChanged to
    ''' save_chang, which takes no parameters, so all three must be set before each call.
    ''' </summary>
    Private new_value, col_chang_name As String
    Private _id As Integer
    ''' <summary>
    ''' Set just before the code itself puts an old value back into a cell, so the CellValueChanged
    ''' raised by that restore is ignored instead of being treated as a new user edit.
    ''' </summary>
    Dim cheng_cel As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Uid is the key passed to dasrasi_sabt_eslah and dasrasi_sabt_delete, so changing it
        ' changes which permission entries apply to this screen.
        Me.Uid = "خدمات و پشتیبانی سیستم"

        ' Add any initialization after the InitializeComponent() call.
        ww.user_control = Me
    End Sub


    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView

        combokala_1.add_item = True
        combokala_2.add_item = True

        update_data()

        ' When sal_mali has no rows, every row whose bayegani is one less than sal_mali is copied
        ' with bayegani raised by one. For example, with sal_mali 12, rows with bayegani 11 are
        ' inserted again as 12, and the grid is then reloaded to show them.
        If grid.VisibleRowCount = 0 Then
            sqlExecute("insert tabdili  " & _
       "SELECT kod_tabdili, kod_kala, kod_anbar, tedad_tabdil, tedad, bayegani + 1 AS bayegani,sahm_ril " & _
" FROM            dbo.tabdili " & _
" WHERE        (bayegani +1= N'" & sal_mali & "')")

            update_data()
        End If
    End Sub
    Private Sub update_data()
        ' The LEFT OUTER JOINs keep each tabdili row even when its anbar, kala or unit is missing,
        ' leaving those names null. name_1 and vahed_1 describe kod_kala, while name_2 and vahed_2
        ' describe kod_tabdili. grid_SelectedItemChanged reads these alias names, so renaming them
        ' there would break it.
        grid.ItemsSource = databasetable("SELECT dbo.tabdili.id, dbo.tabdili.kod_kala, dbo.tabdili.kod_tabdili, dbo.tabdili.kod_anbar, dbo.tafzil.name AS anbar, dbo.kala.name AS name_1, " & _
                         " dbo.tabdili.tedad AS tedad,  " & _
                         "    dbo.vahed_meghdari.name AS vahed_1, kala_1.name AS name_2, " & _
                         " dbo.tabdili.tedad_tabdil AS tedad_tabdil, vahed_meghdari_1.name AS vahed_2, dbo.tabdili.bayegani,sahm_ril " & _
" FROM            dbo.tabdili LEFT OUTER JOIN " & _
"                         dbo.tafzil ON dbo.tabdili.kod_anbar = dbo.tafzil.id LEFT OUTER JOIN " & _
"                         dbo.kala ON dbo.tabdili.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN " & _
"                         dbo.kala AS kala_1 ON dbo.tabdili.kod_tabdili = kala_1.full_kod LEFT OUTER JOIN " & _
"                         dbo.vahed_meghdari AS vahed_meghdari_1 ON kala_1.vahed_meghdari = vahed_meghdari_1.id LEFT OUTER JOIN " & _
 "                        dbo.vahed_meghdari ON dbo.kala.vahed_meghdari = dbo.vahed_meghdari.id " & _
" WHERE        (dbo.tabdili.bayegani = '" & sal_mali & "')")

    End Sub

    Private Sub view_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Enter Then
            ' Turns Enter into a Tab press followed by its release (flag 2 is key-up), so focus
            ' moves to the next control.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click
        If dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) = False Then payam_msgbox("این امکان برای شما تعریف نشده") : Return

        ' Zero quantities are raised to 1 before saving, so a row is never stored with a zero
        ' amount from these boxes.
        If text_box_tedad_1.EditValue = 0 Then text_box_tedad_1.EditValue = 1
        If text_box_tedad_2.EditValue = 0 Then text_box_tedad_2.EditValue = 1
        If combo_noe_anbar.SelectedIndex < 0 Then payam_msgbox("نام انبار مشخص نیست") : Return
        If combokala_2.value_combo = 0 Or combokala_1.value_combo = 0 Then payam_msgbox("کالای پایه یا کالای ساخته شده مشخص نیست") : Return
        ' combokala_2 and text_box_tedad_2 fill kod_tabdili and tedad_tabdil, while combokala_1
        ' and text_box_tedad_1 fill kod_kala and tedad. sahm_ril is left to the table's default.
        sqlExecute("insert tabdili  (kod_tabdili,kod_kala,kod_anbar,tedad_tabdil,tedad,bayegani) " & _
                   "VALUES( '" & combokala_2.value_combo & "','" & combokala_1.value_combo & "','" & combo_noe_anbar.SelectedValue & "','" & Convert.ToString(text_box_tedad_2.EditValue).Replace("'", "''") & "','" & Convert.ToString(text_box_tedad_1.EditValue).Replace("'", "''") & "','" & sal_mali & "')")


        update_data()
        combo_noe_anbar.Focus()
        combokala_2.Focus()
    End Sub

    Private Sub del_record_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles del_record.MouseDown
        If dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) = False Then payam_msgbox("این امکان برای شما تعریف نشده") : Return
        If grid.CurrentItem Is Nothing Then Exit Sub
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", MessageBoxButton.YesNo, "حذف رکورد") <> MessageBoxResult.Yes Then Exit Sub
        ' The row is deleted by the id of the current grid item. Only the focused row is then
        ' removed from the view, so the grid is not reloaded.
        Dim str_del_row As String = "delete  tabdili  where id = " & DirectCast(grid.CurrentItem, System.Data.DataRowView)("id").ToString()
        sqlExecute(str_del_row)
        If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
    End Sub

    Private Sub view_PreviewKeyDown1(sender As Object, e As KeyEventArgs) Handles view.PreviewKeyDown

        ' The Delete key deletes a row only when no cell editor is open, so Delete while typing in
        ' a cell still edits the text. Nothing is passed because the handler does not use its
        ' arguments.
        If e.Key = Key.Delete AndAlso view.ActiveEditor Is Nothing Then
            del_record_MouseDown(Nothing, Nothing)
        End If
    End Sub

    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        ' Any exception, for example when no row is current, stops the filling at that point and
        ' leaves the remaining controls unchanged.
        Try
            combo_noe_anbar.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("anbar").ToString()
            combokala_1.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("name_1").ToString()
            combokala_2.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("name_2").ToString()

            text_box_tedad_1.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("tedad").ToString()
            text_box_tedad_2.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("tedad_tabdil").ToString()

            lab_vahed_1.Content = DirectCast(grid.CurrentItem, System.Data.DataRowView)("vahed_1").ToString()
            lab_vahed_2.Content = DirectCast(grid.CurrentItem, System.Data.DataRowView)("vahed_2").ToString()

        Catch ex As Exception

        End Try

    End Sub


    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        ' Only the two quantity columns go through format_number_ril. All other columns keep their
        ' default text.
        If e.Column.FieldName = "tedad" Or e.Column.FieldName = "tedad_tabdil" Then e.DisplayText = format_number_ril(e.Value)


    End Sub

    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        If cheng_cel = True Then
            cheng_cel = False
            Exit Sub
        End If
        ' Answering No writes the old value back with cheng_cel set, so the change event that this
        ' raises returns at once.
        If MsgBox("آيا مايليد این رکورد اصلاح  شود ؟ ", MsgBoxStyle.YesNo, "تغییر اطلاعات") <> MsgBoxResult.Yes Then
            cheng_cel = True
            grid.SetCellValue(e.RowHandle, e.Column.FieldName, e.OldValue)
            Exit Sub

        End If

        ' Negative row handles are not saved.
        If e.RowHandle < 0 Then Exit Sub
        Try
            _id = DirectCast(e.Row, System.Data.DataRowView)("id").ToString()
            Try
                ' A null cell value makes ToString throw, and the catch stores it as an empty
                ' string.
                new_value = e.Value.ToString()
            Catch ex As Exception
                new_value = ""
            End Try

            col_chang_name = e.Column.FieldName
            save_chang()
        Catch ex As Exception
        End Try

    End Sub
    Private Sub save_chang()

        If dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) = False Then payam_msgbox("امکان تغییر برای شما تعریف نشده") : Return
        If col_chang_name > "" Then
            ' The edited column's FieldName is used directly as the column name in the update.
            ' Alias columns such as anbar or name_1 therefore have no matching tabdili column, the
            ' update fails, and its message is shown.
            Dim str_update As String = "update tabdili set " & col_chang_name & "='" & new_value.Replace("'", "''") & "' where id = " & _id
            Try
                sqlExecute(str_update)
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If
    End Sub
End Class
