Imports DevExpress.Xpf.Grid
Imports System.Windows.Input
Imports System.Windows


Public Class tabdili_tolid
    Private ReadOnly ww As New Win_Nemoneh
    Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' These fields carry one cell edit from view_CellValueChanged to save_chang: the row id, the
    ''' new and old text, the column's field name and the row handle, which is used to put the old
    ''' value back if the save is refused or fails.
    ''' </summary>
    Dim old_value, new_value, col_chang_name As String
    Dim _id, row_chang As Integer


    ''' <summary>
    ''' Set just before the code writes a cell back itself, so the CellValueChanged event that write
    ''' raises is skipped once instead of prompting again.
    ''' </summary>
    Dim cheng_cel As Boolean

    Public Sub New()

        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' This Uid string is the key passed to every dasrasi_user permission check on this screen,
        ' so changing it changes which access rights apply.
        Me.Uid = "خدمات و پشتیبانی سیستم"

        ww.user_control = Me
    End Sub
#Region "load,add record,bvqlfkvqrf"
    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        Me.combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        Me.combokala_1.add_item = True
        Me.combokala_2.add_item = True

        update_data()

        If grid.VisibleRowCount = 0 Then
            ' The grid is empty for the current sal_mali, so rows whose bayegani is one less are
            ' copied forward with bayegani raised by one; for example, if sal_mali is 1402, rows
            ' stored under 1401 are copied as 1402 and then reloaded.
            takdata_execute_table.sqlExecute("insert tabdili_tolid (kod_tabdili, kod_kala, kod_anbar, tedad_tabdil, tedad, bayegani, sahm_ril) SELECT kod_tabdili, kod_kala, kod_anbar, tedad_tabdil, tedad, bayegani + 1 AS bayegani,sahm_ril  FROM dbo.tabdili_tolid WHERE (bayegani +1= N'" & sal_mali & "')")
            update_data()
        End If

    End Sub

    Private Sub update_data()
        ' The left joins keep a row even when its warehouse, goods or unit lookups are missing,
        ' leaving those names empty; only rows whose bayegani equals sal_mali are shown.
        grid.ItemsSource = takdata_execute_table.databasetable("SELECT dbo.tabdili_tolid.id, dbo.tabdili_tolid.kod_kala, dbo.tabdili_tolid.kod_tabdili, dbo.tabdili_tolid.kod_anbar, dbo.tafzil.name AS anbar, dbo.kala.name AS name_1, dbo.tabdili_tolid.tedad AS tedad,   dbo.vahed_meghdari.name AS vahed_1, kala_1.name AS name_2, dbo.tabdili_tolid.tedad_tabdil AS tedad_tabdil, vahed_meghdari_1.name AS vahed_2, dbo.tabdili_tolid.bayegani,sahm_ril  FROM  dbo.tabdili_tolid LEFT OUTER JOIN  dbo.tafzil ON dbo.tabdili_tolid.kod_anbar = dbo.tafzil.id LEFT OUTER JOIN  dbo.kala ON dbo.tabdili_tolid.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN  dbo.kala AS kala_1 ON dbo.tabdili_tolid.kod_tabdili = kala_1.full_kod LEFT OUTER JOIN  dbo.vahed_meghdari AS vahed_meghdari_1 ON kala_1.vahed_meghdari = vahed_meghdari_1.id LEFT OUTER JOIN  dbo.vahed_meghdari ON dbo.kala.vahed_meghdari = dbo.vahed_meghdari.id WHERE (dbo.tabdili_tolid.bayegani = '" & sal_mali & "')")
    End Sub
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        ' Enter is turned into a Tab press and release (flag 2 is key-up) sent through
        ' keybd_event, so focus moves to the next field.
        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If


    End Sub
#End Region

#Region "Add,remove"
    Private Sub afzodan_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click

        If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        ' A quantity of zero is raised to 1 before the checks, so a row is never inserted with a
        ' zero quantity.
        If text_box_tedad_1.EditValue = 0 Then text_box_tedad_1.EditValue = 1
        If text_box_tedad_2.EditValue = 0 Then text_box_tedad_2.EditValue = 1

        If Me.combo_noe_anbar.SelectedIndex < 0 Then
            payam_msgbox("نام انبار مشخص نیست")
            Exit Sub
        ElseIf Me.combokala_2.value_combo = 0 Or Me.combokala_1.value_combo = 0 Then
            payam_msgbox("کالای پایه یا کالای ساخته شده مشخص نیست")
            Exit Sub
        End If

        ' The product chosen in combokala_2 goes to kod_tabdili and the base item in combokala_1
        ' goes to kod_kala; sahm_ril is not set here.
        takdata_execute_table.sqlExecute("insert tabdili_tolid  (kod_tabdili,kod_kala,kod_anbar,tedad_tabdil,tedad,bayegani) VALUES( '" & Me.combokala_2.value_combo & "','" & Me.combokala_1.value_combo & "','" & Me.combo_noe_anbar.SelectedValue & "','" & Replace(CStr(Me.text_box_tedad_2.EditValue), "'", "''") & "','" & Replace(CStr(Me.text_box_tedad_1.EditValue), "'", "''") & "','" & sal_mali & "')")

        ' The grid is rebuilt from the database so the new row shows its joined names and units,
        ' and focus returns to the first item picker for the next entry.
        update_data()
        Me.combokala_1.Focus()
    End Sub
    Private Sub del_record_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles del_record.MouseDown

        If dasrasi_user.dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        If grid.CurrentItem Is Nothing Then Exit Sub

        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", MsgBoxStyle.YesNo, "حذف رکورد") <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        Dim S_del As String
        ' The id comes from the grid's current row, which is a DataRowView over the table loaded
        ' by update_data.
        S_del = "delete  tabdili_tolid  where id = " + CType(grid.CurrentItem, DataRowView)("id").ToString

        takdata_execute_table.sqlExecute(S_del)

        ' After the database delete, the row is removed from the grid directly instead of
        ' reloading all the data.
        If grid.IsValidRowHandle(view.FocusedRowHandle) Then
            view.DeleteRow(view.FocusedRowHandle)
        End If

    End Sub
    Private Sub view_PreviewKeyDown1(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        ' The Delete key deletes the record only when no cell editor is open, so Delete while
        ' typing in a cell still edits the text; the handler ignores its arguments, so Nothing is
        ' passed.
        If e.Key = Key.Delete AndAlso view.ActiveEditor Is Nothing Then
            del_record_MouseDown(Nothing, Nothing)
        End If
    End Sub
#End Region

#Region "Grid"
    Private Sub grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        ' With no current row the cast yields Nothing and the indexer throws; the empty Catch
        ' leaves the input fields as they were.
        Try
            Me.combo_noe_anbar.Text = CType(grid.CurrentItem, DataRowView)("anbar").ToString
            Me.combokala_1.Text = CType(grid.CurrentItem, DataRowView)("name_1").ToString
            Me.combokala_2.Text = CType(grid.CurrentItem, DataRowView)("name_2").ToString

            Me.text_box_tedad_1.Text = CType(grid.CurrentItem, DataRowView)("tedad").ToString
            Me.text_box_tedad_2.Text = CType(grid.CurrentItem, DataRowView)("tedad_tabdil").ToString


            Me.lab_vahed_1.Content = CType(grid.CurrentItem, DataRowView)("vahed_1").ToString
            Me.lab_vahed_2.Content = CType(grid.CurrentItem, DataRowView)("vahed_2").ToString

        Catch ex As Exception

        End Try
    End Sub
    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If (e.Column.FieldName = "tedad" Or e.Column.FieldName = "tedad_tabdil") Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub

    Private Sub view_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        If cheng_cel = True Then
            cheng_cel = False
            Exit Sub
        End If

        ' Answering No writes the old value back into the cell; that write raises this event
        ' again, which the cheng_cel flag makes return at once.
        If MsgBox("آيا مايليد این رکورد اصلاح  شود ؟ ", MsgBoxStyle.YesNo, _
                        "تغییر اطلاعات") <> MsgBoxResult.Yes Then
            cheng_cel = True
            grid.SetCellValue(e.RowHandle, e.Column.FieldName, e.OldValue)
            Exit Sub
        End If

        ' Negative handles are not data rows, so nothing is saved for them.
        If e.RowHandle < 0 Then Exit Sub

        Try
            _id = CType(e.Row, DataRowView)("id").ToString
            Try
                ' A cleared cell has a Nothing value, and ToString then throws, so the new value
                ' becomes an empty string.
                new_value = e.Value.ToString
            Catch ex As Exception
                new_value = ""
            End Try
            col_chang_name = e.Column.FieldName
            old_value = Convert.ToString(e.OldValue)
            row_chang = e.RowHandle
            save_chang()

        Catch ex As Exception

        End Try
    End Sub
    Private Sub save_chang()
        If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان تغییر برای شما تعریف نشده")
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
            Exit Sub
        End If

        ' The field name is compared with an empty string, so any column name that is not empty
        ' goes on to the update.
        If col_chang_name > "" Then

            ' The grid field name is used as the table column, so only fields that are real
            ' tabdili_tolid columns can be saved; join aliases such as anbar or name_1 name no
            ' column of this table.
            Dim sqlq As String = "update tabdili_tolid set " + col_chang_name + "='" + Replace(new_value, "'", "''") + "' where id = " & _id
            Try
                takdata_execute_table.tak_Data(sqlq)
            Catch ex As Exception
                payam_msgbox(ex.Message)
                ' If the update fails, the error is shown and the cell is given back the old value
                ' captured when the edit began.
                bargasht_cell(grid, row_chang, col_chang_name, old_value)
            End Try

        End If
    End Sub

#End Region

End Class
