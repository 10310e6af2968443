' A settings window: on load it fills its controls from the single options row, the fiscal-year
' list and the current user's stored year. Change handlers set a dirty flag, but only after
' loading finishes. When the exit image is clicked, a dirty form is written back in one UPDATE,
' and the email password goes in a separate UPDATE only if it was edited. The exit click then
' recomputes the fiscal year bounds, sends a notice if the name or mobile changed, and raises
' menuEvent if the activity type changed. Fiscal-year changes skip the dirty flag and are written
' to acc_user at once.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Class oprator
    ''' <summary>
    ''' False until Loaded has filled every control, so values set during loading do not mark the
    ''' form dirty.
    ''' </summary>
    Dim start As Boolean
    ''' <summary>
    ''' Activity index as loaded; the exit handler compares it with the current index to decide
    ''' whether to raise menuEvent.
    ''' </summary>
    Dim faaliat_aval As Integer
    Dim _salmali As String
    ''' <summary>
    ''' The backing field _salmali is also updated directly by both year-change paths, after
    ''' sal_mali is set.
    ''' </summary>
    Property salmali As String
        Get
            Return _salmali
        End Get
        Set(value As String)
            _salmali = value
        End Set
    End Property

    ''' <summary>
    ''' Dirty flag: set by the edit handlers once start is True, and cleared only after the options
    ''' UPDATE has run.
    ''' </summary>
    Private _chang As Boolean
    ''' <summary>
    ''' nam_old and hamrah_old are snapshots taken at the end of Loaded; the exit handler compares
    ''' against them to decide whether to send a notice.
    ''' </summary>
    Private nam_old As String
    Private hamrah_old As String
    ''' <summary>
    ''' Lets the password be written only when edited, so an untouched stored value is left as it
    ''' is.
    ''' </summary>
    Private _pass_chang As Boolean = False

    ''' <summary>
    ''' Appending "" turns Nothing into an empty string, and each quote is doubled for use inside a
    ''' '...' literal, e.g. O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function sql_matn(ByVal meghdar As Object) As String
        Return Replace(meghdar & "", "'", "''")
    End Function

    ''' <summary>
    ''' Exits with a message when nothing is selected; otherwise it stores the selected value for
    ''' the current user and then refreshes sal_mali, _salmali and taein_sal in that order.
    ''' </summary>
    Private Sub button_salmali_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_salmali.Click
        Dim sal As String
        If list_salmali.SelectedValue Is Nothing Then msgbox1("سال مالی را انتخاب کنید", "", 0) : Exit Sub
        sal = "update acc_user set user_sal_change='" + list_salmali.SelectedValue.ToString + "'    where  id ='" & id_user & "'"
        sqlExecute(sal)
        sal_mali = list_salmali.Text
        _salmali = sal_mali
        taein_sal()
        msgbox1("سال مالی به سال " + list_salmali.SelectedValue.ToString + "  تغییر کرد ", "", 0)
    End Sub
    Private Sub oprator_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        textbox_name_froshgah.Focus()
        ' Fractions are shown ×100 and truncated to int, so 0.155 displays as 15; on save the
        ' value is divided by 100 again. Flag columns stored as '1' come back as 'True'/'False'
        ' text for the check boxes, and backup_auto_roz defaults to 15 when null.
        Dim sql As String = "select  top(1) name_sherkat,convert(int,(darsad_sood_omomi*100)) as darsad_sood_omomi,pish_farz_frosh_bishtarin_sal,hesabha_panj_sathi,frosh_bish_az_mojodi , convert(char(5),sal_shoroe) as sal_shoroe ,convert(char(5),sal_payan) as sal_payan,alarm_chek,adres,email_address,email_password,sharh_faaliat, case when item='1' then 'True' else 'False' end as item,case when kod_sayer1='1' then 'True' else 'False' end as kod_sayer1,case when chap_factor_auto='1' then 'True' else 'False' end as chap_factor_auto,  case when klid_play='1' then 'True' else 'False' end as klid_play, case when group_frosh='1' then 'True' else 'False' end as group_frosh, case when namayesh_groh_dasteh='1' then 'True' else 'False' end as namayesh_groh_dasteh,  case when msgbox_sabt='1' then 'True' else 'False' end as msgbox_sabt,case when afzodani_active='1' then 'True' else 'False' end as afzodani_active,case when vahed_dovom='1' then 'True' else 'False' end as vahed_dovom,case when barcode_dovom='1' then 'True' else 'False' end as barcode_dovom, kod_adres_shahr, kod_eghtesadi, kod_meli, kod_posti,convert(int,isnull(daraei_maliat,0)*100)  as daraei_maliat,convert(int,isnull(daraei_avarez,0)*100) as  daraei_avarez, convert(int,daraei_had_nesab) as daraei_had_nesab,isnull(backup_auto_roz,15) as backup_auto_roz,sh_sabt,tel,hamrah  from options"
        grid.ItemsSource = databasetable(sql)
        ' GROUP BY yields each bayegani value once, giving the list of selectable years.
        sql = "SELECT  bayegani FROM dbo.hesab_asnad_auto GROUP BY bayegani"
        list_salmali.ItemsSource = databasetable(sql).DefaultView

        sql = "select City as name ,CityID as id   FROM City "
        combo_shahr.sql_data_String = sql
        combo_shahr.SelectedIndex = 0

        ' The combo's SelectedIndex is used as the activity id both here and on save, so the row
        ' order must match ids 0 to 10.
        sql = "select 0 as id, 'فروشگاهی' as name  union select 1 as id, 'تولیدی' as name  union select 2 as id, 'خدماتی' as name  union select 3 as id, 'شرکتی / سردخانه ها' as name  union select 4 as id, 'پیمانکاری' as name   union select 5 as id, 'هایپر' as name   union select 6 as id, 'رستوران و اغذیه' as name   union select 7 as id, 'نان فانتزی' as name   union select 8 as id, 'سوپر' as name   union select 9 as id, 'شرکت های تجاری خارجی ' as name  union select 10 as id, 'طلا و جواهر فروشی ' as name"
        combo_noe_faaliat.ItemsSource = databasetable(sql).DefaultView
        ' item='0' is loaded as index 10, and saving index 10 writes noe_faaliat 0 and item 0, so
        ' that state survives a save.
        faaliat_aval = tak_Data("select case when item='0' then 10 else isnull(noe_faaliat,0) end as noe_faaliat from options")
        combo_noe_faaliat.SelectedIndex = faaliat_aval

        ' If options has no row or a null city code, the subquery falls back to id 1001000.
        combo_shahr.Text = tak_Data("select  top(1) City    FROM City LEFT OUTER JOIN  dbo.Province AS Province1 ON dbo.city.ProvinceID = Province1.ProvinceID where cityid in ( select isnull(( select top(1) kod_adres_shahr  from options ),1001000)) ")

        Dim sal As String
        sal = tak_Data("select top(1) user_sal_change  from acc_user    where  id ='" & id_user & "'")

        ' No year stored for the user (no acc_user row yet, id 0): the session's year stays.
        If sal = "" Then sal = sal_mali.ToString
        ' The stored year must be numeric, or CInt throws.
        sal_mali = CInt(sal)
        list_salmali.SelectedValue = sal
        ' Set only after all controls are filled; from here on, edits mark the form dirty.
        start = True
        nam_old = textbox_name_froshgah.Text
        hamrah_old = hamrah.Text
    End Sub
    ''' <summary>
    ''' Shared by four text boxes; each only sets the dirty flag.
    ''' </summary>
    Private Sub textbox_darsad_TextChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.TextChangedEventArgs) Handles textbox_name_froshgah.TextChanged, sharh_faaliat.TextChanged, adres.TextChanged, email_address.TextChanged
        If start = True Then
            _chang = True
        End If
    End Sub
    Private Sub image_exit_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        ' Only the database writes depend on the dirty flag; the steps after this block run on
        ' every exit click.
        If _chang = True Then

            ' The object is used only to pass the new password through EncryptData before it is
            ' stored.
            Dim password_dravirix As New elrivel("ENCRYPTION_KEY")
            If _pass_chang = True Then
                Dim sql_password As String = "UPDATE [dbo].[options]   set email_password = '" + password_dravirix.EncryptData(email_password.Text) + "'"
                sqlExecute(sql_password)
                _pass_chang = False
            End If


            ' noe_hesabdari is reset to 1 on every save and drops to 0 only for activity index 10.
            noe_hesabdari = 1
            Dim item As Integer = 1
            Dim kod_saer1 As Integer = 0
            ' Indexes 1 to 4 give kod_sayer1 = 1; for example, 3 gives 1, while 0, 5 or 10 give 0.
            If combo_noe_faaliat.SelectedIndex > 0 And combo_noe_faaliat.SelectedIndex < 5 Then
                kod_saer1 = 1
            End If
            Dim chape_factor_auto As Integer = 0
            ' Each check box becomes 1 or 0 by comparing its value's text with "True";
            ' IsChecked.Value requires IsChecked to be non-null.
            If noe_chap_factor_auto.IsChecked.Value.ToString = "True" Then
                chape_factor_auto = 1
            Else
                chape_factor_auto = 0
            End If
            Dim klid_play As Integer = 0
            If noe_klid_play.IsChecked.Value.ToString = "True" Then
                klid_play = 1
            Else
                klid_play = 0
            End If
            Dim group As Integer = 0
            If group_frosh.IsChecked.Value.ToString = "True" Then
                group = 1
            Else
                group = 0
            End If
            Dim groh_dasteh As Integer = 0
            If namayesh_groh_dasteh.IsChecked.Value.ToString = "True" Then
                groh_dasteh = 1
            Else
                groh_dasteh = 0
            End If
            Dim msgbox_sabt As Integer = 0
            ' This one omits .Value, so a null IsChecked gives an empty string and therefore 0.
            If noe_msgbox_sabt.IsChecked.ToString = "True" Then
                msgbox_sabt = 1
            Else
                msgbox_sabt = 0
            End If
            Dim afzodani_active As Integer = 0
            If noe_afzodani_active.IsChecked.Value.ToString = "True" Then
                afzodani_active = 1
            Else
                afzodani_active = 0
            End If

            Dim v_dovom As Integer = 0

            If vaheddovom.IsChecked.Value.ToString = "True" Then
                v_dovom = 1
            Else
                v_dovom = 0
            End If


            Dim b_dovom As Integer = 0

            If barcodedovom.IsChecked.Value.ToString = "True" Then
                b_dovom = 1
            Else
                b_dovom = 0
            End If


            ' Index 10 is not stored as 10: it is saved as activity 0 with item 0.
            Dim _noe_faaliat As Integer = combo_noe_faaliat.SelectedIndex
            If combo_noe_faaliat.SelectedIndex = 10 Then
                _noe_faaliat = 0
                item = 0
                noe_hesabdari = 0
            End If

            Dim sql As String
            ' One statement with no WHERE clause, so every row of options receives these values,
            ' while loading reads top(1). Percent fields are divided by 100, e.g. 15 becomes 0.15.
            ' Four Boolean fields are written as 'True'/'False' text, while the other flags are
            ' written as '1'/'0'.
            sql = "UPDATE [dbo].[options]   set name_sherkat = '" + sql_matn(textbox_name_froshgah.Text) + "'," _
                + "darsad_sood_omomi = '" + (num(textbox_darsad.Text) / 100).ToString + "'," _
                + "pish_farz_frosh_bishtarin_sal = '" & chekbox_balatarin.IsChecked.Value & "'," _
                + "hesabha_panj_sathi = '" + chekbox_shish_sathi.IsChecked.Value.ToString + "'," _
                + "frosh_bish_az_mojodi = '" & frosh_bish_az_mojodi.IsChecked.Value.ToString & "'," _
                + "group_frosh = '" & group.ToString & "'," _
                + "namayesh_groh_dasteh = '" & groh_dasteh.ToString & "'," _
                + "sal_shoroe = '" & sql_matn(textbox_roz_mah_shoroe.Text) & "'," _
                + "adres = '" & sql_matn(adres.Text) & "'," _
                + "item = '" & item.ToString & "'," _
                + "kod_sayer1 = '" & kod_saer1.ToString & "'," _
                + "chap_factor_auto = '" & chape_factor_auto.ToString & "'," _
                + "klid_play = '" & klid_play.ToString & "'," _
                + "msgbox_sabt = '" & msgbox_sabt.ToString & "'," _
                + "afzodani_active = '" & afzodani_active.ToString & "'," _
                + "sharh_faaliat = '" & sql_matn(sharh_faaliat.Text) & "'," _
                + "email_address = '" & sql_matn(Trim(RTrim(email_address.Text))) & "'," _
                + "sal_payan = '" & sql_matn(textbox_roz_mah_payan.Text) & "'," _
                + "kod_adres_shahr = '" & combo_shahr.value_combo & "'," _
                + "noe_faaliat = '" & _noe_faaliat.ToString & "'," _
                + "kod_eghtesadi = '" & sql_matn(kod_eghtesadi.EditValue) & "'," _
                + "kod_meli = '" & sql_matn(kod_meli.EditValue) & "'," _
                + "kod_posti = '" & sql_matn(kod_posti.EditValue) & "'," _
                + "daraei_maliat= '" & daraei_maliat.EditValue / 100 & "'," _
                + "daraei_avarez = '" & daraei_avarez.EditValue / 100 & "'," _
                + "daraei_had_nesab = '" & sql_matn(daraei_had_nesab.EditValue) & "'," _
                + "backup_auto_roz = '" & sql_matn(noe_backup_auto_roz.EditValue) & "'," _
                + "sh_sabt = '" & sql_matn(sh_sabt.EditValue) & "'," _
                + "tel = '" & sql_matn(tel.EditValue) & "'," _
                + "hamrah = '" & sql_matn(hamrah.EditValue) & "'," _
                + "vahed_dovom = '" & v_dovom.ToString & "'," _
                + "barcode_dovom = '" & b_dovom.ToString & "'," _
                + "alarm_chek = '" & alarmchek.IsChecked.Value.ToString & "'"
            sqlExecute(sql)
            ' Cleared only after the UPDATE, so an exception in sqlExecute leaves the form dirty.
            _chang = False

        End If
        ' Year start and end are recomputed on every exit, even when nothing was saved.
        shoroe_sal_mali = shoroesal_mali()
        payan_sal_mali = payansal_mali()
        ' Compares against the load snapshots, so reverting an edit before exit sends nothing.
        If nam_old <> textbox_name_froshgah.Text Or hamrah_old <> hamrah.Text Then
            send_sms_tlegram_php(textbox_name_froshgah.Text + "  آدرس : " + adres.Text + " همراه :  " & hamrah.EditValue)
        End If
        ' Shows the message first, then raises menuEvent for subscribers to react.
        If faaliat_aval <> combo_noe_faaliat.SelectedIndex Then
            payam_msgbox(" منوی برنامه تغییر داده می شود")
            menu_new_Event()

        End If
    End Sub

    ''' <summary>
    ''' Carries no data; subscribers must read the new settings themselves.
    ''' </summary>
    Public Event menuEvent()
    Public Sub menu_new_Event()
        RaiseEvent menuEvent()
    End Sub

    ''' <summary>
    ''' Shared by the DevExpress editors; EditValueChanging fires before the new value is committed,
    ''' and each only marks the form dirty.
    ''' </summary>
    Private Sub textbox_roz_mah_shoroe_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles sh_sabt.EditValueChanging, kod_eghtesadi.EditValueChanging, kod_meli.EditValueChanging, kod_posti.EditValueChanging, tel.EditValueChanging, hamrah.EditValueChanging, daraei_maliat.EditValueChanging, daraei_avarez.EditValueChanging, daraei_had_nesab.EditValueChanging, textbox_roz_mah_shoroe.EditValueChanging, textbox_roz_mah_payan.EditValueChanging, textbox_darsad.EditValueChanging, noe_backup_auto_roz.EditValueChanging
        If start = True Then
            _chang = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by all check boxes. The IsInitialized guard skips events raised while the XAML is
    ''' still being built. Several boxes are also mirrored straight into shared variables, so they
    ''' take effect before saving.
    ''' </summary>
    Private Sub chekbox_balatarin_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles chekbox_balatarin.Unchecked, noe_projeh.Checked, noe_projeh.Unchecked, noe_froshgah.Unchecked, noe_froshgah.Checked, noe_msgbox_sabt.Unchecked, noe_msgbox_sabt.Checked, barcodedovom.Checked, alarmchek.Checked, alarmchek.Unchecked, noe_afzodani_active.Checked, noe_afzodani_active.Unchecked, barcodedovom.Unchecked, namayesh_groh_dasteh.Unchecked, namayesh_groh_dasteh.Checked, group_frosh.Unchecked, group_frosh.Checked, vaheddovom.Checked, vaheddovom.Unchecked, noe_klid_play.Checked, noe_klid_play.Unchecked, noe_chap_factor_auto.Checked, noe_chap_factor_auto.Unchecked, chekbox_balatarin.Checked, chekbox_shish_sathi.Unchecked, chekbox_shish_sathi.Checked
        If Not (Me.IsInitialized) Then Exit Sub
        If start = True Then
            _chang = True
        End If
        ' A source that is not a CheckBox makes CType throw, and the empty Catch ignores it.
        Try
            If CType(e.Source, CheckBox).Name.ToString = "noe_chap_factor_auto" And start = True Then
                chap_auto = noe_chap_factor_auto.IsChecked
            End If
            If CType(e.Source, CheckBox).Name.ToString = "noe_klid_play" And start = True Then
                sedaie_klid = noe_klid_play.IsChecked
            End If
            If CType(e.Source, CheckBox).Name.ToString = "noe_msgbox_sabt" And start = True Then
                msgbox_sabt = noe_msgbox_sabt.IsChecked
            End If
            If CType(e.Source, CheckBox).Name.ToString = "chekbox_balatarin" And start = True Then
                pish_farz_frosh_akharin_sal = chekbox_balatarin.IsChecked
            End If
            If CType(e.Source, CheckBox).Name.ToString = "group_frosh" And start = True Then
                noe_group_frosh = group_frosh.IsChecked
            End If

            If CType(e.Source, CheckBox).Name.ToString = "namayesh_groh_dasteh" And start = True Then
                noe_namayesh_groh_dasteh = namayesh_groh_dasteh.IsChecked
            End If

            If CType(e.Source, CheckBox).Name.ToString = "vaheddovom" And start = True Then
                vahed_andazeh_giri_dovom = vaheddovom.IsChecked
            End If

            If CType(e.Source, CheckBox).Name.ToString = "barcodedovom" And start = True Then
                new_ril_in_barcode_dovom = barcodedovom.IsChecked
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this mirrors the state to frosh_bishtar_az_mojodi as text even
    ''' before start is True.
    ''' </summary>
    Private Sub frosh_bish_az_mojodi_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles frosh_bish_az_mojodi.Unchecked, frosh_bish_az_mojodi.Checked
        If start = True Then
            _chang = True
        End If
        frosh_bishtar_az_mojodi = frosh_bish_az_mojodi.IsChecked.ToString
    End Sub

    ''' <summary>
    ''' Sets both flags, because the password is written only inside the dirty branch of the exit
    ''' handler.
    ''' </summary>
    Private Sub email_password_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles email_password.EditValueChanging

        If start = True Then
            _pass_chang = True
            _chang = True
        End If


    End Sub

    ''' <summary>
    ''' The prompt offers the current year; empty input cancels, otherwise the same update and
    ''' refresh steps as the button follow.
    ''' </summary>
    Private Sub group_sal_PreviewMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles group_sal.PreviewMouseDoubleClick
        Dim sal_new As Object
        sal_new = inputbox_payam("تغییر سال مالی", "سال مالی را انتخاب کنید", sal_mali)
        If sal_new <> "" Then
            Dim sql As Object = "update acc_user set user_sal_change='" & sql_matn(sal_new) & "'    where  id ='" & id_user & "'"
            sqlExecute(sql)

            sal_mali = sal_new
            _salmali = sal_mali
            taein_sal()
            msgbox1("سال مالی به سال " & sal_new & "  تغییر کرد ", "", 0)
        End If

    End Sub

    ''' <summary>
    ''' Remembers the previous key, so two Z presses in a row reveal noe_froshgah_group; Z, X, Z
    ''' does not.
    ''' </summary>
    Dim old_key As Key
    Private Sub oprator_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Z And old_key = Key.Z Then
            noe_froshgah_group.Visibility = Windows.Visibility.Visible
        End If
        old_key = e.Key

    End Sub




    ''' <summary>
    ''' Marks the form dirty; the menu comparison on exit uses faaliat_aval and does not depend on
    ''' this flag.
    ''' </summary>
    Private Sub combo_noe_faaliat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles combo_noe_faaliat.SelectedIndexChanged
        If start = True Then
            _chang = True
        End If
    End Sub

    ''' <summary>
    ''' Enter writes backup_tarikh immediately, independent of the dirty flag and the exit save.
    ''' </summary>
    Private Sub noe_backup_auto_roz_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles noe_backup_auto_roz.KeyDown
        If e.Key = Key.Enter Then
            sqlExecute("update options set backup_tarikh='" & tarikh_roz & "'")

        End If
    End Sub

    ''' <summary>
    ''' Merely focusing the city combo marks the form dirty, so the full UPDATE runs on exit even if
    ''' no city was picked.
    ''' </summary>
    Private Sub combo_shahr_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles combo_shahr.GotFocus
        If start = True Then
            _chang = True
        End If
    End Sub

    ''' <summary>
    ''' These two shared variables take the check-box states on unload, whether or not the settings
    ''' were saved.
    ''' </summary>
    Private Sub oprator_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        new_ril_in_barcode_dovom = barcodedovom.IsChecked
        vahed_andazeh_giri_dovom = vaheddovom.IsChecked
    End Sub
End Class
