Imports DevExpress.Xpf.Grid
Imports System.Data
Imports DevExpress.Xpf.Bars
Imports System.Math
Imports DevExpress.Xpf.Editors
Imports System.Windows.Input

Partial Public Class form_sakht_javaher
    Inherits System.Windows.Controls.UserControl

    Private Sub namayesh_sanad_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sanad.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)

        End If

        shomareh_sanad_namayesh = str_num(tak_Data("select top(1) isnull(shomareh_update ,0) from hesab_asnad_auto    where noe=6 and tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor=" & num(shomareh.Text)))
        tarikh_sanad_hesabdari = tarikh_persianDatePicker.text

        _Content = Me.Content

        Dim akharin_form As New form_sanad

        If Not dasrasi_user_form_loaded(akharin_form.Uid) Then Exit Sub

        AddHandler akharin_form.image_exit.MouseDown, AddressOf exit_form

        Me.Content = akharin_form

    End Sub

    Private Sub image_list_javaher_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_list_javaher.MouseDown
        Dim akharin_form As New sorat_javaherat_sakhteh_shodeh
    End Sub
    Private Sub mekhraj_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        _Content = Me.Content

        Dim m_datagrid_public As New datagrid_public("", "صورت کار های نزد مخراج کار و سایرین", "SELECT  shomareh_factor AS [شماره فاکتور], tarikh AS تاریخ, kod_javaher AS [کد جواهر], name AS [نام مخراج کار], name_javaher AS [نام جواهر], vazeiat AS وضعیت   FROM    dbo.vazeiat_javaher_nazd_mekhrajkar('" & sal_mali & "') AS vazeiat_javaher_nazd_mekhrajkar_1")

        If Not dasrasi_user_form_loaded(m_datagrid_public.Uid) Then Exit Sub

        AddHandler m_datagrid_public.image_exit.MouseDown, AddressOf exit_form
        AddHandler m_datagrid_public.grid.MouseDoubleClick, AddressOf entekhab_factor
        Me.Content = m_datagrid_public
    End Sub

    Private Sub entekhab_factor(ByVal sender As Object, ByVal e As EventArgs)
        Try
            shomareh_factor_sakht_javaher = DirectCast(CType(sender, DataControlBase).SelectedItem, DataRowView).Row.ItemArray(0)
            tarikh_factor_sakht_javaher = DirectCast(CType(sender, DataControlBase).SelectedItem, DataRowView).Row.ItemArray(1)
        Catch ex As Exception
            Exit Sub
        End Try
        Me.Content = _Content
        faktor_moshakhas()
    End Sub
    Private Sub comboashkhas2_ProcessNewValue()
        Dim new_ashkhas As New ashkhas_new(" این نام { " & combo_ashkhas2.Text & " } قبلا تعریف نشده است ", combo_ashkhas2.Text)
        combo_ashkhas2.Text = name_hesab_daftar
    End Sub
    Private Sub comboashkhas3_ProcessNewValue()
        Dim new_ashkhas As New ashkhas_new(" این نام { " & combo_ashkhas3.Text & " } قبلا تعریف نشده است ", combo_ashkhas3.Text)
        combo_ashkhas3.Text = name_hesab_daftar
    End Sub

    Private Sub vazn_tahvili_GotFocus(sender As Object, e As RoutedEventArgs) Handles vazn_tahvili.GotFocus

        If combobox_kala.Text = "" Then Exit Sub
        Dim new_model As String

        new_model = tabtid_arabi_to_farsi("  [مدل جدید]")

        If InStr(combobox_kala.Text, new_model) > 0 Then
            StackPanel_new_kala.Visibility = Windows.Visibility.Visible
            label_new_kala.Content = Replace(combobox_kala.Text, new_model, "")
            TextBox_new_kala.Focus()
        End If
    End Sub

    Private Sub TextBox_new_kala_LostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles TextBox_new_kala.LostKeyboardFocus
        If TextBox_new_kala.Text > "" Then
            Dim groh_zir_groh As String
            Dim sharh_kala, ver As String
            groh_zir_groh = combobox_kala.value_combo

            sharh_kala = label_new_kala.Content & " " & TextBox_new_kala.Text
            ver = tak_Data("select vahed_meghdari from kala where full_kod='" & Replace(groh_zir_groh, "'", "''") & "'")

            If Not dasrasi_sabt_save("تعریف کالا", tarikh_roz) Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If


            Dim b As String = ("insert into kala ( kala_active,groh_kala_id,dasteh_kala_id,kala_id,vahed_meghdari,name) " & " VALUES ('1','" & Replace(Left(groh_zir_groh, 3), "'", "''") & "','" & Replace(Right(Left(groh_zir_groh, 6), 3), "'", "''") _
                & "',(select isnull((select max(convert(int,kala_id))+1 from kala where kala_id<999999000  and  groh_kala_id ='" & Replace(Left(groh_zir_groh, 3), "'", "''") _
                & "' and  dasteh_kala_id ='" & Replace(Right(Left(groh_zir_groh, 6), 3), "'", "''") & "' ),1)) ,'" & Replace(ver, "'", "''") & "',N'" & Replace(sharh_kala, "'", "''") & "')")


            Try
                ' sqlExecute hides every error, so tak_Data runs the insert and a failure reaches the Catch.
                tak_Data(b)
                sqlExecute("update kala  set full_kod= (CONVERT([nvarchar](16),(format(CONVERT([int],[groh_kala_id]),'000')+format(CONVERT([int],[dasteh_kala_id]),'000'))+format(CONVERT([int],[kala_id]),'0000000000'))) where  isnull(full_kod,'')=''")
            Catch ex As Exception
                payam_msgbox(ex.Message)
                Exit Sub
            End Try
            TextBox_new_kala.Text = ""
            combobox_kala.Text = sharh_kala
            combobox_kala.combo_refresh = True
            StackPanel_new_kala.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    Private Sub TextBox_new_kala_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles TextBox_new_kala.PreviewKeyDown
        If e.Key = Key.Escape Or e.Key = Key.Return Then
            StackPanel_new_kala.Visibility = Windows.Visibility.Collapsed
            e.Handled = True
            combobox_kala.Focus()
        End If

    End Sub

    Private Sub combobox_kala_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combobox_kala.PreviewKeyDown

        If e.Key = Key.LeftAlt Or e.Key = Key.RightAlt Then
            Dim newkala As New kala_new(" این کالا { " & combobox_kala.Text & " } قبلا تعریف نشده است ", combobox_kala.Text, "")
            combobox_kala.Text = public_name_kala
        End If

    End Sub
    Private Sub combobox_kala_ProcessNewValue()
        Dim newkala As New kala_new(" این کالا { " & combobox_kala.Text & " } قبلا تعریف نشده است ", combobox_kala.Text, "")
        combobox_kala.Text = public_name_kala
    End Sub
    Private Sub combobox_kala1_ProcessNewValue()
        Dim newkala As New kala_new(" این کالا { " & combobox_kala1.Text & " } قبلا تعریف نشده است ", combobox_kala1.Text, "")
        combobox_kala1.Text = public_name_kala
    End Sub
    Private Sub combobox_kala2_ProcessNewValue()
        Dim newkala As New kala_new(" این کالا { " & combobox_kala2.Text & " } قبلا تعریف نشده است ", combobox_kala2.Text, "")
        combobox_kala2.Text = public_name_kala
    End Sub
    Private Sub combobox_kala3_ProcessNewValue()
        Dim newkala As New kala_new(" این کالا { " & combobox_kala3.Text & " } قبلا تعریف نشده است ", combobox_kala3.Text, "")
        combobox_kala3.Text = public_name_kala
    End Sub



    Private Sub form_sakht_javaher_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If TextBox_new_kala.IsKeyboardFocused And e.Key = Key.Return Then
            tedad.Focus()
        Else
            If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
                If e.Key = Key.Left Then
                    faktor_badi()
                    Exit Sub
                ElseIf e.Key = Key.Right Then
                    faktor_ghabli()
                    Exit Sub
                ElseIf e.Key = Key.Home Then
                    avalin_faktor()
                    Exit Sub
                ElseIf e.Key = Key.End Then
                    akharin_faktor()
                    Exit Sub
                End If
            End If
            old_key = e.Key
        End If
    End Sub

    Private Sub group_lookup_payeh_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles group_lookup_payeh.MouseDown
        Dim newkala As New kala_new(" این کالا { " & combobox_kala.Text & " } قبلا تعریف نشده است ", combobox_kala.Text, "")
        combobox_kala.Text = public_name_kala
    End Sub

    Private Sub group_lookup_sang_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles group_lookup_sang.MouseDown
        Dim newkala As New kala_new(" این کالا { " & combobox_kala2.Text & " } قبلا تعریف نشده است ", combobox_kala2.Text, "")
        combobox_kala2.Text = public_name_kala
    End Sub

    Private Sub group_lookup_ojrat_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles group_lookup_ojrat.MouseDown
        Dim newkala As New kala_new(" این کالا { " & combobox_kala3.Text & " } قبلا تعریف نشده است ", combobox_kala3.Text, "")
        combobox_kala3.Text = public_name_kala
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid_joz.CustomColumnDisplayText
        If e.Column.FieldName = "tedad" Or e.Column.FieldName = "vazn" Or e.Column.FieldName = "standard_vazn" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub

    Private Sub image_exit_javaher_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit_javaher.MouseDown
        Try
            sqlExecute("delete javaher_sang where isnull(tedad,0)=0 and isnull(ril,0)=0")
        Catch ex As Exception
        End Try

        grid_javaher.Visibility = Windows.Visibility.Collapsed
        start_javaher = False
    End Sub

    Private Sub namaysh_javaher()
        tab_control.SelectedIndex = 3
        chang_tekrar = False
        grid_joz_ItemsSource()
        Try
            _codjavaher = CStr(DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("kod_javaher"))
        Catch ex As Exception
        End Try

        If _codjavaher = "" Then Exit Sub


        Try

            If DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("kod_javaher") > 0 Then
                group_javaher.Visibility = Windows.Visibility.Visible
            Else
                group_javaher.Visibility = Windows.Visibility.Collapsed
                lab_name_javaher.Content = "............"
                textbox_sharh_javaher.Text = ""
                Exit Sub
            End If

            lab_name_javaher.Content = DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("name_javaher")

            TextBox_nerkh_frosh.Text = tak_Data("SELECT TOP 1 isnull(pish_farz_1_frosh,0)  FROM kharid where  id='" & DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("id_kharid") & "'")


            combo_sang.ItemsSource = databasetable("SELECT  name_sang  as نام FROM javaher_sang  where noe=1   and  id_kharid='" & DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("id_kharid") & "'   union select name  from kala   where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,2) )")

            combo_ojrat.ItemsSource = databasetable("select 'اجرت ساخت' as name_sang,'اجرت ساخت' as id  union all select name as name_sang,name as id from kala where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,3) )   union all select '        ','       '  ")

            grid_sang.ItemsSource = databasetable("select top(6) * from (select id,id_javaher,name_sang,vazn,tedad,noe,ril from javaher_sang where  id_javaher ='" & _codjavaher & "'   and noe=1   and  id_kharid='" & DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("id_kharid") & "'  union all select  0,'" & _codjavaher & "','',0,0,0,0 union all " &
                                      " select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 ) a")

            grid_ojrat.ItemsSource = databasetable("select top(6) * from (select  0 as id,kod_javaher as id_javaher,'اجرت ساخت' as name_sang,standard_vazn as vazn,tedad,2 as noe,ril-(standard_vazn *arzesh_roz_tala ) as ril from javaher  WHERE   (javaher.tarikh = '" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' ) AND (javaher.shomareh_factor = '" & Convert.ToInt32(shomareh.Text) & "') and    (javaher.kod_javaher =  '" & DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("kod_javaher") & "')  and kod_noe_kharid  in (11,31) and arzesh_roz_tala>0 union all " &
                                          " select id,id_javaher,name_sang,vazn,tedad,noe,ril from javaher_sang  where  id_javaher ='" & _codjavaher & "'  and noe=2  and  id_kharid='" & DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("id_kharid") & "'   union all select  0,'" & _codjavaher & "','',0,0,0,0 union all " & " select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 ) a")
            textbox_sharh_javaher.Text = tak_Data(" select top(1) sharh_kala_dar_in_kharid  from kharid  where  id= '" & DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("id_kharid") & "'")

            If textbox_sharh_javaher.Text > "" Then
                edit_name_javaher = True
            Else
                edit_name_javaher = False
            End If

            start_javaher = True


            Dim sql As String
            sql = "select vazn  FROM  dbo.kharid  WHERE id=" & DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("id_kharid")
            vazn_tala = num(tak_Data(sql))

            Dim jam_ojrat_ril As Double
            jam_ojrat_ril = jam_grid_control(grid_sang, "ril") + jam_grid_control(grid_ojrat, "ril")

            jam_sang_ojrat.Content = String.Format("{0:N0}", jam_ojrat_ril)


            mandeh_sang_ojrat.Content = format_number_ril((DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("ojrat_ril")) - (jam_ojrat_ril))


            ght_shodeh_vahed.Content = String.Format("{0:N0}", (jam_ojrat_ril) / (vazn_tala))


            j_vazn_sang_ghirat.Content = format_number_ril(jam_grid_control(grid_sang, "vazn"))

            sql = "select sum(standard_vazn)  FROM  dbo.javaher  WHERE id_kharid=" & DirectCast(grid_kol.CurrentItem, System.Data.DataRowView)("id_kharid") & " and kod_noe_kharid=31"
            j_vazn_ghabli.Content = format_number_ril(num(tak_Data(sql)))
            j_vazn_feli.Content = format_number_ril(num(vazn_tahvili.Text))
            j_vazn_jam_ghabli.Content = format_number_ril(jam_grid_control(grid_joz, "vazn_garam"))
            j_vazn_sang_garam.Content = format_number_ril(Convert.ToDouble(j_vazn_jam_ghabli.Content) - Convert.ToDouble(j_vazn_ghabli.Content))
            j_vazn_kasri.Content = format_number_ril(Convert.ToDouble(j_vazn_feli.Content) - Convert.ToDouble(j_vazn_jam_ghabli.Content))
            If Convert.ToDouble(j_vazn_feli.Content) - Convert.ToDouble(j_vazn_jam_ghabli.Content) > 0 Then
                group_kasri.Header = "میزان اضافه - گرم"
            Else
                group_kasri.Header = "میزان کسری  - گرم"
            End If
            j_vazn_tala.Content = format_number_ril(vazn_tala)
            nerkh_frosh_javaher(4)

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

End Class
