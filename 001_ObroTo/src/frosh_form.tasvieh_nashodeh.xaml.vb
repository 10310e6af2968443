Imports System.Data.OleDb
Imports DevExpress.Xpf.Grid
Imports System.Media
Imports sharik_sql
Imports DevExpress.Xpf.Charts
Imports System.Windows
Imports DevExpress.XtraReports.UI
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.LayoutControl
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Printing
Imports DevExpress.XtraPrinting

Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl

    Private Sub factor_tasvieh_nashodeh_unload()

        akharin_faktor()

    End Sub

    Private Sub image_no_tasvieh_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        menu_tasvieh_nashodeh = Not menu_tasvieh_nashodeh

        If menu_tasvieh_nashodeh = True Then


            Dim table = takdata_execute_table.databasetable("SELECT dbo.frosh.tarikh_frosh AS tarikh, dbo.frosh.frosh_shomareh_factor AS shomareh, dbo.ashkhas.name, SUM(dbo.frosh.arzesh_kol) - ISNULL(MAX(daryaft.ril), 0) AS mandeh  " _
                                                            + "FROM  dbo.frosh LEFT OUTER JOIN  dbo.ashkhas ON dbo.frosh.kod_kharidar = dbo.ashkhas.id " _
                                                            + "LEFT OUTER JOIN (SELECT        tarikh, shomareh_frosh, bayegani, SUM(ISNULL(ril, 0)) AS ril " _
                                                            + " FROM            dbo.daryaft AS daryaft_1 " _
                                                            + " GROUP BY tarikh, shomareh_frosh, bayegani " _
                                                            + " HAVING (bayegani = N'" & sal_mali & "')) AS daryaft " _
                                                            + "ON dbo.frosh.frosh_shomareh_factor = daryaft.shomareh_frosh AND dbo.frosh.tarikh_frosh = daryaft.tarikh " _
                                                            + "GROUP BY dbo.frosh.tarikh_frosh, dbo.frosh.kod_kharidar, dbo.frosh.bayegani, dbo.frosh.frosh_shomareh_factor, dbo.ashkhas.name " _
                                                            + "HAVING (MIN(dbo.ashkhas.noe) = 0) AND (dbo.frosh.bayegani = N'" & sal_mali & "')  AND (SUM(dbo.frosh.arzesh_kol) - ISNULL(MAX(daryaft.ril), 0) <> 0) " _
                                                            + "ORDER BY tarikh DESC, shomareh DESC").Select().ToList
            LayoutControl_tasvieh_nashodeh.Children.Clear()
            For Each dataro As DataRow In table
                Dim tarikh_t, shomare_t, name_t, mandeh_t As String
                tarikh_t = dataro.ItemArray(0).ToString
                shomare_t = dataro.ItemArray(1).ToString
                name_t = dataro.ItemArray(2).ToString
                mandeh_t = dataro.ItemArray(3).ToString

                Dim table_kala = takdata_execute_table.databasetable("SELECT dbo.kala.name as kala , dbo.frosh.tedad AS tedad  " _
                                   + "FROM  dbo.frosh LEFT OUTER JOIN  dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod  " _
                                   + "WHERE (dbo.frosh.tarikh_frosh = N'" & dataro.ItemArray(0).ToString & "') AND (dbo.frosh.bayegani = N'" & sal_mali & "') " _
                                   + "AND (dbo.frosh.frosh_shomareh_factor = '" & dataro.ItemArray(1).ToString & "')").Select().ToList

                Dim text_kol = ""
                For Each dataro_kala As DataRow In table_kala


                    text_kol += dataro_kala.ItemArray(0).ToString & "[" & format_number(dataro_kala.ItemArray(1).ToString) & "]"


                Next
                Dim my_uc = New frosh_tasvieh_nashodeh(tarikh_t, shomare_t, name_t, text_kol, mandeh_t)

                AddHandler my_uc.PreviewMouseDown, AddressOf tasfieh_nashodeh_PreviewMouseDown
                Me.LayoutControl_tasvieh_nashodeh.Children.Add(my_uc)
            Next

            LayoutControl_tasvieh_nashodeh.Visibility = Windows.Visibility.Visible
            stack_kol.Visibility = Windows.Visibility.Collapsed
        Else
            LayoutControl_tasvieh_nashodeh.Visibility = Windows.Visibility.Hidden
            LayoutControl_tasvieh_nashodeh.Children.Clear()
            stack_kol.Visibility = Windows.Visibility.Visible
        End If
    End Sub
    Private Sub tasfieh_nashodeh_PreviewMouseDown(ByVal sender As Object, ByVal e As Windows.Input.MouseButtonEventArgs)

        Try
            menu_tasvieh_nashodeh = False
            shomareh_factor_frosh = CType(e.Source, frosh_tasvieh_nashodeh).shomareh.ToString
            tarikh_factor_frosh = CType(e.Source, frosh_tasvieh_nashodeh).tarikh.ToString
            LayoutControl_tasvieh_nashodeh.Children.Clear()
            LayoutControl_tasvieh_nashodeh.Visibility = Windows.Visibility.Hidden
            stack_kol.Visibility = Windows.Visibility.Visible

            faktor_moshakhas()


        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs)
        If (e.Column.FieldName = "tedad" Or e.Column.FieldName = "vazn" Or e.Column.FieldName = "fi_frosh" Or e.Column.FieldName = "fi_arz" Or e.Column.FieldName = "arzesh_arz") Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub
    Private Sub label_sharh_frosh_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        is_sharh_faktor = Not is_sharh_faktor
        If is_sharh_faktor = False Then
            label_sharh_frosh.Content = "شرح فروش"
        Else
            label_sharh_frosh.Content = "شرح فاکتور"
        End If
    End Sub
    Private Sub sharh_kala_dar_in_kharid_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs)
        Try

            If e.Key = System.Windows.Input.Key.Enter And grid.VisibleRowCount > 0 Then

                Dim t_faktor, sh_faktor As String
                t_faktor = tarikh_persianDatePicker.text
                sh_faktor = shomareh.Text.Replace("'", "''")

                If is_sharh_faktor And sharh_kala_dar_in_kharid.Text <> CType(grid.CurrentItem, DataRowView).Item("sharh_kala_dar_in_kharid").ToString Then
                    If module_payamha.msgbox_eslah("آيا مايليد این شرح در کل فاکتور ثبت شود ؟ ", 4, "تغییرات شرح فاکتور فروش") = vbYes Then
                        Dim textsql = "update frosh set sharh_kala_dar_in_kharid =N'" & Mid(sharh_kala_dar_in_kharid.Text, 1, 70).Replace("'", "''") & "' where ( tarikh_frosh ='" & t_faktor & "' and frosh_shomareh_factor ='" & sh_faktor & "')"
                        takdata_execute_table.tak_Data(textsql)

                        grid_update()
                    End If
                ElseIf Not is_sharh_faktor And sabt.ischecked And sharh_kala_dar_in_kharid.Text <> CType(grid.CurrentItem, DataRowView).Item("sharh_kala_dar_in_kharid").ToString Then
                    If module_payamha.msgbox_eslah("آيا مايليد شرح این کالا تغییر داده شود ؟ ", 4, "تغییرات شرح  فروش") = vbYes Then
                        Dim text_sql = "update frosh set sharh_kala_dar_in_kharid =N'" & Mid(sharh_kala_dar_in_kharid.Text, 1, 70).Replace("'", "''") & "' where  id='" & CType(grid.CurrentItem, DataRowView).Item("id") & "'"
                        takdata_execute_table.tak_Data(text_sql)
                    End If
                End If
            End If

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub
    Private Sub image_takhfif_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_takhfif.MouseDown
        fild_raygan.Visible = Not fild_raygan.Visible
        fild_ghimat_ghabl_takhfif.Visible = Not fild_ghimat_ghabl_takhfif.Visible
        fild_darsad_takhfif.Visible = Not fild_darsad_takhfif.Visible
        fild_darsad_takhfif.VisibleIndex = fild_ghimat_ghabl_takhfif.VisibleIndex + 1
        fild_arzesh_kol.VisibleIndex = fild_darsad_takhfif.VisibleIndex + 1

        If fild_darsad_takhfif.Visible Then
            view.NavigationStyle = GridViewNavigationStyle.Cell
        End If
        If fild_darsad_takhfif.Visible = False Then
            view.NavigationStyle = GridViewNavigationStyle.Row
        End If

        If chekbox_tak_vahed.IsChecked Then
            text_barcode.Focus()
        Else
            combokala.Focus()
        End If
    End Sub
    Private Sub image_yaddasht_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        name_hesab_daftar = comboashkhas.Text
        Dim yaddasht1 = New yaddasht
    End Sub
    Private Sub mandeh_mojodi_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Dim mojodi_kala_t = tak_Data(" select dbo.darsad_frosh_rozaneh('" & combokala.value_combo & "','" & combo_noe_anbar.SelectedValue _
                                     & "','" & sal_mali & "','" & tarikh_persianDatePicker.text & "',   0, 1)")
        Dim ril As String
        ril = format_ril(mojodi_kala_t)
        module_payamha.payam_msgbox("مانده موجودی " & combokala.Text & " برابر است با  =  " & ril)
    End Sub
    Private Sub group_aks_kharidar_PreviewMouseDown(ByVal sender As Object, ByVal e As Windows.Input.MouseButtonEventArgs)

        If noe_user > 2 Then Exit Sub
        Dim newform As sod_factor
        newform = New sod_factor
        newform.tarikh = tarikh_persianDatePicker.text
        newform.shomareh = shomareh.Text
        newform.Show()
    End Sub
    Private Sub label_payam_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try


            If label_payam.Content = "کلیک جهت تغییر مشتری عادی به مشتری ویژه " Then
                If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                    payam_msgbox("امکان تغییر برای مشتریان متفرقه  نمی باشد")
                Else
                    If module_payamha.msgbox_eslah(" آیا مایلید این خریدار  از مشتریان عادی به مشتریان ویژه تغییر داده شود ؟    ", 4, "تغییر نوع خریدار") = vbYes Then
                        sqlExecute("update ashkhas set noe=1 where id='" & comboashkhas.value_combo & "'")


                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub grid_update()
        Try
            If vahed_andazeh_giri_dovom Then
                grid.ItemsSource = takdata_execute_table.databasetable("select dbo.mojodi_kala(kod_kala,kod_anbar,'" & sal_mali & "') as mojodi, dbo.tedad_kala_kol_joz(ojrat_ril,kod_kala) as tedad_kol_joz, fi_frosh/nullif(arzesh_roz_tala,0) as fi_arz ,arzesh_kol/nullif(arzesh_roz_tala,0) as arzesh_arz ,*  from dbo.frosh_faktor('" & num_Integer(shomareh.Text) & "','" & tarikh_persianDatePicker.text & "')   where not isnull(noe_ashkhas,0) =71  and noe_frosh<>'333'  ")
            Else
                grid.ItemsSource = takdata_execute_table.databasetable("select dbo.mojodi_kala(kod_kala,kod_anbar,'" & sal_mali & "') as mojodi,'' as tedad_kol_joz, fi_frosh/nullif(arzesh_roz_tala,0) as fi_arz ,arzesh_kol/nullif(arzesh_roz_tala,0) as arzesh_arz ,*  from dbo.frosh_faktor('" & num_Integer(shomareh.Text) & "','" & tarikh_persianDatePicker.text & "')   where not isnull(noe_ashkhas,0) =71  and noe_frosh<>'333'  ")
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ghofl_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles ghofl.MouseDown
        sabt.ischecked = False
        sabt_Click(Nothing, Nothing)
    End Sub
    Private Sub image_fix_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_fix.MouseDown
        If sabt.ischecked Then

            payam_msgbox("این فاکتور ثبت شده است")
            Exit Sub
        End If
        Try
            If Not dasrasi_user.dasrasi_sabt_eslah(Me.Uid, CType(grid.CurrentItem, DataRowView).Item("tarikh_frosh").ToString, CType(grid.CurrentItem, DataRowView).Item("kod_anbardar").ToString) Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        Dim arzesh_kol = num(tak_Data("select sum(arzesh_kol) as jam from frosh where bayegani='" & sal_mali & "' and tarikh_frosh ='" & tarikh_persianDatePicker.text & "' and frosh_shomareh_factor ='" & num_Integer(shomareh.Text) & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71  "))

        If arzesh_kol.ToString = "" Then Exit Sub
        Dim new_arzesh_kol = num(InputBox("فیکس کردن فاکتور", "مبلغ کل فاکتور را وارد کنید", arzesh_kol.ToString))
        If new_arzesh_kol = 0 Then Exit Sub
        If module_payamha.msgbox_eslah(" آیا مایلید جمع این فاکتور به مبلغ  " & new_arzesh_kol.ToString & " تغییر داده شود ؟ ", 4, "تغییر جمع فاکتور ") = vbYes Then


            sqlExecute(
                "update frosh set arzesh_kol =round(((" & new_arzesh_kol & "/a.jam )*arzesh_kol),0)   " _
          & "from (select sum(arzesh_kol) as jam from frosh where bayegani='" & sal_mali & "'  " _
          & " and tarikh_frosh ='" & tarikh_persianDatePicker.text & "' and frosh_shomareh_factor ='" & num_Integer(shomareh.Text) & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71   ) a  where bayegani='" & sal_mali & "' and tarikh_frosh ='" & tarikh_persianDatePicker.text & "' and frosh_shomareh_factor ='" & num_Integer(shomareh.Text) & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71  ")

            sqlExecute(
"update top(1) frosh set arzesh_kol =arzesh_kol+(" & new_arzesh_kol & "-a.jam )   " _
 & "from (select sum(arzesh_kol) as jam from frosh where bayegani='" & sal_mali & "'  " _
 & " and tarikh_frosh ='" & tarikh_persianDatePicker.text & "' and frosh_shomareh_factor ='" & num_Integer(shomareh.Text) & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71   ) a  where bayegani='" & sal_mali & "' and tarikh_frosh ='" & tarikh_persianDatePicker.text & "' and frosh_shomareh_factor ='" & num_Integer(shomareh.Text) & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71  ")

        End If
        grid_update()
    End Sub
    Private Sub lab_daryaft_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lab_daryaft.MouseDown

        If Not sabt.ischecked Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        'note: dar zmani k roye moshtari kelik mikonim  ghesmat frosh be form daryaft montaghel mishe
        Me._Content = Me.Content
        Dim newformdaryaft As New daryaft_form

        If Not dasrasi_user.dasrasi_user_form_loaded(newformdaryaft.Uid) Then
            Exit Sub
        End If

        Dim sh_faktor As String = shomareh.Text.Replace("'", "''")
        Try
            If grid.VisibleRowCount > 0 Then
                newformdaryaft.ril_daryaft = tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where bayegani='" & sal_mali & "' and  tarikh_frosh ='" & tarikh_persianDatePicker.text.Replace("'", "''") & "'  and frosh_shomareh_factor ='" & sh_faktor & "'  and   noe_frosh in (3,9)  ")
            End If
        Catch ex As Exception

        End Try
        Dim noe_ashkhas_t = tak_Data("select isnull((SELECT noe  FROM ashkhas where id='" & comboashkhas.value_combo & "'),1)")

        If noe_ashkhas_t = "0" Then
            newformdaryaft.radio_factor.IsChecked = True
            newformdaryaft.radio_talab.IsChecked = False
        Else
            newformdaryaft.radio_factor.IsChecked = False
            newformdaryaft.radio_talab.IsChecked = True
        End If
        Dim shomare_ghabz_daryaft_t As String = tak_Data("select isnull(shomareh_ghabz_daryaft,0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & tarikh_persianDatePicker.text & "' and shomareh_frosh ='" & sh_faktor & "'")
        Dim tarikh_ghabz_daryaft_t As String = tak_Data("select isnull(tarikh_ghabz_daryaft,'" & tarikh_persianDatePicker.text & "') from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & tarikh_persianDatePicker.text & "' and shomareh_frosh ='" & sh_faktor & "'")


        shomareh_factor_daryaft = shomare_ghabz_daryaft_t
        tarikh_factor_daryaft = tarikh_ghabz_daryaft_t
        newformdaryaft.ashkhas = comboashkhas.Text
        newformdaryaft.sh_frosh = shomareh.Text
        newformdaryaft.t_frosh = tarikh_persianDatePicker.text

        newformdaryaft.ril_naghdi.Focus()


        AddHandler newformdaryaft.image_exit.MouseDown, AddressOf exit_form


        Me.Content = newformdaryaft

    End Sub


    Private Sub image_sandogh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_sandogh.MouseDown
        payam_msgbox("    " & tak_Data("select dbo.gozaresh_sandogh('" & sal_mali & "','" & tarikh_persianDatePicker.text & "'," & id_user & ",0)").ToString)
    End Sub

    Private Sub mandeh_pardakht_nashodeh_GotFocus(sender As Object, e As RoutedEventArgs) Handles mandeh_pardakht_nashodeh.GotFocus
        combokala__GotFocus = False
    End Sub

    Private Sub mandeh_pardakht_nashodeh_MouseMove(sender As Object, e As MouseEventArgs) Handles mandeh_pardakht_nashodeh.MouseMove

        mandeh_pardakht_nashodeh.SelectionStart = 0
        mandeh_pardakht_nashodeh.SelectionLength = mandeh_pardakht_nashodeh.Text.Length + 3
    End Sub
    Private Sub mandeh_pardakht_nashodeh_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles mandeh_pardakht_nashodeh.PreviewKeyDown
        If e.Key = Key.Enter Then
            keybd_event(System.Windows.Forms.Keys.Tab, 0, 0, 0)
            keybd_event(System.Windows.Forms.Keys.Tab, 0, 2, 0)
        End If
    End Sub
End Class
