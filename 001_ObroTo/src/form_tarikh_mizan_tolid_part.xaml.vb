Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraReports.UI
Imports System.Data
Imports DevExpress.Xpf.Core
Imports Microsoft.Win32
Imports System.Management
Imports System.Security.Cryptography
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Bars
''' <summary>
''' Keeps the production entries in tolid_part for the year in sal_mali and lists them in grid. Rows
''' can be edited cell by cell, deleted, or added one at a time or in a daily batch. For entries
''' with combo index 1, saving also posts a receipt through StoredProcedures.tolid_insert and one
''' frosh issue row per consumed material. Listeners are told through changh_Event and
''' delete_insert_Event.
''' </summary>
Public Class form_tarikh_mizan_tolid_part
    ''' <summary>
    ''' Virtual-key code of Tab, sent through keybd_event so that Enter moves focus the way Tab
    ''' does.
    ''' </summary>
    Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' Copied from the checkbox on each click; while False, save_chang puts every edited cell back
    ''' instead of writing it.
    ''' </summary>
    Private _eslah As Boolean
    Private _row As Integer
    ''' <summary>
    ''' Value the cell had before the edit, used to restore it when the change is refused.
    ''' </summary>
    Private _OldValue As String
    ''' <summary>
    ''' Set just before SetCellValue restores an old value, so the CellValueChanged event raised by
    ''' that restore is skipped once and is not saved as a user edit.
    ''' </summary>
    Private _changh As Boolean
    Public Event changh_Event()
    ''' <summary>
    ''' Filled by view_CellValueChanged and read by save_chang, which takes no parameters.
    ''' </summary>
    Dim new_value As String, col_chang_name As String
    Dim _id As String
    ''' <summary>
    ''' Enter is turned into Tab only while this is False.
    ''' </summary>
    Dim new_record As Boolean

    ''' <summary>
    ''' Uid is the form key passed to dasrasi_sabt_eslah and dasrasi_sabt_delete, so the permission
    ''' checks depend on it.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Uid = "تولید"
    End Sub
    Private Sub page_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        tarikh_tolid.text = tarikh_roz
        ' For each bayegani, kod_kala_tolidi and name_party group in sal_mali that has more than
        ' one row, deletes only the lowest id. One pass removes one copy: rows with ids 5, 9 and
        ' 12 lose 5 and keep 9 and 12.
        sqlExecute("delete tolid_part where id in (SELECT MIN(id) AS id FROM dbo.tolid_part GROUP BY bayegani, kod_kala_tolidi, name_party HAVING (SUM(1) > 1) AND (bayegani = '" & sal_mali & "'))")

        ' Removes rows generated from a tolid_id when no tolid_hazineh row of the same year still
        ' has that id_tolid. Rows with tolid_id 0 or null are kept.
        sqlExecute("delete tolid_part where bayegani ='" & sal_mali & "' and  tolid_id>0 and  tolid_id  not in (select id_tolid from tolid_hazineh where bayegani ='" & sal_mali & "')")
        ' Two-row source built in SQL with ids 0 and 1 in that order, so SelectedIndex equals the
        ' id, and the index is what save_insert stores as noe_standard.
        combo_noe_resid.ItemsSource = databasetable("select N'سفارشی' as name ,0 as id union all  select N'استاندارد' as name ,1 as id  ").DefaultView
        ' Moving from no selection to index 1 raises SelectionChanged, which shows the index-1
        ' inputs and fills the default party name.
        combo_noe_resid.SelectedIndex = 1
        ' Offers only goods that have a tabdili_tolid recipe, because resid_anbar_tolid reads that
        ' recipe to work out consumed materials.
        combokala.sql_data_String = "SELECT DISTINCT dbo.kala.name ,dbo.tabdili_tolid.kod_tabdili AS id FROM dbo.tabdili_tolid LEFT OUTER JOIN dbo.kala ON dbo.tabdili_tolid.kod_tabdili = dbo.kala.full_kod"
        grid_update()
    End Sub
    ''' <summary>
    ''' Reloads the grid from the database and shows only rows with no tolid_id. The variance
    ''' columns are zero unless the estimate is positive: baravord_kar 500 with null hazineh_kar
    ''' gives enheraf_kar 500, while baravord_kar 0 gives 0.
    ''' </summary>
    Private Sub grid_update()

        ' تولید استاندارد یا سفارشی
        grid.ItemsSource = databasetable("SELECT case when noe_standard=1 then N'استاندارد' else N'سفارشی' end as noe_tolid,dbo.tolid_part.id, dbo.kala.name AS name_kala, dbo.tolid_part.kod_kala_tolidi, dbo.tolid_part.tedad_tolid, dbo.tolid_part.bayegani, dbo.tolid_part.tarikh_az, dbo.tolid_part.tarikh_ta, " _
                                  & "  dbo.tolid_part.name_party , tarikh_tolid,baravord_kar,baravord_sarbar,hazineh_kar,hazineh_sarbar,case when baravord_kar> 0 then isnull(baravord_kar,0)-isnull(hazineh_kar,0) else 0 end as enheraf_kar,case when baravord_sarbar>0 then isnull(baravord_sarbar,0)-isnull(hazineh_sarbar,0) else 0 end  as enheraf_sarbar  ,serial_tolid  FROM " _
                                  & " dbo.tolid_part LEFT OUTER JOIN  dbo.kala ON dbo.tolid_part.kod_kala_tolidi = dbo.kala.full_kod" _
                                  & " WHERE (dbo.tolid_part.bayegani = N'" & sal_mali & "') " _
                                  & " and isnull(dbo.tolid_part.tolid_id,0) =0")

    End Sub
    ''' <summary>
    ''' Sends a Tab key-down and then a key-up (flag 2), so Enter moves to the next cell.
    ''' </summary>
    Private Sub view_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        If e.Key = Key.Enter And new_record = False Then
            keybd_event(VK_TAB, &H0, 0&, 0)
            keybd_event(VK_TAB, &H0, 2, 0)
        End If
    End Sub

    Private Sub del_record_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles del_record.Click
        _delete()
    End Sub
    ''' <summary>
    ''' Handles both Checked and Unchecked. It skips events raised before initialization finishes,
    ''' then lets grid editing follow the checkbox.
    ''' </summary>
    Private Sub checbox_eslah_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Checked, checbox_eslah.Unchecked
        If Me.IsInitialized = False Then
            Exit Sub
        End If

        view.AllowEditing = checbox_eslah.IsChecked
    End Sub
    ''' <summary>
    ''' Stores the new state and checks edit permission. On refusal it unchecks the box, and the
    ''' Unchecked handler then turns grid editing off.
    ''' </summary>
    Private Sub checbox_eslah_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        Try

            _eslah = checbox_eslah.IsChecked
            If dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) = False Then
                msgbox1("امکان اصلاح برای شما تعریف نشده")
                checbox_eslah.IsChecked = False
                Exit Sub
            End If
        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try
    End Sub
    ''' <summary>
    ''' Entry point for grid edits. It decides whether the edit is reverted or handed to save_chang
    ''' through the shared fields.
    ''' </summary>
    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Negative handles are not data rows, so there is nothing to persist.
        If e.RowHandle < 0 Then
            Exit Sub
        End If
        ' Consumes the single event caused by a restore.
        If _changh = True Then
            _changh = False
            Exit Sub
        End If
        ' Rows whose noe_standard is 1 allow edits only to tarikh_az and tarikh_ta. Any other
        ' column is put back to its old value, with _changh guarding the echo event.
        If e.Row.Item("noe_tolid").ToString = "استاندارد" And Not (e.Column.FieldName = "tarikh_az" Or e.Column.FieldName = "tarikh_ta") Then

            _changh = True
            grid.SetCellValue(e.RowHandle, e.Column.FieldName, e.OldValue)
            Exit Sub

        End If


        _row = e.RowHandle
        _OldValue = e.OldValue

        Try

            _id = e.Row.Item("id").ToString

            ' A cleared cell gives a Nothing value, and ToString would throw, so an empty string
            ' is saved instead.
            Try
                new_value = e.Value.ToString
            Catch ex As Exception
                new_value = ""
            End Try

            col_chang_name = e.Column.FieldName
            save_chang()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Checks permission, then edit mode, and only then writes the single changed column of the row
    ''' whose id is in _id.
    ''' </summary>
    Private Sub save_chang()

        If dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان تغییر برای شما تعریف نشده")
            Exit Sub
        End If
        ' name_kala comes from the joined kala table and not from tolid_part, so it is always
        ' reverted, as is every edit while edit mode is off.
        If _eslah = False Or col_chang_name = "name_kala" Then
            _changh = True
            grid.SetCellValue(_row, col_chang_name, _OldValue)
            Exit Sub
        End If

        ' String comparison, so this is true for any non-empty column name.
        If col_chang_name > "" Then
            Try
                Dim sqltxt As String
                ' Every value is written as an N'' text literal with its quotes doubled, and the
                ' database converts it to the column's type.
                sqltxt = "update tolid_part set " & col_chang_name & "=N'" & Replace(new_value, "'", "''") & "' where id = " & _id
                tak_Data(sqltxt)

                ' Edits to the two estimate columns do not raise changh_Event; every other saved
                ' column does.
                If col_chang_name <> "baravord_kar" And col_chang_name <> "baravord_sarbar" Then
                    changhEvent()
                End If
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged

    End Sub
    ''' <summary>
    ''' Validates the inputs, rejects a repeated code and party, inserts the row, and posts the
    ''' receipt for index 1. When oksave is True (batch mode) it returns straight after the insert,
    ''' so the event, the tedad_farei update and the grid refresh are left to the batch caller.
    ''' </summary>
    Public Function save_insert() As Boolean
        new_record = False
        ' Text comparison: "", "0" and any text starting with '-' are rejected, while "5" passes.
        If textbox_mizan_tolid.text <= "0" Then
            payam_msgbox("تعداد تولید صفر است")
            Return False
        End If
        ' A value_combo of "0" is treated as no product chosen.
        If combokala.value_combo = "0" Then
            payam_msgbox("نام کالای تولیدی  انتخاب نشده است")
            Return False
        End If
        Try
            ' sum(1) returns a count only when a row already has the same code and party
            ' concatenation in this year. If the query fails, the error is swallowed and insertion
            ' goes on.
            If tak_Data("select sum(1) from tolid_part where bayegani ='" & sal_mali & "' and kod_kala_tolidi + name_party=N'" & Replace(combokala.value_combo + textbox_party.Text, "'", "''") & "'") > "0" Then
                payam_msgbox("این تولید با این نام پارتی (سریال) تکراری است . نام پارتی را تغییر دهید")
                Return False
            End If

        Catch ex As Exception
        End Try


        Dim ix As String

        ix = tarikh_tolid.text
        ' Index 0 entries are saved with zero kar and sarbar estimates and a blank tarikh_tolid.
        If combo_noe_resid.SelectedIndex = 0 Then
            textbox_kar.EditValue = 0
            textbox_sarbar.EditValue = 0
            ix = ""

        End If
        Try
            ' The serial is one above the maximum over all years (1 on an empty table). It links
            ' this row to its receipt and, as fild_baz, to its frosh issues, which
            ' hazf_mavad_masrafi relies on.
            Dim tedad_noe As Double = tak_Data("select isnull((select max(serial_tolid) from tolid_part ),0)+1")
            Dim sqltxt = "INSERT INTO tolid_part   (kod_kala_tolidi,tedad_tolid,tarikh_az,tarikh_ta,name_party,bayegani,tarikh_tolid,baravord_kar,baravord_sarbar,noe_standard,serial_tolid) " _
                                  & "  VALUES('" & combokala.value_combo & "'," & textbox_mizan_tolid.EditValue & ",'" & tarikh_az.text & "','" & tarikh_ta.text & "',N'" & Replace(textbox_party.Text, "'", "''") & "','" & sal_mali & "','" & ix & "','" & Replace(Convert.ToString(textbox_kar.EditValue), "'", "''") & "','" & Replace(Convert.ToString(textbox_sarbar.EditValue), "'", "''") & "','" & combo_noe_resid.SelectedIndex & "','" & tedad_noe & "')"
            sqlExecute(sqltxt)
            ' Only index 1 entries create warehouse documents.
            If combo_noe_resid.SelectedIndex = 1 Then
                resid_anbar_tolid(tedad_noe)
            End If
            ' Batch mode returns early; the batch handler raises the event and refreshes once
            ' after its loop.
            If oksave = True Then
                Return True
            End If
            deleteinsertEvent()
        Catch ex As Exception
            ' Any failure in building or running the insert is reported as an incomplete field.
            ' resid_anbar_tolid reports its own errors.
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Return False
        End Try
        ' When tedad_farei is shown, its value is copied into ojrat_ril of the tolidi kharid rows
        ' that have this date and the party text as sharh_kala_dar_in_kharid.
        If tedad_farei.Visibility = Visibility.Visible Then
            sqlExecute("update kharid set ojrat_ril='" & tedad_farei.EditValue & "'   where bayegani='" & sal_mali & "' and tolidi =1 and tarikh='" & tarikh_tolid.text & "' and sharh_kala_dar_in_kharid=N'" & Replace(textbox_party.Text, "'", "''") & "'")
        End If
        grid_update()
        Return True
    End Function

    ''' <summary>
    ''' Posts a production receipt for the entry whose serial is given, then one frosh row of
    ''' noe_frosh 7 for each material in the product's tabdili_tolid recipe.
    ''' </summary>
    Private Sub resid_anbar_tolid(serial As Object)
        Dim kod_anbardar As String = Convert.ToString(id_user)
        Dim kod_hesabdar As String = Convert.ToString(id_user)
        Dim kod_sandoghdar As String = Convert.ToString(id_user)
        Dim sharh As String = ""
        Dim tasvieh As Boolean = False
        Dim noe_resid As Integer = 3
        Dim shomareh_resid As Integer
        Dim tarikh As String = tarikh_tolid.text
        Dim kod_kala_tolidi As String = combokala.value_combo
        Dim mizan As Double = textbox_mizan_tolid.EditValue

        ' Total cost is (unit material cost + kar + sarbar) × quantity: a unit material cost of
        ' 1200, kar 300 and sarbar 100 with quantity 5 gives 1600 × 5 = 8000.
        Dim ghimat As Double = (StoredProcedures.num(tak_Data("select top(1) dbo.fi_vahed_mavad_masrafi_tolid('" & sal_mali & "','" & tarikh & "' ,'" & kod_kala_tolidi & "')").ToString) _
                                + StoredProcedures.num(Convert.ToString(textbox_kar.EditValue)) + StoredProcedures.num(Convert.ToString(textbox_sarbar.EditValue))) * mizan
        ' Starts from the latest tolidi receipt, taken by date and then by number, plus one, or 1
        ' when there is none. If that latest receipt has the same date, its number is reused, so
        ' one day's productions share a receipt: a last receipt 14 on the same date gives 14, and
        ' on an earlier date gives 15.
        shomareh_resid = Convert.ToInt32(tak_Data(" select isnull(( select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "'  and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)  order by tarikh desc ,shomareh_factor desc ),0) ")) + 1
        If tak_Data(" select isnull(( select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "'  and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)  order by tarikh desc ,shomareh_factor desc ),'') ") = tarikh_tolid.text Then
            shomareh_resid = Convert.ToInt32(tak_Data(" select isnull(( select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "'  and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)  order by tarikh desc ,shomareh_factor desc ),0) "))
        End If
        Try
            ' The serial travels as text. Issues are written only when this call reports success.
            Dim ok As Boolean = StoredProcedures.tolid_insert(3, tarikh, shomareh_resid, noe_resid, 0, 0, id_user, 0, "01", "", tasvieh, 0, kod_anbardar, kod_sandoghdar, kod_hesabdar, "", sharh, control_anbar, kod_kala_tolidi, textbox_party.Text, 0, mizan, 0, 0, 0, 0, 0, ghimat, serial.ToString, 0, 0, True)
            If ok Then
                ' Consumed quantity is quantity / tedad_tabdil × tedad: producing 10 with
                ' tedad_tabdil 2 and tedad 3 gives 15. nullif turns a zero tedad_tabdil into NULL
                ' instead of a division error.
                Dim sql_mavad As String = "select kod_kala,kod_anbar,(isnull(" & mizan & ",0)/nullif(tedad_tabdil,0))*isnull(tedad,0) as tedad from tabdili_tolid where bayegani='" & sal_mali & "' and kod_tabdili ='" & kod_kala_tolidi & "'"
                Dim list_mavad As List(Of DataRow) = databasetable(sql_mavad).Select().ToList()
                For Each row As DataRow In list_mavad
                    Dim kod_kala As String = row.ItemArray(0).ToString
                    Dim kod_anbar As String = row.ItemArray(1).ToString
                    Dim tedad As Double = StoredProcedures.num(row.ItemArray(2).ToString)
                    Dim arzesh As Double = 1
                    ' Fetched again for each material, so every issue row gets its own next
                    ' number. The first issue of the year gets 2.
                    Dim shomareh_havaleh As String = tak_Data("select isnull((select max(frosh_shomareh_factor)+1 from frosh where bayegani='" & sal_mali & "' and noe_frosh=7 ),2)")
                    ' tak_Data rather than sqlExecute, so a failed issue reaches the Catch below.
                    tak_Data("INSERT INTO [dbo].[frosh] ([noe_frosh],[tarikh_frosh],[kod_kharidar],[frosh_shomareh_factor],[vaziat_tasvieh], [shomareh_sanad],[sabt_hesabdari] , [kod_anbardar],[kod_sandoghdar], [kod_hesabdar],[tarikh_eslah],[kod_eslah_konandeh],[kod_anbar],[kod_kala],[sharh_kala_dar_in_kharid] , [vazn],[tedad],[ayar_tala],[standard_vazn],[ojrat_ril],[ojrat_darsad_tala], [arzesh_roz_tala],[arzesh_kol],[javaher_ril] , [frosh_ba_tala],[bayegani],[noe_ashkhas],[kod_bed_bes_va_raygan],[ghimat_tamam_shodeh_frosh],[fild_baz]) " _
                               & "  VALUES ( '7','" & tarikh & "','3','" & shomareh_havaleh & "','0','0','0','" & id_user & "','" & id_user & "','" & id_user & "','','','" & kod_anbar & "','" & kod_kala & "'," _
                               & " N'تولید '+'" & tarikh & "','0','" & tedad & "','0','0','0','0','0','" & arzesh & "','0','True', '" & sal_mali & "','0','91','" & arzesh & "'," & serial & " )")
                Next
            Else
                ' Without a receipt, no material issues are posted.
                payam_msgbox("رسید انبار این تولید ثبت نشد")
                Exit Sub
            End If
            ' The receipt number is reported only outside batch mode, so a batch does not show one
            ' message per day.
            If oksave = False Then
                payam_msgbox("این تولید با شماره رسید شماره " & shomareh_resid & " ثبت شد ")
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Public Event delete_insert_Event()
    Private index As Integer
    ''' <summary>
    ''' Index 1 proposes a party name built from the production date with its slashes removed; index
    ''' 0 clears it. Both branches reset tarikh_az and tarikh_ta to shoroe_sal and payan_sal.
    ''' </summary>
    Private Sub combo_noe_resid_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles combo_noe_resid.SelectionChanged
        index = combo_noe_resid.SelectedIndex
        If index = 1 Then
            textbox_party.Text = "تولید " & Replace(tarikh_tolid.text, "/", "")
        Else
            textbox_party.Text = ""
        End If
        ' Index 0 works with a date range; index 1 works with a single production date plus the
        ' kar and sarbar estimates.
        If index = 0 Then
            tarikh_az.Visibility = Visibility.Visible
            tarikh_ta.Visibility = Visibility.Visible
            lab_tarikh_az.Visibility = Visibility.Visible
            lab_tarikh_ta.Visibility = Visibility.Visible
            textbox_kar.Visibility = Visibility.Collapsed
            textbox_sarbar.Visibility = Visibility.Collapsed
            tarikh_tolid.Visibility = Visibility.Collapsed
            lab_kar.Visibility = Visibility.Collapsed
            lab_sarbar.Visibility = Visibility.Collapsed
            lab_tarikh_tolid.Visibility = Visibility.Collapsed
            tarikh_az.text = shoroe_sal
            tarikh_ta.text = payan_sal

        End If
        If index = 1 Then

            textbox_kar.Visibility = Visibility.Visible
            textbox_sarbar.Visibility = Visibility.Visible
            tarikh_tolid.Visibility = Visibility.Visible
            lab_kar.Visibility = Visibility.Visible
            lab_sarbar.Visibility = Visibility.Visible
            lab_tarikh_tolid.Visibility = Visibility.Visible

            tarikh_az.Visibility = Visibility.Collapsed
            tarikh_ta.Visibility = Visibility.Collapsed
            lab_tarikh_az.Visibility = Visibility.Collapsed
            lab_tarikh_ta.Visibility = Visibility.Collapsed
            tarikh_az.text = shoroe_sal
            tarikh_ta.text = payan_sal
        End If
    End Sub
    ''' <summary>
    ''' After confirmation and a delete-permission check, copies the current row into the input
    ''' fields, removes its linked documents, deletes the row and its zarib_hazineh_in_kala entries,
    ''' then refreshes.
    ''' </summary>
    Private Sub _delete()

        Try

            If msgbox_hazf("آيا مايليد این  رکورد حذف شود", MessageBoxButton.YesNo, "حذف رکورد") = MessageBoxResult.Yes Then
                If dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) = False Then
                    msgbox1("امکان اصلاح برای شما تعریف نشده", "", 1)
                    Exit Sub
                End If

                ' The combo is set first because its SelectionChanged overwrites the party text;
                ' the party value copied below then survives.
                If grid.CurrentItem.Item("noe_tolid") = "استاندارد" Then
                    combo_noe_resid.SelectedIndex = 1
                Else
                    combo_noe_resid.SelectedIndex = 0
                End If
                combokala.value_combo = grid.CurrentItem.Item("kod_kala_tolidi").ToString
                textbox_mizan_tolid.EditValue = grid.CurrentItem.Item("tedad_tolid")
                textbox_kar.EditValue = grid.CurrentItem.Item("baravord_kar")
                textbox_sarbar.EditValue = grid.CurrentItem.Item("baravord_sarbar")
                tarikh_az.text = grid.CurrentItem.Item("tarikh_az").ToString
                tarikh_ta.text = grid.CurrentItem.Item("tarikh_ta").ToString
                tarikh_tolid.text = grid.CurrentItem.Item("tarikh_tolid").ToString
                textbox_party.Text = grid.CurrentItem.Item("name_party").ToString

                Try
                    If grid.CurrentItem.Item("noe_tolid").ToString = "استاندارد" Then
                        ' Linked documents are removed while grid.CurrentItem still refers to this
                        ' row, because the later grid_update replaces the items.
                        hazf_mavad_masrafi()
                    End If
                    sqlExecute("delete  tolid_part  where id = " & grid.CurrentItem.Item("id").ToString)
                    ' Cost coefficients are matched by product code and party, not by row id.
                    sqlExecute("delete zarib_hazineh_in_kala where bayegani ='" & sal_mali & "' and kod_kala ='" & grid.CurrentItem.Item("kod_kala_tolidi").ToString & "' and party=N'" & Replace(grid.CurrentItem.Item("name_party").ToString, "'", "''") & "'")
                    grid_update()
                    deleteinsertEvent()
                Catch ex As Exception
                    msgbox1(ex.Message, "پیام20 سیستم", 0)
                End Try


            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Removes the tolidi kharid rows whose kod_javaher holds this row's serial, the automatic
    ''' accounting rows tied to them and to the issues, and the frosh issues whose fild_baz is the
    ''' serial.
    ''' </summary>
    Private Sub hazf_mavad_masrafi()
        ' The kharid id is read before that row is deleted, because the last statement needs it to
        ' find its accounting rows.
        Dim id_kharid = tak_Data("select id from  kharid  where bayegani ='" & sal_mali & "'  and tolidi=1  and kod_kala='" & grid.CurrentItem.Item("kod_kala_tolidi").ToString & "' and  kod_javaher>'0' and  kod_javaher='" & grid.CurrentItem.Item("serial_tolid").ToString & "'")
        sqlExecute("delete  kharid  where bayegani ='" & sal_mali & "'  and tolidi=1  and kod_kala='" & grid.CurrentItem.Item("kod_kala_tolidi").ToString & "' and  kod_javaher>'0' and  kod_javaher='" & grid.CurrentItem.Item("serial_tolid").ToString & "'")
        ' Must run before the frosh delete, since its subquery reads the issue numbers from frosh.
        sqlExecute("delete hesab_asnad_auto where  bayegani='" & sal_mali & "' and   tarikh_factor ='" & grid.CurrentItem.Item("tarikh_tolid") & "'  and shomareh_factor in (select frosh_shomareh_factor from frosh where bayegani ='" & sal_mali & "' and noe_frosh=7 and fild_baz =" & grid.CurrentItem.Item("serial_tolid") & ")  and (noe IN (2, 88)) ")
        sqlExecute("delete  frosh  where bayegani ='" & sal_mali & "' and noe_frosh=7 and fild_baz =" & grid.CurrentItem.Item("serial_tolid") & "")
        sqlExecute("delete hesab_asnad_auto where bayegani ='" & sal_mali & "' and noe=1 and id_other>0 and  id_other =" & id_kharid & " and   tarikh ='" & grid.CurrentItem.Item("tarikh_tolid").ToString & "'")

    End Sub

    Private Sub group_vorod_1_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles group_vorod_1.PreviewKeyDown
        ' While either numeric editor reports num_focus 2, Enter is left to that editor and is not
        ' turned into Tab.
        If textbox_mizan_tolid.num_focus = 2 Then
            Exit Sub
        End If
        If tedad_farei.num_focus = 2 Then
            Exit Sub
        End If

        If e.Key = Key.Enter And new_record = False Then
            keybd_event(VK_TAB, &H0, 0&, 0)
            keybd_event(VK_TAB, &H0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Also runs on DragEnter. Focus goes back to the type combo, ready for the next entry.
    ''' </summary>
    Private Sub afzodan_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan.Click, afzodan.DragEnter
        save_insert()
        combo_noe_resid.Focus()
    End Sub

    Private Sub lanvatro_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles lanvatro.PreviewKeyDown
        ' Delete is acted on only while the delete button is enabled.
        If e.Key = Key.Delete And del_record.IsEnabled = True Then
            _delete()
        End If
    End Sub
    Public Sub changhEvent()
        RaiseEvent changh_Event()
    End Sub
    Public Sub deleteinsertEvent()
        RaiseEvent delete_insert_Event()
    End Sub
    ''' <summary>
    ''' Choosing a product resets the quantity and estimates and proposes a new party name. When
    ''' vahed_andazeh_giri_dovom is set, both numeric editors are also given the product code.
    ''' </summary>
    Private Sub combokala_SelectedIndexChanged(sender As Object, e As System.Windows.RoutedEventArgs) Handles combokala.SelectedIndexChanged
        textbox_party.Text = "تولید " & Replace(tarikh_tolid.text, "/", "")
        textbox_kar.Text = ""
        textbox_sarbar.Text = ""
        textbox_mizan_tolid.text = ""
        If vahed_andazeh_giri_dovom Then
            textbox_mizan_tolid.kod_kala = combokala.value_combo
            tedad_farei.kod_kala = combokala.value_combo
        End If
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        ' The two variance columns are shown through format_ril; all other columns keep their
        ' default text.
        If e.Column.FieldName = "enheraf_kar" Or e.Column.FieldName = "enheraf_sarbar" Then
            e.DisplayText = format_ril(e.Value)
        End If
    End Sub

    ''' <summary>
    ''' Opens an editable grid with one row per day after tarikh_tolid, and on exit saves every row
    ''' with a positive amount as a separate index-1 entry.
    ''' </summary>
    Private Sub insert_record_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles insert_record.Click
        Dim text_mosbat = combokala.Text
        Dim ix = tarikh_tolid.text
        If msgbox_hazf("آیا مایلید تولیدات " & text_mosbat & " را بصورت روزانه تکمیل کنید ؟  ", 4, "ورود اطلاعات تولید") = MessageBoxResult.Yes Then
            Try

                ' sys.all_objects only supplies row numbers 0 to 364, which become day offsets
                ' from shoroe_sal. The fardate text is compared as a string with ix, so only later
                ' days are listed.
                Dim asc As New datagrid_public("insert_tolid", "ورود اطلاعات تولید " + text_mosbat, "select N'تولید ' + Replace(dbo.fardate(DATEADD(day,a.Rcount,dbo.ENGDATE ('" & shoroe_sal & "'))),'/','') as [تاریخ], 0 as [مقدار] " _
                                               & ",'" & Replace(Convert.ToString(textbox_kar.EditValue), "'", "''") & "' as [برآورد کار],'" & Replace(Convert.ToString(textbox_sarbar.EditValue), "'", "''") & "' as [برآورد سربار] " _
                                               & ",dbo.fardate(DATEADD(day,a.Rcount,dbo.ENGDATE ('" & shoroe_sal & "'))) as tarikh " _
                                               & " from (select top 365 ROW_NUMBER() over(order by a.name)-1  as Rcount from sys.all_objects a) a" _
                                               & " where dbo.fardate(DATEADD(day,a.Rcount,dbo.ENGDATE ('" & shoroe_sal & "')))>'" & ix & "' ")
                asc.Width = 1000
                asc.Height = 780

                asc.view.AllowEditing = True
                asc.view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
                ' Runs when the editor closes and fills the input fields from each row in turn.
                AddHandler asc.exit_Event, Sub()
                                               If asc.grid.VisibleRowCount = 0 Then
                                                   Exit Sub
                                               End If

                                               combo_noe_resid.SelectedIndex = 1
                                               For k = 0 To asc.grid.VisibleRowCount - 1

                                                   textbox_kar.EditValue = asc.grid.GetCellValue(k, "برآورد کار")
                                                   textbox_sarbar.EditValue = asc.grid.GetCellValue(k, "برآورد سربار")
                                                   tarikh_tolid.text = asc.grid.GetCellValue(k, "tarikh")

                                                   textbox_mizan_tolid.EditValue = asc.grid.GetCellValue(k, "مقدار")

                                                   textbox_party.Text = asc.grid.GetCellValue(k, "تاریخ")
                                                   ' With oksave True, save_insert skips its per-row
                                                   ' refresh and the receipt message; the event and the
                                                   ' refresh happen once after the loop, and only if
                                                   ' something was saved.
                                                   If textbox_mizan_tolid.EditValue > 0 Then
                                                       oksave = True
                                                       save_insert()
                                                   End If

                                               Next
                                               If oksave = True Then
                                                   deleteinsertEvent()
                                                   grid_update()
                                               End If
                                               oksave = False
                                               combo_noe_resid.Focus()
                                           End Sub

                ' Starts outside batch mode, so the flag is True only inside the exit handler's
                ' loop.
                oksave = False
                Dim win As New Win_Nemoneh()
                win.user_control = asc
                win.ShowDialog()


            Catch ex As Exception
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Batch-mode flag read by save_insert and resid_anbar_tolid.
    ''' </summary>
    Private oksave As Boolean

End Class
