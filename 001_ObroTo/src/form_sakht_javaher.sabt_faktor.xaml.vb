' A WPF user control that edits and posts invoices for assembled items, listed in grid_kol with
' their parts in a detail grid. Image buttons move between invoices or delete one, and three add
' buttons insert rows once the date falls inside the fiscal year. The sabt toggle posts or unposts
' the invoice. Posting builds one kharid row per grid_kol row from component rows of types 31, 32,
' 33 and 35, adjusts it, and links the components back through id_kharid; unposting removes those
' writes. The fields sabt_chang and updat_row keep selection handling from reloading the editors
' while these steps run.
Imports DevExpress.Xpf.Grid
Imports DevExpress.Data
Imports System.Windows.Controls
Imports System.Windows.Input
Imports sharik_sql
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Editors.Settings
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Effects
Imports DevExpress.Xpf.Core
Partial Public Class form_sakht_javaher
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' When False, Enter inside group_kol is turned into a Tab press so focus moves to the next
    ''' field.
    ''' </summary>
    Dim new_record As Boolean
    ''' <summary>
    ''' Index of the tab being switched to, stored before the switch completes.
    ''' </summary>
    Dim tab_index As Integer
    ''' <summary>
    ''' Id of the grid_kol row most recently selected, stored only when no posting is running and
    ''' the new item holds an id.
    ''' </summary>
    Dim _id_grid_1 As Integer
    ''' <summary>
    ''' True while sabt_Click posts or unposts and reloads grid_1, so selection changes raised by
    ''' that reload do not copy row values into the editors.
    ''' </summary>
    Dim sabt_chang As Boolean
    ''' <summary>
    ''' When True, the next selection change clears it and returns before the editors are filled
    ''' from the row.
    ''' </summary>
    Dim updat_row As Boolean
    Public tarikh As String


    ''' <summary>
    ''' Removes the clicked image's effect first. A click on any image except delete_factor and
    ''' arzesh_gozari_frosh, made while the toggle is unchecked, checks it and runs sabt_Click, so
    ''' the current invoice is posted before moving away or starting a new one. The image name then
    ''' picks the action.
    ''' </summary>
    Private Sub Image_MouseDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

        CType(e.Source, Image).Effect = Nothing
        If Not CType(e.Source, Image).Name.ToString = "delete_factor" And Not CType(e.Source, Image).Name.ToString = "arzesh_gozari_frosh" And Not sabt.ischecked Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)

        End If
        If CType(e.Source, Image).Name.ToString = "ghbli" Then
            faktor_ghabli()
        End If
        If CType(e.Source, Image).Name.ToString = "badi" Then
            faktor_badi()
        End If
        If CType(e.Source, Image).Name.ToString = "factor_jadid" Then
            factorjadid()
        End If
        If CType(e.Source, Image).Name.ToString = "avalin_factor" Then
            avalin_faktor()
        End If
        If CType(e.Source, Image).Name.ToString = "akharin_factor" Then
            akharin_faktor()
        End If
        ' After a deletion the form moves on to the next invoice.
        If CType(e.Source, Image).Name.ToString = "delete_factor" Then

            _delete_kol_factor()

            faktor_badi()
        End If
    End Sub


    ''' <summary>
    ''' Also wired to DragEnter, so dragging over the button saves too. A date outside the fiscal
    ''' year shows the shoroe_sal to payan_sal range and returns focus to the date picker without
    ''' saving. Otherwise save_insert runs and focus goes to atf_textBox.
    ''' </summary>
    Private Sub afzodan_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click, afzodan.DragEnter

        If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 0)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If
        save_insert()

        atf_textBox.Focus()
    End Sub

    ''' <summary>
    ''' Same date guard and focus step as afzodan_Click, but it saves through save_insert1.
    ''' </summary>
    Private Sub afzodan1_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan1.Click, afzodan1.DragEnter
        If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 0)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If
        save_insert1()

        atf_textBox.Focus()
    End Sub

    ''' <summary>
    ''' Same date guard and focus step as afzodan_Click, but it saves through save_insert2.
    ''' </summary>
    Private Sub afzodan2_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan2.Click, afzodan2.DragEnter
        If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 0)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If
        save_insert2()

        atf_textBox.Focus()

    End Sub

    ''' <summary>
    ''' Runs the slider command chosen by GetCommand on the editor core, so a plus or minus key both
    ''' starts editing and steps the value.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey(ByVal sender As System.Object, ByVal e As ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub
    ''' <summary>
    ''' Plus and minus keys, on the main keyboard or the keypad, start editing only with no modifier
    ''' or with Control alone. Shift+OemPlus, for example, leaves IsActivatingKey as it was.
    ''' </summary>
    Private Sub TextEditSettings_GetIsActivatingKey(ByVal sender As System.Object, ByVal e As GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.OemPlus, Key.OemMinus, Key.Subtract
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse ((e.Modifiers = ModifierKeys.Control))
        End Select
    End Sub
    ''' <summary>
    ''' Same as TextEditSettings_ProcessActivatingKey, for a second editor setting.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey2(ByVal sender As System.Object, ByVal e As ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If

    End Sub
    ''' <summary>
    ''' Same key rule as TextEditSettings_GetIsActivatingKey, for the second editor setting.
    ''' </summary>
    Private Sub TextEditSettings_GetIsActivatingKey2(ByVal sender As System.Object, ByVal e As GetIsActivatingKeyEventArgs)

        Select Case e.Key
            Case Key.Add, Key.OemPlus, Key.OemMinus, Key.Subtract
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse ((e.Modifiers = ModifierKeys.Control))
        End Select

    End Sub

    ''' <summary>
    ''' Plus with no modifier gives IncreaseSmall and with any modifier IncreaseLarge; minus maps to
    ''' DecreaseSmall or DecreaseLarge the same way. Any other key gives Nothing, and the callers
    ''' then do nothing.
    ''' </summary>
    Private Function GetCommand(ByVal e As ProcessActivatingKeyEventArgs) As RoutedCommand
        Select Case e.Key
            Case Key.Add, Key.OemPlus
                Return If(e.Modifiers = ModifierKeys.None, Slider.IncreaseSmall, Slider.IncreaseLarge)
            Case Key.OemMinus, Key.Subtract
                Return If(e.Modifiers = ModifierKeys.None, Slider.DecreaseSmall, Slider.DecreaseLarge)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, for example a'b
    ''' becomes a''b. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function sql_matn(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Flags zero, negative values and anything above 999000000000 with the same message. For
    ''' example 0 is flagged and 999000000000 passes.
    ''' </summary>
    Private Sub col_error_value(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim radif_val = Convert.ToDouble(e.Value, e.Culture)

        If radif_val <= 0 OrElse radif_val > 999000000000 Then

            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)

        End If
    End Sub
    ''' <summary>
    ''' Flags only values above 10; 10 itself and negative values pass.
    ''' </summary>
    Private Sub col_error_darsad_sood(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim radif_val = Convert.ToDouble(e.Value, e.Culture)

        If radif_val > 10 Then

            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)

        End If
    End Sub
    ''' <summary>
    ''' Reloads the warehouse combo with every row of anbar each time the image is clicked.
    ''' </summary>
    Private Sub Image_MouseDown_2(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

        combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView

    End Sub

    ''' <summary>
    ''' keybd_event sends Tab down (flag 0) and then Tab up (flag 2, key up), so Enter acts like
    ''' Tab.
    ''' </summary>
    Private Sub group_kol_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group_kol.PreviewKeyDown
        If e.Key = Key.Enter And new_record = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' On focus the count resets to 1, and the weight comes from dbo.vazn for the current fiscal
    ''' year and the typed item text.
    ''' </summary>
    Private Sub combobox_kala1_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles combobox_kala1.GotFocus
        tedad.Text = 1
        vazn.Text = tak_Data(" select  dbo.vazn('" & sql_matn(sal_mali) & "','" & sql_matn(combobox_kala1.Text) & "') ")
    End Sub

    ''' <summary>
    ''' Same as for combobox_kala1, and the stone price and stone value are also reset to zero.
    ''' </summary>
    Private Sub combobox_kala2_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles combobox_kala2.GotFocus
        tedad1.Text = 1
        vazn1.Text = tak_Data(" select  dbo.vazn('" & sql_matn(sal_mali) & "','" & sql_matn(combobox_kala2.Text) & "') ")
        fi_sang.Text = "0"
        arzesh_sang.Text = "0"
    End Sub

    Private Sub combobox_kala3_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles combobox_kala3.GotFocus
        arzesh2.Text = "0"
    End Sub

    ''' <summary>
    ''' The new tab index is always recorded. The detail grid is reloaded only when the first
    ''' grid_kol row has a non-empty id; an empty grid ends the handler, and exceptions from reading
    ''' the cell are swallowed.
    ''' </summary>
    Private Sub tab_control_SelectionChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles tab_control.SelectionChanging
        tab_index = e.NewSelectedIndex
        Try
            If grid_kol.GetCellValue(0, "id").ToString = "" Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        grid_joz_ItemsSource()

    End Sub

    ''' <summary>
    ''' Posts the shown invoice. It exits early if the date is before 1300/01/01, the number is
    ''' empty, the grid has no rows, the first row is already posted, or reading any of these
    ''' throws.
    ''' </summary>
    Sub sabt_faktor()
        Try
            ' The date is compared as text, which matches date order only for zero-padded
            ' yyyy/mm/dd values; for example 1402/01/05 sorts after 1300/01/01.
            If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid_kol.VisibleRowCount = 0 Then
                Exit Sub
            End If
            If grid_kol.GetCellValue(0, "sabt").ToString = "True" Then Exit Sub

        Catch
            Exit Sub

        End Try

        Dim i As Integer = Nothing
        Dim sql As String
        Dim kod_kala As String
        Dim kod_kharid As Integer
        ' Type 30 rows left by a run that stopped on a failed piece are removed first, so a rerun
        ' does not duplicate them.
        sqlExecute("delete kharid  where   kod_noe_kharid =30  and  tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text))
        ' One pass per visible grid_kol row, and each row's kod_javaher decides which components
        ' are gathered.
        For i = 0 To CInt(grid_kol.DataController.VisibleListSourceRowCount - 1)
            kod_kala = grid_kol.GetCellValue(i, "kod_javaher").ToString
            kod_kharid = CInt(grid_kol.GetCellValue(i, "kod_kharid"))
            ' Groups the component rows into one kharid row. vazn sums barcode_froshandeh
            ' converted to money, ojrat_ril sums ril only for types 33 and 35, arzesh_kol sums all
            ' ril, and the true/false columns become 1 when any grouped row is true.
            ' kod_noe_kharid comes from the row's kod_kharid, and kodjavaher is fixed at 30.
            sql = "INSERT INTO dbo.kharid  (kod_noe_kharid,tarikh,shomareh_factor,barcode_froshandeh,barcode_kala,kod_anbardar ,kod_anbar,kod_kala,sharh_kala_dar_in_kharid,vazn,tedad,ayar_tala,standard_vazn,ojrat_ril,ojrat_darsad_tala,arzesh_kol,arzesh_roz_tala,kod_froshandeh,darsad_arzesh_amani,mojodi_aval_doreh,kharid_ba_tala,bayegani,kodjavaher) (SELECT  " & kod_kharid & " ,tarikh,shomareh_factor,kod_javaher,kod_javaher, kod_anbardar,max(kod_anbar),kod_javaher,'مدل ' as sharh, SUM( CONVERT(money,barcode_froshandeh)) AS vazn,1 AS tedad, MAX(ayar_tala) AS ayar_tala,SUM(standard_vazn) AS standard_vazn,SUM(case when kod_noe_kharid in(33,35)  then  ril else 0 end)  AS ojrat_ril,max(ojrat_darsad_tala) as ojrat_darsad_tala, sum(ril) as arzesh_kol, max(arzesh_roz_tala) as arzesh_roz_tala  ,max(kod_mekhrajkar) as kod_froshandeh,max(darsad_arzesh_amani) as darsad_arzesh_amani ,max(case when mojodi_aval_doreh='true' then 1 else 0 end) as mojodi_aval_doreh ,max(case when kharid_ba_tala='true' then 1 else 0 end) as kharid_ba_tala ,'" & sql_matn(sal_mali) & "' as bayegani,30 as kodjavaher FROM view_javaher()  where  kod_noe_kharid in(31,32,35,33) and kod_javaher='" & sql_matn(kod_kala) & "' and shomareh_factor='" & Convert.ToInt32(shomareh.Text) & "'  and tarikh='" & sql_matn(tarikh_persianDatePicker.text) & "' GROUP BY tarikh, shomareh_factor, kod_javaher,kod_anbar , kod_anbardar, name_javaher, isnull(id_kharid,0))"
            Try
                tak_Data(sql)
                ' The largest kharid id is taken as the row just inserted, and every later step in
                ' this pass is keyed on it.
                Dim navar As String = tak_Data("(select max(id) from kharid )")

                ' Sets the description to the model text followed by the new id, formatted as
                ' char(6).
                tak_Data("update kharid set sharh_kala_dar_in_kharid='مدل '+convert (char(6),id)  where id=" + navar)
                ' Subtracts the gram weight of the type 32 and 35 components from the new row.
                ' Each weight is scaled by the unit's zarib, or by 1 when no unit matches; for
                ' example 12.5 g aggregated minus a 2 g stone leaves 10.5 g.
                sql = "update kharid set vazn=kharid.vazn-a.vazn from (SELECT  SUM(ISNULL(dbo.javaher.vazn, 0) " + _
"* ISNULL(dbo.vahed_meghdari.zarib_tabdil_vazn_to_garam, 1)) AS vazn, max(bayegani) as bayegani,max(kod_javaher) as kod_javaher ,max(shomareh_factor) as  shomareh_factor FROM  dbo.javaher LEFT OUTER JOIN   " + _
"dbo.kala ON dbo.javaher.kod_payeh_ojrat = dbo.kala.full_kod LEFT OUTER JOIN   " + _
"dbo.vahed_meghdari ON dbo.kala.vahed_meghdari = dbo.vahed_meghdari.id " + _
" WHERE (dbo.javaher.bayegani = '" & sql_matn(sal_mali) & "') AND (dbo.javaher.tarikh = '" & sql_matn(tarikh_persianDatePicker.text) & "') AND " + _
"(dbo.javaher.shomareh_factor = '" & Convert.ToInt32(shomareh.Text) & "') AND (dbo.javaher.kod_noe_kharid in (32,35))  ) a " + _
"where kharid.id=" + navar + "  and   kharid.bayegani =a.bayegani and  kharid.kod_kala =a.kod_javaher and kharid.shomareh_factor =a.shomareh_factor  and kharid.kod_noe_kharid  ='30' "
                tak_Data(sql)

                ' Links the components to the new kharid row through id_kharid; unposting clears
                ' it again.
                sql = "update  javaher  set id_kharid = " + navar + "   where kod_noe_kharid in(31,32,35,33) and kod_javaher='" & sql_matn(kod_kala) & "' and  tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
                tak_Data(sql)
                ' These procedures get the item code and new id, then the code, date and invoice
                ' number, after the link exists.
                tak_Data("exec dbo.sang_javaher_afzodan_sakht_javaher '" & sql_matn(kod_kala) & "'," & navar & "")
                tak_Data("exec dbo.update_arzesh_frosh_javaher_sakhteh_shodeh '" & sql_matn(kod_kala) & "','" & sql_matn(tarikh_persianDatePicker.text) & "','" & Convert.ToInt32(shomareh.Text) & "'")
                update_row()
            Catch ms As Exception
                ' A failing piece is reported and stops the posting, so no component gets marked.
                ms_payam(ms.Message & "    شماره 17 " & Name)
                Exit Sub
            End Try
        Next
        ' Every component on the invoice is marked posted only when every piece above succeeded.
        sql = "update  javaher  set sabt ='True' where kod_noe_kharid in(31,32,35,33)  and tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
        sqlExecute(sql)
        Try
            ' Marks this invoice's type 30 kharid rows for accounting before documents are built.
            sql = "update  kharid  set sabt_hesabdari ='True' where  kod_noe_kharid in(30) and  tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
            sqlExecute(sql)
            ' mojodi is 1 only for the last visible row, so with three rows update_asnad_kharid
            ' receives 0, 0, 1.
            Dim mojodi = 0
            For i = 0 To CInt(grid_kol.DataController.VisibleListSourceRowCount - 1)
                If i = grid_kol.DataController.VisibleListSourceRowCount - 1 Then
                    mojodi = 1
                Else
                    mojodi = 0
                End If

                sql = "exec dbo.update_asnad_kharid 2," & Convert.ToDouble(grid_kol.GetCellValue(i, "id_kharid")) & "," & mojodi
                tak_Data(sql)
            Next
        Catch ms As Exception
            ms_payam(ms.Message & "    شماره 18 " & Name)
        End Try

        Try
            ' Copies the final weight into standard_vazn and sets ojrat_ril to total value minus
            ' weight times the daily gold rate. For example 50,000,000 − 10 × 4,500,000 =
            ' 5,000,000. Any error here is ignored.
            sql = "update kharid set standard_vazn=vazn,ojrat_ril=dbo.kharid.arzesh_kol-(dbo.kharid.vazn*dbo.kharid.arzesh_roz_tala) FROM  dbo.kharid  where  kod_noe_kharid in(30) and  tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
            sqlExecute(sql)

        Catch f As Exception

        End Try
    End Sub
    ''' <summary>
    ''' By the time this runs the toggle has already changed state, so each rejected case flips it
    ''' back. Reverting needs the user's permission for the first row's date and storekeeper; if
    ''' that check throws, for example on an empty grid, the toggle is also reverted.
    ''' </summary>
    Private Sub sabt_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)

        Try
            If Not dasrasi_user.dasrasi_cancel_sabt(Me.Uid, grid_kol.GetCellValue(0, "tarikh").ToString, grid_kol.GetCellValue(0, "kod_anbardar").ToString) Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            End If
        Catch f As Exception
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End Try

        ' chek_eslah_delete decides whether this user may change invoices on the picked date.
        If Not chek_eslah_delete(tarikh_persianDatePicker.text) Then
            payam_msgbox("امکان برگشت ثبت برای روزهای قبل برای شما تعریف نشده")
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid_kol.VisibleRowCount = 0 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If

        Dim seval As String
        If sabt.ischecked = False Then
            seval = "آيا مايليد این فاکتور از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"
            ' Unposting goes ahead only when the confirmation returns 6, the Yes result.
            If Not msgbox_hazf(seval, 4, "پیام سیستم") = 6 Then
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            End If
        End If

        ' Set around the work and the grid_1 reload so the selection handler skips refilling the
        ' editors.
        sabt_chang = True
        If sabt.ischecked = True Then

            sabt_faktor()
        Else
            Dim sql As String
            ' Unposting clears the posted flag and id_kharid on the components, then deletes the
            ' type 30 rows this invoice produced.
            sql = "update  javaher  set sabt ='False' ,id_kharid='' where kod_noe_kharid in(31,32,35,33)  and tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
            sqlExecute(sql)
            sql = "delete kharid  where   kod_noe_kharid =30  and  tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
            sqlExecute(sql)
            Dim kod_javahers = grid_kol.GetCellValue(0, "kod_javaher").ToString

            ' Removes javaher_sang rows for the first row's item code and the current row's
            ' id_kharid.
            sql = "delete javaher_sang WHERE  (id_javaher = '" & sql_matn(kod_javahers) & "')   and  id_kharid='" & sql_matn(Convert.ToString(CType(grid_kol.CurrentItem, DataRowView).Item("id_kharid"))) & "'"
            sqlExecute(sql)
            Try

                ' Rebuilds the invoice's accounting documents with code 36; a failure is shown but
                ' does not stop the reload.
                sqlExecute("exec dbo.update_asnad_kharid_kol 36,'" & sql_matn(tarikh_persianDatePicker.text) & "','" & sql_matn(shomareh.Text) & "'")
            Catch ms As Exception
                ms_payam(ms.Message & "    شماره 19 " & Name)
            End Try
        End If
        grid_1_ItemsSource()
        sabt_chang = False
    End Sub

    ''' <summary>
    ''' The detail grid and vazn_tahvili are refreshed on every selection change. When grid_javaher
    ''' is visible, namaysh_javaher runs and the handler stops; during posting it also stops after
    ''' this first part.
    ''' </summary>
    Private Sub grid_kol_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid_kol.SelectedItemChanged

        grid_joz_ItemsSource()
        vazn_tahvili.EditValue = CType(grid_kol.CurrentItem, DataRowView).Item("barcode_froshandeh")
        If grid_javaher.Visibility = Windows.Visibility.Visible Then
            namaysh_javaher()
            Exit Sub
        End If
        If sabt_chang = True Then Exit Sub
        Try
            _id_grid_1 = CType(e.NewItem, DataRowView).Item("id")
        Catch ms As Exception

        End Try
        ' A pending updat_row takes the place of one editor refresh and is cleared here.
        If updat_row = True Then
            updat_row = False
            Exit Sub
        End If

        ' Copies the row's posted flag, name, weight and warehouse into the editors, and ignores
        ' any row lacking these columns.
        Try
            sabt.ischecked = CType(grid_kol.CurrentItem, DataRowView).Item("sabt")
            combobox_kala.Text = CType(grid_kol.CurrentItem, DataRowView).Item("name_javaher")
            vazn_tahvili.EditValue = CType(grid_kol.CurrentItem, DataRowView).Item("barcode_froshandeh")

            combo_noe_anbar.SelectedValue = CType(grid_kol.CurrentItem, DataRowView).Item("kod_anbar")

        Catch ms As Exception

        End Try

    End Sub

End Class
