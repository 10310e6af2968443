' A WPF user control whose constructor fills the warehouse and person combos from database tables.
' Its Loaded handler sets up the item combos and the save-control handlers. On a load with start
' still True it lists saved factor dates and numbers and then opens a preset, new or last factor.
' Double-clicking either grid puts a form_kart_anbar card in the control's Content, passing
' warehouse, item and date through shared variables. It keeps the old Content in my_Content, and
' the card's exit image puts it back through namayesh_menu_asli.
Imports System.ComponentModel
Imports DevExpress.XtraPrinting
Imports System.Windows.Interop
Imports DevExpress.Xpf.Printing
Imports DevExpress.XtraReports.UI
Imports System.Data.SqlClient

Partial Public Class form_sakht_javaher
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Virtual-key code that view_PreviewKeyDown presses and releases through keybd_event.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9

    ''' <summary>
    ''' page_Loaded clears this at its end, so later Loaded events skip the factor-selection block.
    ''' It stays True when that handler leaves early after faktor_moshakhas.
    ''' </summary>
    Public start As Boolean = True
    Private _eslah As Boolean
    Dim row_chang As Integer
    ''' <summary>
    ''' Holds the control's own Content while a stock card replaces it, so namayesh_menu_asli can
    ''' restore it.
    ''' </summary>
    Dim my_Content As Object
    Private not_chage As Boolean = False
    Private combo_not_chage As Boolean
    Private factor_new As Boolean
    Dim tarikh_shomareh_old As String
    Private _Content As Object
    Private old_key As System.Windows.Input.Key
    Private _codjavaher As String = ""
    Private start_javaher As Boolean
    Private chang_tekrar As Boolean
    Private vazn_tala As Double
    Private edit_name_javaher As Boolean = False


    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "ساخت جواهر"
        data_combo()
    End Sub
    ''' <summary>
    ''' Called once from the constructor. Selecting index 0 gives combo_noe_anbar a SelectedValue
    ''' for the grid double-click handlers whenever the anbar table has rows.
    ''' </summary>
    Private Sub data_combo()
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_ask.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas").DefaultView
        combo_noe_anbar.SelectedIndex = 0
    End Sub

    Private Sub page_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Removing before adding keeps the handler attached once if Loaded fires again; the sabt
        ' handlers below follow the same pattern.
        RemoveHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        tarikh_persianDatePicker.mah_roz = True
        ' Both halves take only groups whose tafzil noe_tala is null, 0 or 1. An item whose
        ' kala_active is null or '0' comes out twice, once with the appended label and once
        ' without, because UNION only drops identical rows.
        combobox_kala.sql_data_String = "SELECT  [name]+N'  [مدل جدید]' as name,full_kod as id FROM  kala   where isnull(kala_active,'0')='0'   and  groh_kala_id in  (select  id from tafzil where isnull(noe_tala,0)  in (0,1) )  union  SELECT [name],full_kod as id FROM  kala where   groh_kala_id in (select  id from tafzil where isnull(noe_tala,0)  in (0,1) )"
        combobox_kala.SelectedIndex = -1
        combobox_kala1.name_combo = "kala_tala"
        combobox_kala2.name_combo = "kala_sang"
        combobox_kala3.name_combo = "kala_sayer"
        combobox_kala1.SelectedIndex = -1
        combobox_kala2.SelectedIndex = -1
        combobox_kala3.SelectedIndex = -1
        combo_ashkhas.add_item = True
        combo_ashkhas2.add_item = True
        combo_ashkhas3.add_item = True
        combobox_kala.add_item = True

        combobox_kala.name_bank = "kala"
        combobox_kala.add_item = True
        combobox_kala2.add_item = True
        combobox_kala3.add_item = True

        RemoveHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Click, AddressOf sabt_Click
        RemoveHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Click, AddressOf sabt_Click
        AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click

        sabt_chang = False

        ghimat_roz_tala.Text = arzesh_roz_tala.ToString
        If start Then
            ' Distinct date and factor-number pairs for the current sal_mali and purchase kinds
            ' 31, 32, 33 and 35, sorted by date and then number.
            combo_shomareh.ItemsSource = takdata_execute_table.databasetable("SELECT DISTINCT  tarikh as tarikh,shomareh_factor as shomareh  FROM javaher   where bayegani ='" & sal_mali & "'  and  kod_noe_kharid  in(31,32,35,33) order by tarikh,shomareh_factor ").DefaultView

            ' A preset factor number opens that factor and returns at once, so neither start nor
            ' grid_joz's loading panel is reset. Otherwise noe_namayesh 0 opens a new factor and
            ' any other value opens the last one.
            If shomareh_factor_sakht_javaher > "" Then
                faktor_moshakhas()
                Exit Sub
            Else
                If noe_namayesh = 0 Then
                    factorjadid()
                Else
                    akharin_faktor()
                End If
            End If
        End If
        start = False
        grid_joz.ShowLoadingPanel = False
    End Sub
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        ' Enter is sent as a Tab press and release (flag 2 means key up) so focus moves on, but
        ' only while new_record is False.
        If e.Key = System.Windows.Input.Key.Enter And
                new_record = False Then
            keybd_event(VK_TAB, 0&, 0&, 0&)
            keybd_event(VK_TAB, 0&, 2, 0&)
        End If
    End Sub
    Private Sub del_record_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record.Click
        _delete()
    End Sub

    Private Sub checbox_eslah_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        Try
            ' _eslah takes the box's state before any check. The catch below unchecks the box but
            ' leaves _eslah as set here.
            Me._eslah = checbox_eslah.IsChecked
            ' An empty grid_joz accepts the box as it is. Otherwise the current grid_kol row's
            ' date and kod_anbardar decide whether editing is allowed.
            If grid_joz.VisibleRowCount = 0 Then

            ElseIf dasrasi_sabt_eslah(Me.Uid, grid_kol.CurrentItem("tarikh"), grid_kol.CurrentItem("kod_anbardar")) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", , 1)
                checbox_eslah.IsChecked = False
                Me._eslah = False

            End If
        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try
    End Sub

    Private Sub grid_joz_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid_joz.MouseDoubleClick
        my_Content = Me.Content
        ' These shared values are set before the permission check, so they change even when the
        ' card is not shown.
        kod_anbar_kart_anbar = combo_noe_anbar.SelectedValue
        ' tab_index 0 passes combobox_kala1's item, and any other tab passes combobox_kala2's.
        If tab_index = 0 Then
            kod_kala_kod_kart_anbar = combobox_kala1.value_combo
        Else
            kod_kala_kod_kart_anbar = combobox_kala2.value_combo
        End If
        tarikh_kart_anbar = tarikh_persianDatePicker.text
        Dim form1 As New form_kart_anbar
        If dasrasi_user_form_loaded(form1.Uid) = False Then Exit Sub
        ' The card's exit image is the only way back to this screen's saved Content.
        AddHandler form1.image_exit.MouseDown, AddressOf exit_kart_anbar_grid_joz
        Me.Content = form1
    End Sub
    Private Sub grid_kol_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid_kol.MouseDoubleClick
        ' Only a double-click on the item-name column opens the card. It passes the factor's main
        ' item from combobox_kala.
        If grid_kol.CurrentColumn.Name = "fild_name_kala" Then
            my_Content = Me.Content
            kod_anbar_kart_anbar = combo_noe_anbar.SelectedValue
            kod_kala_kod_kart_anbar = combobox_kala.value_combo
            tarikh_kart_anbar = tarikh_persianDatePicker.text
            Dim form1 As New form_kart_anbar
            If dasrasi_user_form_loaded(form1.Uid) = False Then Exit Sub
            AddHandler form1.image_exit.MouseDown, AddressOf exit_kart_anbar_grid_kol
            Me.Content = form1
        End If
    End Sub
    Private Sub namayesh_menu_asli()
        Me.Content = my_Content
    End Sub
    ''' <summary>
    ''' image_exit of the stock card opened from grid_joz: this screen comes back.
    ''' </summary>
    Private Sub exit_kart_anbar_grid_joz(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub
    ''' <summary>
    ''' image_exit of the stock card opened from grid_kol: this screen comes back.
    ''' </summary>
    Private Sub exit_kart_anbar_grid_kol(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub
End Class
