Imports DevExpress.Xpf.Grid
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class form_kart_anbar_riz
    Dim start As Boolean = True
    Private Const VK_TAB As Byte = &H9
    Dim my_Content As Object
    Dim combo_chang_aval As Boolean
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.Uid = "کارت کالا"
        combo_noe.ItemsSource = takdata_execute_table.databasetable("select 1 as id ,'خرید' as name  union all select 13 ,'مرجوعی'  union  all select 2,'فروش' union all select 4,'برگشت فروش' union all select 6,'برگشت خرید' union all select 0,'مشخص'   union all select 23 as id ,'مصرف در تولید' as name  union all select 44 as id ,'نقل از دوره قبل' as name   union all  select 33 as id ,'تولید شده' as name  ").DefaultView

    End Sub
    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If vahed_andazeh_giri_dovom = False Then butt_kart_meghdar_tedad.Visibility = Visibility.Hidden
        filter_grid.n_fild = "tarikh"
        filter_grid.n_grid = grid

        combokala.value_combo = kod_kala_kod_kart_anbar
        If noe_hesabdari > 0 Then
            _garam_vared.Header = "فی"
            _garam_sader.Header = "فی"
            _garam_mandeh.Header = "فی"
            label_fi.Content = "n0"
        Else
            fild_ayar.Visible = True
        End If

        combokala.Focus()
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
        If kod_anbar_kart_anbar <> "" And kod_kala_kod_kart_anbar <> "" And tarikh_kart_anbar <> "" And start = True Then
            tarikh_persianDatePicker.Text = payan_sal
            combokala.Text = takdata_execute_table.tak_Data("select name from kala where full_kod='" & kod_kala_kod_kart_anbar & "'")

            combo_noe_anbar.SelectedValue = kod_anbar_kart_anbar

            Try
                Dim fu_kod As String
                fu_kod = takdata_execute_table.tak_Data("select isnull((SELECT TOP(1) kod_kala  FROM tabdili  where bayegani='" & sal_mali & "' and kod_tabdili =" & kod_kala_kod_kart_anbar & ")," & kod_kala_kod_kart_anbar & ")")

                grid.ItemsSource = takdata_execute_table.databasetable("select  row,convert(money,ril_frosh/NULLIF(tedad_sader,0)) as fi_frosh, case when  noe=1 and kod_hesab =3 then 33  when name =N'موجودی اول دوره' then 44 when  noe=2 and kod_hesab =3 then 23 when  kod_hesab<1000 then 23 else noe end as noe, kart_anbar_table_riz_1.id, tarikh, shomareh, tedad_aval, garam_aval, ril_aval, tedad_vared, garam_vared, ril_vared, tedad_sader, garam_sader, ril_sader, ril_frosh, tedad_mandeh, garam_mandeh, ril_mandeh, sood_zian,bargasht, kod_hesab, tarikh_asli, ayar,dbo.tafzil_hesab.name  from dbo.kart_anbar_table_riz('" & fu_kod & "','" & kod_anbar_kart_anbar & "','" & tarikh_persianDatePicker.Text & "','" & noe_hesabdari & "')  AS kart_anbar_table_riz_1   LEFT OUTER JOIN   dbo.tafzil_hesab ON kart_anbar_table_riz_1.kod_hesab = dbo.tafzil_hesab.id  ").DefaultView

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            Dim mycls = New Class_date
            Dim d As Date = Date.Now
            tarikh_persianDatePicker.Text = mycls.t_f_tarikh(d)

        End If
        start = False

    End Sub

    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)


        CType(e.Source, Image).Effect = Nothing
        If CType(e.Source, Image).Name.ToString = "ghbli" Then faktor_ghabli()
        If CType(e.Source, Image).Name.ToString = "badi" Then faktor_badi()
        If CType(e.Source, Image).Name.ToString = "factor_jadid" Then factorjadid()
        If CType(e.Source, Image).Name.ToString = "avalin_factor" Then avalin_faktor()
        If CType(e.Source, Image).Name.ToString = "akharin_factor" Then akharin_faktor()

    End Sub
    Private Sub faktor_ghabli()
        Try
            combokala.SelectedIndex -= 1
            If combokala.SelectedIndex < 0 Then combokala.SelectedIndex = 0

        Catch ex As Exception
            combokala.SelectedIndex = 0
        End Try
        namayesh()
    End Sub
    Private Sub faktor_badi()

        Try
            combokala.SelectedIndex += 1
            If combokala.SelectedIndex > combokala.Items.Count - 1 Then
                combokala.SelectedIndex = combokala.Items.Count - 1
            End If

        Catch ex As Exception
            combokala.SelectedIndex = 0
        End Try
        namayesh()
    End Sub
    Private Sub avalin_faktor()
        Try
            combokala.SelectedIndex = 0
        Catch ex As Exception
        End Try
        namayesh()
    End Sub
    Private Sub akharin_faktor()
        Try
            combokala.SelectedIndex = combokala.Items.Count - 1
        Catch ex As Exception
        End Try
        namayesh()
    End Sub

    Private Sub factorjadid()

    End Sub

    Private Sub Button_Click_1(sender As Object, e As RoutedEventArgs)
        namayesh()
    End Sub
    Private Sub namayesh()
        Dim kod As String = combokala.value_combo
        label_kod_kala.Content = kod
        Dim fu_kod As String
        fu_kod = takdata_execute_table.tak_Data("select isnull((SELECT TOP(1) kod_kala  FROM tabdili  where bayegani='" & sal_mali & "' and kod_tabdili =" & kod & ")," & kod & ")")
        grid.ItemsSource = takdata_execute_table.databasetable(
           "select  row,convert(money,ril_frosh/NULLIF(tedad_sader,0)) as fi_frosh,case when  noe=1 and kod_hesab =3 then 33  when name =N'موجودی اول دوره' then 44 when  noe=2 and kod_hesab =3 then 23 when  kod_hesab<1000 then 23 else noe end as noe, kart_anbar_table_riz_1.id, tarikh, shomareh, tedad_aval, garam_aval, ril_aval, tedad_vared, garam_vared, ril_vared, tedad_sader, garam_sader, ril_sader, ril_frosh, tedad_mandeh, garam_mandeh, ril_mandeh, sood_zian,bargasht, kod_hesab, tarikh_asli, ayar,dbo.tafzil_hesab.name  from dbo.kart_anbar_table_riz('" & fu_kod & "','" & combo_noe_anbar.SelectedValue & "','" & tarikh_persianDatePicker.Text.Replace("'", "''") & "','" & noe_hesabdari & "')  AS kart_anbar_table_riz_1   LEFT OUTER JOIN " &
           "  dbo.tafzil_hesab ON kart_anbar_table_riz_1.kod_hesab = dbo.tafzil_hesab.id  ").DefaultView
        combo_ask.SelectedValue = kod
    End Sub

    Private Sub form_kart_anbar_riz_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        ElseIf e.Key = Key.Escape Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
            _Escape = True
        End If
    End Sub

    Private Sub grid_FilterChanged(sender As Object, e As RoutedEventArgs) Handles grid.FilterChanged
        _garam_mandeh.Visible = False
        fild4.Visible = False
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            Dim kod_tafsil As Object = CType(grid.CurrentItem, DataRowView).Row("kod_hesab")
            Dim Noe = CType(grid.CurrentItem, DataRowView).Row("noe")

            Dim shomareh As Object = CType(grid.CurrentItem, DataRowView).Row("shomareh")
            Dim tarikh_asli As Object = CType(grid.CurrentItem, DataRowView).Row("tarikh_asli")

            If Noe = 23 And (kod_tafsil = 6 Or kod_tafsil = 60) Then
                shomareh_factor_kharid = shomareh.ToString
                tarikh_factor_kharid = tarikh_asli.ToString

                Dim my_new_tab = New form_tolid
                my_new_tab.noe_form = 60
                Dim Winnemoneh As New Win_Nemoneh
                Winnemoneh.user_control = my_new_tab

            ElseIf Noe = 1 Or Noe = 6 Then
                shomareh_factor_kharid = shomareh.ToString
                tarikh_factor_kharid = tarikh_asli.ToString
                wind_nemoneh_box.Text = "خرید"

            ElseIf (Noe = 2 Or Noe = 4) And kod_tafsil > 82 And kod_tafsil < 89 Then
                shomareh_factor_frosh = shomareh.ToString
                tarikh_factor_frosh = tarikh_asli.ToString

                Dim my_new_tab = New amval_ghabz
                my_new_tab.noe_daraei = 1
                Dim Winnemoneh As New Win_Nemoneh
                Winnemoneh.user_control = my_new_tab

            ElseIf Noe = 2 Or Noe = 4 Or Noe = 23 Then
                If takdata_execute_table.tak_Data("select noe_frosh  from frosh where id='" & CType(grid.CurrentItem, DataRowView).Row("id") & "'") = "7" Then
                    shomareh_factor_frosh = shomareh.ToString
                    tarikh_factor_frosh = tarikh_asli.ToString
                    Dim my_new_tab = New masraf_tolid
                    Dim Winnemoneh As New Win_Nemoneh
                    Winnemoneh.user_control = my_new_tab
                Else
                    shomareh_factor_frosh = shomareh.ToString
                    tarikh_factor_frosh = tarikh_asli.ToString
                    wind_nemoneh_box.Text = "فروش"
                End If

            ElseIf Noe = 13 Then


                shomareh_factor_kharid = shomareh.ToString
                tarikh_factor_kharid = tarikh_asli.ToString
                If noe_hesabdari <> 0 Then
                    Dim my_new_tab = New marjoei_moshtari
                    my_new_tab.tab_4.Visibility = Visibility.Collapsed
                    Dim Winnemoneh As New Win_Nemoneh
                    Winnemoneh.user_control = my_new_tab
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub grid_titl_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid_titl.PreviewMouseDown
        my_Content = Me.Content
        Dim fo As New form_kart_anbar
        If dasrasi_user_form_loaded(fo.Uid) = False Then
            Exit Sub
        End If
        kod_kala_kod_kart_anbar = combokala.value_combo
        AddHandler fo.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Me.Content = fo
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        model_print_grid.printgrid(grid, Me.Uid, combokala.Text)
    End Sub

    Private Sub namayesh_menu_asli()

        Me.Content = Nothing
        Me.Content = my_Content
    End Sub

    Private Sub combokala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles combokala.PreviewKeyDown
        If e.Key = Key.Enter Then namayesh()
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "tedad_aval" Or
            e.Column.FieldName = "garam_aval" Or
            e.Column.FieldName = "tedad_vared" Or
            e.Column.FieldName = "garam_vared" Or
            e.Column.FieldName = "tedad_sader" Or
            e.Column.FieldName = "garam_sader" Or
            e.Column.FieldName = "tedad_mandeh" Or
            e.Column.FieldName = "garam_mandeh" Then

            e.DisplayText = format_number_ril(e.Value)

        End If

    End Sub

    Private Sub butt_kart_meghdar_tedad_Click(sender As Object, e As RoutedEventArgs) Handles butt_kart_meghdar_tedad.Click
        kod_anbar_kart_anbar = combo_noe_anbar.SelectedValue
        public_name_kala = combokala.Text

        Dim fo As New form_kart_anabar_2_vahed


        Dim winn = New Win_Nemoneh
        winn.user_control = fo
    End Sub

    Private Sub combo_noe_anbar_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles combo_noe_anbar.SelectionChanged
        If combo_chang_aval = False Then
            combo_chang_aval = True
        Else
            namayesh()
        End If

    End Sub
End Class
