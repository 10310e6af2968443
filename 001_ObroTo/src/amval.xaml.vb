Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports System.Data
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.LayoutControl

Partial Public Class amval
    Private ReadOnly ww As Win_Nemoneh = New Win_Nemoneh()

    Private Const VK_TAB As Byte = &H9    ' TAB key 
    ''' <summary>
    ''' Set to True just before each call to save_chang, both for edits of a filled cell and for
    ''' first entries into an empty one.
    ''' </summary>
    Private _Changing As Boolean    ' this is a flag that the value is being changed
    Private item_chang As Boolean ' برای جلوگیری از ادیت اطلاعات برای بار دوم با تغییر موقعیت انتخاب
    ''' <summary>
    ''' old_value and new_value hold the cell text before and after an edit. save_chang writes
    ''' new_value, and puts old_value back into the cell through bargasht_cell when the save is
    ''' refused or fails.
    ''' </summary>
    Private old_value As String
    Private new_value As String
    ''' <summary>
    ''' The field name and focused row handle are captured when the edit happens. save_chang uses
    ''' them to know which column to update and which grid row to revert and refresh.
    ''' </summary>
    Private col_chang_name As String
    Private row_chang As Integer
    ''' <summary>
    ''' Key of the edited row, used in the WHERE clause of the update. If the edited column is id
    ''' itself, save_chang swaps in the old value so the update targets the row's original key.
    ''' </summary>
    Private __id As String

    Public Sub New()
        InitializeComponent()
        ' Uid is also the permission key passed to dasrasi_sabt_save in save_chang.
        Me.Uid = "اسناد حسابداری"
        ww.user_control = Me
    End Sub

    ''' <summary>
    ''' On load, the cost-center combo is filled from tafzil rows with tepe 11 or 4. The amval table
    ''' is then synchronised with frosh before the grid is loaded and its view configured, so the
    ''' grid reflects the synchronised rows.
    ''' </summary>
    Private Sub me_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        combo_markaz_hazineh.ItemsSource = databasetable("SELECT name,id  FROM tafzil where tepe in (11,4)").DefaultView
        Dim my_sql As String = ""
        ' Deletes amval rows whose id_frosh no longer matches a frosh row with noe_ashkhas 71
        ' (null counts as 0). It then inserts one amval row per such frosh row not yet present,
        ' with arzesh_esghat 1 and markaz_hazineh 0. Existing rows keep their edited values, and a
        ' repeat run adds nothing new.
        my_sql = "delete amval where id_frosh not in (select id from frosh where isnull(noe_ashkhas,0) =71) INSERT INTO amval   (id_frosh,tarikh_shoroe,arzesh_esghat,markaz_hazineh,bayegani,sharh_daraei)   (select id,tarikh_frosh,1,0,bayegani,sharh_kala_dar_in_kharid from frosh where isnull(noe_ashkhas,0) =71 and id not in (select id_frosh from amval))"
        sqlExecute(my_sql)

        grid_data()
        view.ShowSearchPanelMode = ShowSearchPanelMode.Always
        view.AllowEditing = True
        view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell


    End Sub
    ''' <summary>
    ''' Loads the grid with current fiscal-year assets, treating null depreciation as 0.
    ''' jam_estehlak is accumulated plus current depreciation, and arzesh_dafdari is arzesh_kol
    ''' minus that sum. sood_zian is ril_frosh minus arzesh_dafdari, but only when ril_frosh is
    ''' above 0. Example: arzesh_kol 1000, anbashteh 300, jari 100 gives jam 400 and dafdari 600; a
    ''' sale at 700 gives sood_zian 100, and an unsold asset gives 0.
    ''' </summary>
    Private Sub grid_data()
        Dim my_sql As String
        my_sql = "SELECT        amval.id, amval.tarikh_shoroe, kala.name, frosh.tedad, amval.pelak, amval.sharh_daraei, amval.[name_tahvil_girandeh], " &
                               " frosh.arzesh_kol, amval.estehlak_anbashteh, amval.estehlak_jari, ISNULL(amval.estehlak_anbashteh, 0) + ISNULL(amval.estehlak_jari, 0) AS jam_estehlak, " &
                               "ISNULL(frosh.arzesh_kol,0)  - (ISNULL(amval.estehlak_anbashteh, 0) + ISNULL(amval.estehlak_jari, 0)) AS arzesh_dafdari, amval.arzesh_esghat, amval.tarikh_frosh, " &
                               "ashkhas.name AS name_kharidar, tafzil_oprator.name AS groh,amval.id_frosh , " &
                               " amval.ril_frosh, amval.bayegani, frosh.kod_kala, amval.kod_kharidar,convert(int, amval.markaz_hazineh) as markaz_hazineh, case when ril_frosh>0 then ISNULL(amval.ril_frosh, 0) - (ISNULL(frosh.arzesh_kol, 0)  - (ISNULL(amval.estehlak_anbashteh, 0) + ISNULL(amval.estehlak_jari, 0))) else 0 end AS sood_zian " &
                               "FROM   dbo.tafzil_oprator RIGHT OUTER JOIN  dbo.frosh ON dbo.tafzil_oprator.id = dbo.frosh.kod_kharidar RIGHT OUTER JOIN  dbo.amval LEFT OUTER JOIN  dbo.ashkhas ON dbo.amval.kod_kharidar = dbo.ashkhas.id LEFT OUTER JOIN  dbo.tafzil_hesab ON dbo.amval.markaz_hazineh = dbo.tafzil_hesab.id ON dbo.frosh.id = dbo.amval.id_frosh LEFT OUTER JOIN  dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod  " &
                               "WHERE (amval.bayegani = '" & sal_mali & "')"

        ' Replacing ItemsSource is how recomputed values appear after a document is issued or
        ' removed.
        grid.ItemsSource = databasetable(my_sql)

    End Sub


    ''' <summary>
    ''' Enter is turned into a synthetic Tab press and release (flag 2 is key-up), so focus moves to
    ''' the next cell as with Tab.
    ''' </summary>
    Private Sub me_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged

        ' A set item_chang swallows exactly one change event and is then cleared.
        If item_chang Then
            item_chang = False
            Exit Sub
        End If
        ' Negative handles are not data rows, so there is nothing to save.
        If e.RowHandle < 0 Then Exit Sub
        Dim dv As DataRowView = e.Row

        __id = dv.Item("id")
        Try
            ' Runs when the old value is non-empty; the save happens only if the text forms
            ' differ. A null OldValue throws here, is caught, and falls through to the next block,
            ' which treats the edit as a first entry.
            If e.OldValue.ToString > "" Then
                If Convert.ToString(e.Value) = "" Then
                    new_value = ""
                Else
                    new_value = e.Value.ToString
                End If

                If e.OldValue.ToString <> new_value Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName

                    save_chang()

                    old_value = new_value
                End If
                Exit Sub
            End If
        Catch ex As Exception
            new_value = ""
        End Try
        ' First entry into an empty cell: saved only when the new text is non-empty. A null new
        ' value throws, is caught, and nothing is saved.
        Try
            If e.Value.ToString > "" Then
                _Changing = True
                old_value = ""
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName
                new_value = e.Value.ToString
                save_chang()
                old_value = new_value
                Exit Sub
            End If
        Catch ex As Exception
            new_value = ""
        End Try

    End Sub

    ''' <summary>
    ''' Checks the user's permission for this Uid on today's date before writing. The column name
    ''' comes straight from the grid field name, and the value has its quotes doubled. On a database
    ''' error the cell is reverted. The row is refreshed after any attempted write.
    ''' </summary>
    Private Sub save_chang()
        If Not dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
            Exit Sub
        End If

        If col_chang_name = vbNullString Then Exit Sub

        If col_chang_name = "id" Then __id = old_value

        Dim my_sql As String = "update amval set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id


        Try
            tak_Data(my_sql)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 5 سیستم", 0)
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
        End Try
        grid.RefreshRow(row_chang)
    End Sub

    ''' <summary>
    ''' Prints or exports the grid with a title and the fiscal year as subtitle.
    ''' </summary>
    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, "صورت اموال و دارائیها", "سال مالی " & sal_mali.ToString)
    End Sub

    ''' <summary>
    ''' After confirmation for the picked date, the steps run in order. update_sanad_estehlak_amval
    ''' is called with the fiscal year, date, year start and end, and user. The documents are
    ''' renumbered, and the resulting number is read back from hesab_asnad_auto (noe 0, atf 72, same
    ''' date) for display. The grid is reloaded even if the user declines.
    ''' </summary>
    Private Sub sodor_sanad_estehlak_Click(sender As Object, e As RoutedEventArgs) Handles sodor_sanad_estehlak.Click
        Try
            If msgbox_eslah(" آیا مایلید سند استهلاک تا تاریخ " & tarikh_persianDatePicker.text & " صادر شود ؟ ", vbYesNo, "صدور سند استهلاک") = vbYes Then
                Dim my_sql As String
                my_sql = "update amval set estehlak_jari=round(dbo.estehlak (a.arzesh_kol,a.estehlak_anbashteh , a.tarikh_shoroe ,case when a.tarikh_frosh>'' then a.tarikh_frosh else '" & sql_text(tarikh_persianDatePicker.text) & "' end ,'" & shoroesal_mali() & "','" & payansal_mali() & "',a.kod_daraei,a.arzesh_esghat),0) from  " _
                    & "(SELECT  dbo.amval.tarikh_shoroe,isnull(dbo.amval.estehlak_anbashteh,0) as estehlak_anbashteh,isnull(dbo.amval.arzesh_esghat,1) as arzesh_esghat ,isnull(dbo.amval.tarikh_frosh,'') as tarikh_frosh, dbo.frosh.arzesh_kol,dbo.frosh.kod_kharidar as kod_daraei  FROM  dbo.amval LEFT OUTER JOIN   " _
                    & "dbo.frosh ON dbo.amval.id_frosh = dbo.frosh.id LEFT OUTER JOIN  dbo.amval_nerkh ON dbo.frosh.kod_kharidar = dbo.amval_nerkh.kod_daraei " _
                    & "WHERE (dbo.amval.bayegani = N'" & sal_mali & "') and  (dbo.frosh.bayegani = N'" & sal_mali & "')) a"

                my_sql = "exec dbo.update_sanad_estehlak_amval '" & sal_mali & "','" & sql_text(tarikh_persianDatePicker.text) & "','" & shoroesal_mali() & "','" & payansal_mali() & "','" & id_user & "'"
                sqlExecute(my_sql)
                sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
                ' The number is read only after renumbering so the displayed value matches the
                ' final one; a missing row reads as 0.
                shomareh_sanad_namayesh = str_num(tak_Data("select isnull(shomareh_update ,0) from hesab_asnad_auto  where noe=0 and tarikh ='" & sql_text(tarikh_persianDatePicker.text) & "' and atf= 72"))
                tarikh_sanad_hesabdari = tarikh_persianDatePicker.text
                wind_nemoneh_box.Text = "اسناد حسابداری"

                payam_msgbox("سند استهلاک تا تاریخ " & tarikh_persianDatePicker.text & " صادر شد")
            End If
            grid_data()
        Catch ex As Exception
            payam_msgbox("مشکل در صدور سند استهلاک")
        End Try

    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal; Nothing becomes an
    ''' empty string.
    ''' </summary>
    Private Shared Function sql_text(value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    ''' <summary>
    ''' Only tedad and sood_zian get the rial number format; other columns keep the default text.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "tedad" Or e.Column.FieldName = "sood_zian" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub


    ''' <summary>
    ''' An asset whose ril_frosh is already above 0 is refused. Otherwise the sale date, price and
    ''' buyer are written to the amval rows with this id_frosh in the fiscal year, the sale document
    ''' procedure runs, documents are renumbered, and the number with atf 71 is shown. With no row
    ''' selected, reading Item throws, and the catch asks the user to pick an asset.
    ''' </summary>
    Private Sub sodor_sanad_frosh_Click(sender As Object, e As RoutedEventArgs) Handles sodor_sanad_frosh.Click
        Try
            If num(DirectCast(grid.CurrentItem, DataRowView).Item("ril_frosh").ToString) > 0 Then
                payam_msgbox("این دارائی قبلا فروخته شده")
                Exit Sub
            End If

            If msgbox_eslah(" آیا مایلید سند فروش " & DirectCast(grid.CurrentItem, DataRowView).Item("name").ToString & " صادر شود ؟ ", vbYesNo, "صدور سند فروش") = vbYes Then
                Dim my_sql As String

                my_sql = "update amval set tarikh_frosh= '" & sql_text(tarikh_frosh_amval.text) & "', ril_frosh='" & sql_text(text_frosh.EditValue) & "',kod_kharidar='" & sql_text(comboashkhas.value_combo) & "' where bayegani='" & sal_mali & "' and  id_frosh='" & DirectCast(grid.CurrentItem, DataRowView).Item("id_frosh").ToString & "'"
                sqlExecute(my_sql)

                my_sql = " exec dbo.update_sanad_frosh_amval '" & sal_mali & "','" & DirectCast(grid.CurrentItem, DataRowView).Item("id_frosh").ToString & "','" & id_user & "'"
                sqlExecute(my_sql)
                sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
                shomareh_sanad_namayesh = str_num(tak_Data("select isnull(shomareh_update ,0) from hesab_asnad_auto  where noe=0 and tarikh ='" & sql_text(tarikh_frosh_amval.text) & "' and atf= 71"))
                tarikh_sanad_hesabdari = tarikh_frosh_amval.text
                wind_nemoneh_box.Text = "اسناد حسابداری"

            End If
            grid_data()
        Catch ex As Exception

            If grid.CurrentItem Is Nothing Then
                payam_msgbox("دارائی را در جدول انتخاب کنید")
            Else
                payam_msgbox(ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on a sold asset: it clears ril_frosh to 0 and empties the date and buyer fields.
    ''' It then deletes the matching hesab_asnad_auto row (atf 71, id_other = id_frosh).
    ''' </summary>
    Private Sub hazf_sanad_frosh_Click(sender As Object, e As RoutedEventArgs) Handles hazf_sanad_frosh.Click
        Try
            If num(DirectCast(grid.CurrentItem, DataRowView).Item("ril_frosh").ToString) > 0 Then

                If msgbox_hazf(DirectCast(grid.CurrentItem, DataRowView).Item("name").ToString & " قبلا فروخته شده آیا مایلید فروش حذف شود ؟ ", vbYesNo, "حذف سند فروش") = vbYes Then
                    Dim my_sql As String
                    my_sql = "update amval set tarikh_frosh= '', ril_frosh=0,kod_kharidar='' where bayegani='" & sal_mali & "' and  id_frosh='" & DirectCast(grid.CurrentItem, DataRowView).Item("id_frosh").ToString & "'"
                    sqlExecute(my_sql)

                    ' The sale date and id here still come from grid.CurrentItem's old values,
                    ' because the grid is reloaded only after this delete.
                    my_sql = "delete  hesab_asnad_auto  where noe=0 and tarikh ='" & DirectCast(grid.CurrentItem, DataRowView).Item("tarikh_frosh").ToString & "' and atf= 71 and  id_other='" & DirectCast(grid.CurrentItem, DataRowView).Item("id_frosh").ToString & "'"
                    sqlExecute(my_sql)
                    grid_data()
                    payam_msgbox("سند فروش حذف شد")
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub
End Class
