Imports sharik_sql
Imports System
Imports System.Drawing
Imports System.Windows
Imports DevExpress.XtraPrinting
Imports System.Windows.Markup
Imports DevExpress.Xpf.Docking
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Core
Imports System.Windows.Forms
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf
Imports System.Windows.Xps
Imports System.Windows.Xps.Serialization
Imports System.Windows.Controls
Imports System.Windows.Markup.XamlWriter
Imports System.Windows.Markup.XamlReader
Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl

    Private Sub combokala_PreviewKeyDown(sender As Object, e As Windows.Input.KeyEventArgs) Handles combokala.PreviewKeyDown
        If e.Key = Windows.Input.Key.LeftAlt Or e.Key = Windows.Input.Key.RightAlt Then
            Dim a3 As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
            combokala.Text = public_name_kala
        End If
    End Sub
    Private Sub image_talaei_Click(sender As Object, e As RoutedEventArgs) Handles image_talaei.Click
        Try
            Dim mablagh_nahaei As Double
            Dim dastoor_sql As String
            dastoor_sql = "select sum(ojrat_ril) from  kharid  where   tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "'  and  kod_noe_kharid in(0,1,2,3)  "
            mablagh_nahaei = tak_Data(dastoor_sql)
            Dim a1 As New talaei_kardan_faktor(1, mablagh_nahaei, comboashkhas.Text, tarikh_persianDatePicker.text)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub
    Private Sub tab_control_1_SelectionChanging(sender As Object, e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles tab_control_1.SelectionChanging
        If shomareh.Text = "" Or tarikh_persianDatePicker.text = "" Then
            Exit Sub
        End If
        If e.NewSelectedIndex = 1 Then
            Dim a1 As New kharid_kala()
            a1.kod_ashkhas = comboashkhas.value_combo
            a1.kod_kala = combokala.value_combo
            a1.tarikh = tarikh_persianDatePicker.text
            AddHandler a1.grid.MouseDoubleClick, AddressOf namayesh_faktor_entekhabi
            Me.tab_2.Content = a1
        End If
        If e.NewSelectedIndex = 2 Then
            If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                tab_control_1.SelectedIndex = 0
                msgbox1("صورت حساب مربوط به مشتریان متفرقه نمی باشد", "", 0)
                Exit Sub
            End If
            Dim a1 As New frosh_sorat_hesab()
            a1.kod_ashkhas = comboashkhas.value_combo
            Me.tab_3.Content = a1
        End If
        If e.NewSelectedIndex = 3 Then
            tab_control_1.SelectedIndex = 0
            namayesh_javaher_form()

        End If
    End Sub
    Private Sub fakor_entekhab()
        faktor_moshakhas()
    End Sub

    Private Sub group_tedad_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles group_tedad.MouseDown
        If tedad.Mask = "n3" Then
            tedad.Mask = "n0"
        Else
            tedad.Mask = "n3"
        End If
        tedad_format.Mask = tedad.Mask
        tedad.Text = 0.0
    End Sub
    Private Sub tedad_GotFocus(sender As Object, e As RoutedEventArgs) Handles tedad.GotFocus
        box_name = "tedad"
        If combokala.Text = "" Then
            Exit Sub
        End If
        Dim kalame As String = tabtid_arabi_to_farsi("  [مدل جدید]")
        If InStr(combokala.Text, kalame) > 0 Then
            StackPanel_new_kala.Visibility = Windows.Visibility.Visible
            label_new_kala.Content = Replace(combokala.Text, kalame, "")
            TextBox_new_kala.Focus()
        End If
    End Sub

    Private Sub tedad_KeyDown(sender As Object, e As Windows.Input.KeyEventArgs) Handles tedad.KeyDown
        If e.Key = Windows.Input.Key.Decimal Or e.Key = Windows.Input.Key.OemPeriod Then
            tedad.Mask = "n3"
            tedad_format.Mask = tedad.Mask
            tedad.Text = tedad.Text & ".0"
        End If
    End Sub
    Private Sub fi_GotFocus(sender As Object, e As RoutedEventArgs) Handles fi.GotFocus
        box_name = "fi"
        fi.Text = tak_Data("SELECT TOP (1) CASE WHEN standard_vazn > 0 AND ojrat_ril > 0 THEN ojrat_ril / standard_vazn ELSE isnull(arzesh_kol / nullif(tedad, 0), 0) END AS fi_kala " & _
                    " FROM dbo.kharid WHERE (kod_kala = '" & combokala.value_combo & "') ORDER BY id DESC")
    End Sub
    Private Sub mablagh_sarshekan_MouseDoubleClick(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles mablagh_sarshekan.MouseDoubleClick
        Try

            If mablagh_sarshekan.Value <> 0 And sabt.ischecked = False Then

                Dim arzesh_ghabli As Double
                arzesh_ghabli = tak_Data("select sum(case when ojrat_ril>0 then ojrat_ril else arzesh_kol end ) from kharid  where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "'")
                If msgbox_hazf("آیا مایلید مبلغ فاکتور به  " & String.Format("{0:#,#}", arzesh_ghabli + mablagh_sarshekan.Value) & " ریال تغییر کند و مبلغ " & String.Format("{0:#,#}", mablagh_sarshekan.Value) & " ریال به تمام اقلام خریداری این فاکتور سرشکن شود ؟", 4, "تخفیفات و اضافات کلی فاکتور") <> 6 Then Exit Sub
                If arzesh_ghabli = 0 Then Exit Sub
                Dim nesbat_sarshekan As Double = mablagh_sarshekan.Value / arzesh_ghabli
                tak_Data("update kharid  set arzesh_kol =convert(int,(arzesh_kol + " & nesbat_sarshekan & " * arzesh_kol)) where ojrat_ril =0  and   kod_noe_kharid in(0,1,2,3) and   tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "'")
                tak_Data("update kharid  set ojrat_ril =convert(int,(ojrat_ril + " & nesbat_sarshekan & " * ojrat_ril)) where ojrat_ril >0  and   kod_noe_kharid in(0,1,2,3) and   tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "'")

                Dim arzesh_baadi As Double = tak_Data("select sum(case when ojrat_ril>0 then ojrat_ril else arzesh_kol end ) from kharid  where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "'")

                Dim mablagh_sarshekan_dar_yek_kala As Double = (arzesh_ghabli + mablagh_sarshekan.Value) - arzesh_baadi

                tak_Data("update top(1)  kharid  set arzesh_kol =case when ojrat_ril>0 then arzesh_kol else arzesh_kol + " & mablagh_sarshekan_dar_yek_kala & " end, ojrat_ril =case when ojrat_ril>0 then ojrat_ril + " & mablagh_sarshekan_dar_yek_kala & " else ojrat_ril end  where kod_noe_kharid in(0,1,2,3) and   tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "'")

                Me.grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & tarikh_persianDatePicker.text & "', 1)")
                payam_msgbox("مبلغ فوق به تمامی اقلام خرید سرشکن و اصلاح شد")
                mablagh_sarshekan.Value = 0
                mablagh_sarshekan.Text = "0"
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub image_porsant_Click(sender As Object, e As RoutedEventArgs) Handles image_porsant.Click
        If sabt.ischecked = False Then
            Exit Sub
        End If
        If msgbox_hazf("آیا هزینه های دیگر برای این خرید داشته اید ؟ ", 4, "هزینه های خرید شامل پورسانت و حق العمل و کرایه پرداختی ") <> 6 Then Exit Sub
        Dim porsant_hagholamal As New kharid_porsant_hagholamal(1, comboashkhas.Text, comboashkhas.value_combo, tarikh_persianDatePicker.text, shomareh.Text)
        AddHandler porsant_hagholamal.image_exit.MouseDown, AddressOf exit_porsant
    End Sub
    Private Sub exit_porsant()
        Me.grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & tarikh_persianDatePicker.text & "', 1)")
    End Sub
    Private Sub image_afzodani_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles image_afzodani.MouseDown
        save_insert_afzayesh_kahesh()
    End Sub
    Private Sub frosh_mostaghim()
        shomareh_factor_kharid = shomareh.Text
        tarikh_factor_kharid = tarikh_persianDatePicker.text
        shomareh_factor_frosh = tak_Data("SELECT   isnull(max(frosh_shomareh_factor),0)+1 as shomareh  FROM dbo.frosh   where bayegani ='" & sal_mali & "' and noe_frosh<>8 ")
        tarikh_factor_frosh = tarikh_factor_kharid
        Dim mostaghim As New kharid_to_frosh(0)
    End Sub

    Private Sub combo_noe_anbar_PreviewKeyDown(sender As Object, e As Windows.Input.KeyEventArgs) Handles combo_noe_anbar.PreviewKeyDown
        If e.Key = Windows.Input.Key.Return Then
            sharh_kala_dar_in_kharid.Focus()
        End If
    End Sub

    Private Sub label_mob_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles label_mob.MouseDown
        noe_tel = noe_tel + 1
        If noe_tel > 3 Then
            noe_tel = 0
        End If
        If noe_tel = 0 Then
            label_mob.Content = tak_Data("select mobile_1 from ashkhas where id='" & comboashkhas.value_combo & "'")
        End If
        If noe_tel = 1 Then
            label_mob.Content = tak_Data("select isnull(mobile_2,'') from ashkhas where id='" & comboashkhas.value_combo & "'")
        End If
        If noe_tel = 2 Then
            label_mob.Content = tak_Data("select isnull(tel,'') from ashkhas where id='" & comboashkhas.value_combo & "'")
        End If
        If noe_tel = 3 Then
            label_mob.Content = tak_Data("select isnull(fax,'') from ashkhas where id='" & comboashkhas.value_combo & "'")
        End If
    End Sub

    Private Sub sabt_ashkhas_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles sabt_ashkhas.MouseDown
        Dim ashkhas As New ashkhas_form
        Dim form_ashkhas_windows As New Win_Nemoneh
        AddHandler ashkhas.grid.SelectedItemChanged, AddressOf ashkhas_grid_SelectedItemChanged
        ashkhas.eslah_name = comboashkhas.Text
        form_ashkhas_windows.user_control = ashkhas
    End Sub
    Private Sub ashkhas_grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)
        Try
            Dim row As DataRowView = CType(CType(e.Source, DevExpress.Xpf.Grid.GridControl).SelectedItem, DataRowView)
            comboashkhas.Text = row("name")
            TextBox_daraei.Text = tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & comboashkhas.value_combo & "'")
        Catch ex As Exception
        End Try
    End Sub


    Private Sub label_name_froshandeh_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles label_name_froshandeh.MouseDown
        Dim ashkhas_viraieshe_satri As New ashkhas_sayer(comboashkhas.value_combo, comboashkhas.Text)

    End Sub
    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "tedad" Or e.Column.FieldName = "vazn" Or e.Column.FieldName = "standard_vazn" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub
    Private Sub image_exit_javaher_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles image_exit_javaher.MouseDown
        Try
            sqlExecute("delete javaher_sang where isnull(tedad,0)=0 and isnull(ril,0)=0")
        Catch ex As Exception
        End Try
        grid_javaher.Visibility = Windows.Visibility.Collapsed
        start_javaher = False
    End Sub
    Private Sub namayesh_javaher()
        chang_tekrar = False
        Try
            _codjavaher = CType(Me.grid.CurrentItem, DataRowView)("kod_kala")
        Catch ex As Exception
        End Try
        If _codjavaher = "" Then Exit Sub
        Try
            If CType(Me.grid.CurrentItem, DataRowView)("arzesh_roz_tala") > 0 Then
                group_javaher.Visibility = Windows.Visibility.Visible
            Else
                group_javaher.Visibility = Windows.Visibility.Collapsed
                lab_name_javaher.Content = "............"
                textbox_sharh_javaher.Text = ""
                Exit Sub
            End If

            lab_name_javaher.Content = CType(Me.grid.CurrentItem, DataRowView)("name")
            TextBox_nerkh_frosh.Text = CType(Me.grid.CurrentItem, DataRowView)("pish_farz_1_frosh")
            combo_sang.ItemsSource = databasetable("SELECT  name_sang  as نام FROM javaher_sang  where noe=1   and  id_kharid='" & CType(Me.grid.CurrentItem, DataRowView)("id") & "'    union select name  from kala   where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,2) )")
            combo_ojrat.ItemsSource = databasetable("select name as name_sang,name as id from kala where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,3) )   union all select '        ','       '  ")
            grid_sang.ItemsSource = databasetable("select top(6) * from (select id,id_javaher,name_sang,vazn,tedad,noe,ril from javaher_sang where  id_javaher ='" & _codjavaher & "'   and noe=1   and  id_kharid='" & CType(Me.grid.CurrentItem, DataRowView)("id") & "'   union all select  0,'" & _codjavaher & "','',0,0,0,0 union all  select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 ) a")
            grid_ojrat.ItemsSource = databasetable("select top(6) * from (select id,id_javaher,name_sang,vazn,tedad,noe,ril from javaher_sang where  id_javaher ='" & _codjavaher & "'  and noe=2  and  id_kharid='" & CType(Me.grid.CurrentItem, DataRowView)("id") & "'  union all select  0,'" & _codjavaher & "','',0,0,0,0 union all  select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 union all select  0,'" & _codjavaher & "','',0,0,0,0 ) a")
            textbox_sharh_javaher.Text = tak_Data("select top(1) isnull(sharh,'')  from   kala  where  full_kod= '" & _codjavaher & "'  ")
            If textbox_sharh_javaher.Text > "" Then
                edit_name_javaher = True
            Else
                edit_name_javaher = False
            End If
            start_javaher = True

            Dim jam_ojratshon As Double = jam_grid_control(grid_sang, "ril") + jam_grid_control(grid_ojrat, "ril")
            jam_sang_ojrat.Content = String.Format("{0:N0}", jam_ojratshon)
            mandeh_sang_ojrat.Content = format_number_ril(CType(Me.grid.CurrentItem, DataRowView)("ojrat_ril") - jam_ojratshon)
            ght_shodeh_vahed.Content = String.Format("{0:N0}", jam_ojratshon / CType(Me.grid.CurrentItem, DataRowView)("vazn"))

            nerkh_frosh_javaher(4)
        Catch ex As Exception
        End Try
    End Sub


End Class
