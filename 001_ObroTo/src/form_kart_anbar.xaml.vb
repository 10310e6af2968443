Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraReports.UI
Imports DevExpress.Xpf.LayoutControl
Imports DevExpress.Xpf.Charts
Imports DevExpress.Xpf.Gauges
Imports System.Data.SqlClient


Public Class form_kart_anbar

    Private Const VK_TAB As Byte = &H9
    Dim combo_chang_aval As Boolean
Dim start As Boolean = True

    Public Sub New()
        InitializeComponent()
        Me.Uid = "کارت کالا"
    End Sub

    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        If vahed_andazeh_giri_dovom = False Then
            butt_kart_meghdar_tedad.Visibility = Visibility.Hidden

        End If
        combokala.value_combo = kod_kala_kod_kart_anbar
        '--------------------------------------'
        _filter_grid.n_fild = "tarikh"
        _filter_grid.n_grid = grid
        '---------------------------------------'
        If noe_hesabdari > 0 Then
            _garam_vared.Header = "فی"
            _garam_sader.Header = "فی"
            _garam_mandeh.Header = "فی"
            label_fi.Content = "n0"

        End If

       


        combokala.Focus()
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0


        If kod_anbar_kart_anbar <> "" And kod_kala_kod_kart_anbar <> "" And tarikh_kart_anbar <> "" And start = True Then
           
            tarikh_persianDatePicker.Text = payan_sal


           
            combokala.Text = takdata_execute_table.tak_Data("select name from kala where full_kod='" & kod_kala_kod_kart_anbar & "'")
            combo_noe_anbar.SelectedValue = kod_anbar_kart_anbar
          
            Try
                Dim id_kala_asli As String = takdata_execute_table.tak_Data("select isnull((SELECT TOP(1) kod_kala  FROM tabdili  where bayegani='" & sal_mali & "' and kod_tabdili =" & kod_kala_kod_kart_anbar & ")," & kod_kala_kod_kart_anbar & ")")
              
                grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.kart_anbar_table('" & id_kala_asli & "','" & kod_anbar_kart_anbar & "','" & tarikh_persianDatePicker.Text & "','" & noe_hesabdari & "')")

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try


        Else
            Dim class_tarikh As New Class_date
            Dim tarikh_emrooz As Date = Date.Now

            tarikh_persianDatePicker.Text = class_tarikh.t_f_tarikh(tarikh_emrooz)

        End If

      
        start = False
    End Sub

    Private Sub Image_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        CType(e.Source, Image).Effect = Nothing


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

    End Sub
    Private Sub faktor_ghabli()
        Try

            combokala.SelectedIndex = combokala.SelectedIndex - 1
            If combokala.SelectedIndex < 0 Then
                combokala.SelectedIndex = 0
            End If
        Catch ex As Exception
            combokala.SelectedIndex = 0
        End Try
        namayesh()

    End Sub

    Private Sub faktor_badi()
        Try


            combokala.SelectedIndex = combokala.SelectedIndex + 1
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
        Dim kod_kala As String = combokala.value_combo
        label_kod_kala.Content = kod_kala
        Dim id_kala_asli As String = takdata_execute_table.tak_Data("select isnull((SELECT TOP(1) kod_kala  FROM tabdili  where bayegani='" & sal_mali & "' and kod_tabdili =" & kod_kala & ")," & kod_kala & ")")
       

        grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.kart_anbar_table('" & id_kala_asli & "','" & combo_noe_anbar.SelectedValue & "','" & tarikh_persianDatePicker.Text.Replace("'", "''") & "','" & noe_hesabdari & "')")
        combo_ask.SelectedValue = kod_kala
    End Sub
    Private Sub form_kart_anbar_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
        If e.Key = Key.Escape Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
            _Escape = True
        End If

    End Sub
    Private Sub combokala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles combokala.PreviewKeyDown


        If e.Key = Key.Enter Then
            namayesh()
            Exit Sub
        End If

    End Sub
    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "tedad_aval" Or e.Column.FieldName = "garam_aval" Or e.Column.FieldName = "tedad_vared" Or e.Column.FieldName = "garam_vared" Or e.Column.FieldName = "tedad_sader" Or e.Column.FieldName = "garam_sader" Or e.Column.FieldName = "tedad_mandeh" Or e.Column.FieldName = "garam_mandeh" Then


            e.DisplayText = format_number_ril(e.Value)

        End If
    End Sub

  
    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Uid, combokala.Text)
    End Sub
    Private Sub butt_kart_meghdar_tedad_Click(sender As Object, e As RoutedEventArgs) Handles butt_kart_meghdar_tedad.Click
        public_name_kala = combokala.Text
        Dim uc As New form_kart_anabar_2_vahed
        Dim wnd As New Win_Nemoneh

        wnd.user_control = uc

    End Sub
    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            Dim noe_factor As Object = CType(grid.CurrentItem, System.Data.DataRowView).Item("noe")
            Dim shomareh_factor As Object = CType(grid.CurrentItem, System.Data.DataRowView).Item("shomareh")
            Dim tarikh_factor As Object = CType(grid.CurrentItem, System.Data.DataRowView).Item("tarikh")


            If noe_factor = 1 Then
                If takdata_execute_table.tak_Data("select kod_froshandeh  from kharid where id='" & CType(grid.CurrentItem, System.Data.DataRowView).Item("id") & "'") = "60" Then
                    shomareh_factor_kharid = shomareh_factor.ToString
                    tarikh_factor_kharid = tarikh_factor.ToString
                    Dim uc As New form_tolid
                    uc.noe_form = 60

                    Dim wnd As New Win_Nemoneh

                    wnd.user_control = uc
                    Exit Sub
                End If
                shomareh_factor_kharid = shomareh_factor.ToString
                tarikh_factor_kharid = tarikh_factor.ToString
                wind_nemoneh_box.Text = "خرید"
            End If

            If noe_factor = 2 Then
                If takdata_execute_table.tak_Data("select noe_frosh  from frosh where id='" & CType(grid.CurrentItem, System.Data.DataRowView).Item("id") & "'") = "7" Then
                    shomareh_factor_frosh = shomareh_factor.ToString
                    tarikh_factor_frosh = tarikh_factor.ToString
                    Dim uc As New masraf_tolid

                    Dim wnd As New Win_Nemoneh

                    wnd.user_control = uc
                    Exit Sub
                End If
                shomareh_factor_frosh = shomareh_factor.ToString
                tarikh_factor_frosh = tarikh_factor.ToString
                wind_nemoneh_box.Text = "فروش"
            End If

        Catch ex As Exception

        End Try
        
    End Sub

    Private Sub combo_noe_anbar_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles combo_noe_anbar.SelectionChanged

        If combo_chang_aval = False Then
            combo_chang_aval = True

        Else
            namayesh()
        End If
    End Sub
End Class
