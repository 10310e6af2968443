' Drives an invoice-entry screen built around a DevExpress grid, a party combo, an invoice-number
' box and a register checkbox (sabt). The constructor shows or hides columns and controls from
' module-level settings and fills the anbar combo. On each Loaded it rewires event handlers. Only
' on the first load does it choose which invoice to show: the one named in shomareh_factor_kharid,
' a new one, or the last one. Key handlers move between invoices, ashkhas_SelectedIndexChanged
' fills in party details, and edit and delete actions are gated by the register state and by
' dasrasi_user permissions.
Imports System.Windows
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid

Partial Public Class form_kharid
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Stays True until the first Loaded finishes, so page_Loaded picks the initial invoice only
    ''' once.
    ''' </summary>
    Private start As Boolean = True
    Private afzodani As Boolean
    ''' <summary>
    ''' Windows virtual-key code for Tab, sent through keybd_event to move focus on Enter.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' Remembers the previous key so form_kharid_PreviewKeyDown can detect Ctrl followed by an
    ''' arrow, Home or End. It is not updated when such a navigation exits early or when Insert is
    ''' pressed.
    ''' </summary>
    Private old_key As System.Windows.Input.Key
    Private _eslah As Boolean

#Region "variable_changing"
    ''' <summary>
    ''' variable for tracking cell changes(value changing)
    ''' </summary>
    Private _Changing As Boolean
    Private old_value, new_value, col_chang_name As String
    Private row_chang As Integer
    Private other_chang As Boolean
#End Region

    Private _id As String
    Private new_record As Boolean
    Private ReadOnly Type_tasvieh As Integer
    Private Grid_SelectedI_temChanged As Boolean
    Private factor_insert As Boolean
    Private old_text_darsad As String
    Private tab_index As Integer = 4
    Private not_chage As Boolean = False
    Private my_Content As Object
    Private combo_not_chage As Boolean
    Private factor_new As Boolean
    Public tarikh As String
    Private tarikh_shomareh_old As String
    Private _Content As Object
    Private noe_tel As Integer
#Region "haviz_factor"
    Private _exit_form As Boolean
    Private popup_chang As Boolean
#End Region


    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.Uid = "خرید"
        ' Add any initialization after the InitializeComponent() call.
        If noe_hesabdari = 1 Then
            Me.image_talaei.Visibility = Windows.Visibility.Collapsed
            Me.namayesh_motalebat_tala.Visibility = Windows.Visibility.Collapsed

            Me.titl_bala_kharid.Text = "اطلاعات خرید کالا"
            Me.fild_kod_noe_kharid.Visible = False
            Me.fild_ojrat_ril.Visible = False
        Else
            Me.fild_fi.Visible = False
        End If

        ' When noe_faaliat is 9, the currency columns are shown and box_arz is linked to the fi
        ' and arzesh text boxes and the grid, using arz_kharid as its rate.
        If Module_dadeha.noe_faaliat = 9 Then
            Me.box_arz.Visibility = Windows.Visibility.Visible
            Me.fild_arz.Visible = True
            Me.fild_fi_arz.Visible = True
            Me.fild_arzesh_arz.Visible = True

            Me.box_arz.nerkh_arz = Module_dadeha.arz_kharid
            Me.box_arz.textbox_asli = Me.fi
            Me.box_arz.textbox_kol = Me.arzesh
            Me.box_arz.grid = Me.grid

            Me.fild_pish_farz_1_frosh.Header = "فروش به ارز"
            Me.pishfarzfrosh2.Mask = "N3"
        End If

        ' Runs after the noe_hesabdari block, so it can re-show fild_ojrat_ril even when that
        ' block hid it.
        If Module_dadeha.vahed_andazeh_giri_dovom Then
            Me.fild_ojrat_ril.Visible = True
        End If
        ' Loads every anbar row, and selecting index 0 makes the first row the default.
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills the party's fields from the ashkhas table for the selected combo value. It stores the
    ''' name and code in kode_hesab_daftar and name_hesab_daftar, so a later call with the same
    ''' code, or with "0", returns without querying.
    ''' </summary>
    Private Sub ashkhas_SelectedIndexChanged()

        Try

            If kode_hesab_daftar = comboashkhas.value_combo Then
                Exit Sub
            End If
            If comboashkhas.value_combo = "0" Then
                Exit Sub
            End If

            ' Doubling single quotes lets the id sit inside the SQL string literal. Each field is
            ' fetched with its own query.
            Dim daraei As String = takdata_execute_table.tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & Replace(Me.comboashkhas.value_combo, "'", "''") & "'")
            Dim ask As String = takdata_execute_table.tak_Data("select image_kod from ashkhas where id='" & Replace(comboashkhas.value_combo(), "'", "''") & "'")
            Dim mob As String = takdata_execute_table.tak_Data("select mobile_1 from ashkhas where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")
            Dim adres As String = takdata_execute_table.tak_Data("select address from ashkhas where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")
            ' isnull turns "no yaddasht row for this kod" into 0, which leaves the note image
            ' hidden.
            Dim yaddasht As String = takdata_execute_table.tak_Data("select isnull((select top(1) id from yaddasht where kod='" & Replace(Me.comboashkhas.value_combo, "'", "''") & "'),0)")

            Me.TextBox_daraei.Text = daraei
            Me.TextBox_ask.Text = ask
            Me.label_mob.Content = mob
            Me.label_mob.ToolTip = adres

            If yaddasht > "0" Then
                Me.image_yaddasht.Visibility = Windows.Visibility.Visible
            Else
                Me.image_yaddasht.Visibility = Windows.Visibility.Hidden
            End If

            name_hesab_daftar = Me.comboashkhas.Text
            kode_hesab_daftar = Me.comboashkhas.value_combo
        Catch ex As Exception
            ' Any error is shown in a message box, and the remaining fields keep whatever was
            ' already set.
            payam_msgbox(ex.Message)
        End Try
    End Sub

#Region "newfile and insert-faktor"
    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        view.AllowEditing = True
        view.NavigationStyle = GridViewNavigationStyle.Cell
        checbox_eslah.Visibility = Windows.Visibility.Collapsed
        ' Removing before adding leaves exactly one subscription even though Loaded can fire more
        ' than once, for example when the control is re-shown. The same pattern is used for the
        ' sabt and comboashkhas handlers below.
        RemoveHandler Me.tedad.text_asli.EditValueChanging, AddressOf Me.tedad_EditValueChanging
        AddHandler Me.tedad.text_asli.EditValueChanging, AddressOf Me.tedad_EditValueChanging

        comboashkhas.add_item = True

        combokala.add_item = True

        Me.fild_ghimat_ghabl_takhfif.Visible = False
        Me.fild_darsad_takhfif.Visible = False
        Me.fild_raygan.Visible = False

        RemoveHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Click, AddressOf sabt_Click
        RemoveHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Click, AddressOf sabt_Click
        AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click

        tarikh_persianDatePicker.mah_roz = True

        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending


        RemoveHandler comboashkhas.SelectedIndexChanged, AddressOf namayesh_etelaat_ashkhas
        AddHandler comboashkhas.SelectedIndexChanged, AddressOf namayesh_etelaat_ashkhas

        image_frosh.Visibility = Windows.Visibility.Collapsed
        image_porsant.Visibility = Windows.Visibility.Collapsed

        Me.tab_control_1.SelectedIndex = 0

        Me.combo_noe_anbar.SelectedIndex = 0

        Me.afzodani = True
        If start Then
            ' A non-empty shomareh_factor_kharid opens that invoice and refreshes its party and
            ' selected row. Exceptions from grid_SelectedItemChanged are swallowed.
            If shomareh_factor_kharid > "" Then
                faktor_moshakhas()
                ashkhas_SelectedIndexChanged()
                Try
                    grid_SelectedItemChanged(Nothing, Nothing)
                Catch ex As Exception
                End Try
                ' start is cleared before this exit, so a later Loaded keeps the current invoice.
                start = False
                Exit Sub
            End If
            ' A noe_namayesh of 0 starts a fresh invoice, and any other value shows the last one.
            If Module_dadeha.noe_namayesh = 0 Then
                Call factorjadid()
            Else
                akharin_faktor()
            End If

        End If
        ' Runs on every load, including later ones, so the party details are refreshed each time
        ' the control appears.
        ashkhas_SelectedIndexChanged()
        start = False
    End Sub

    ''' <summary>
    ''' Inside the invoice-number box, PageUp and PageDown step to the previous and next invoice,
    ''' and End and Home jump to the last and first.
    ''' </summary>
    Private Sub shomareh_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles shomareh.PreviewKeyDown


        If e.Key = System.Windows.Input.Key.PageUp Then
            faktor_ghabli()
        End If

        If e.Key = System.Windows.Input.Key.PageDown Then
            faktor_badi()
        End If


        If e.Key = System.Windows.Input.Key.End Then
            akharin_faktor()
        End If


        If e.Key = System.Windows.Input.Key.Home Then
            avalin_faktor()
        End If


    End Sub

#End Region

    ''' <summary>
    ''' Also handles Me.PreviewKeyDown, so it runs for the whole control alongside
    ''' form_kharid_PreviewKeyDown. When tedad.num_focus is 2 it does nothing. When
    ''' tedad_farei.num_focus is 2 it exits. Otherwise Enter, outside a new record, simulates a Tab
    ''' press and then a release (flag 2) so focus moves to the next field.
    ''' </summary>
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If tedad.num_focus = 2 Then
        ElseIf tedad_farei.num_focus = 2 Then
            Exit Sub
        ElseIf e.Key = Key.Return And New_record = False Then
            Module_dadeha.keybd_event(VK_TAB, 0, 0, 0)
            Module_dadeha.keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub

    Sub form_kharid_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        ' Insert always opens a new invoice. Other keys are checked against the remembered Ctrl
        ' key.
        If e.Key = System.Windows.Input.Key.Insert Then
            factorjadid()
        Else
            If old_key = System.Windows.Input.Key.RightCtrl Or old_key = System.Windows.Input.Key.LeftCtrl Then
                ' Ctrl+Left goes to faktor_badi and Ctrl+Right to faktor_ghabli.
                If e.Key = System.Windows.Input.Key.Left Then
                    faktor_badi()
                    Exit Sub
                ElseIf e.Key = System.Windows.Input.Key.Right Then
                    faktor_ghabli()
                    Exit Sub
                ElseIf e.Key = System.Windows.Input.Key.Home Then
                    avalin_faktor()
                    Exit Sub
                ElseIf e.Key = System.Windows.Input.Key.End Then
                    akharin_faktor()
                    Exit Sub
                End If
            End If
            old_key = e.Key
        End If
    End Sub

    Private Sub del_record_Click(sender As Object, e As RoutedEventArgs) Handles del_record.MouseDown
        ' Deletion is refused while the invoice is registered (sabt checked).
        If sabt.ischecked Then
            payam_msgbox("برای حذف یا تغییر بایستی فاکتور را از ثبت خارج نماپید ")
        Else
            _delete()
        End If
    End Sub

#Region "eslah_&_sabt"
    Private Sub checbox_eslah_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        ' Skips label updates raised during initialization, before the afzodan button is ready.
        If Not Me.IsInitialized Then Exit Sub
        If checbox_eslah.IsChecked = True Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If

    End Sub

    ''' <summary>
    ''' Records the new state in _eslah and then checks whether the user may edit on the current
    ''' row's tarikh and kod_sandoghdar. A denial, or any exception such as having no current row,
    ''' unchecks the box.
    ''' </summary>
    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click
        Try
            _eslah = checbox_eslah.IsChecked

            ' With no visible rows the checkbox keeps its state and no permission check runs.
            If grid.VisibleRowCount = 0 Then Exit Sub
            If Not dasrasi_user.dasrasi_sabt_eslah(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("kod_sandoghdar")) Then
                payam_msgbox("امکان اصلاح در این تاریخ برای شما تعریف نشده")
                checbox_eslah.IsChecked = False
                Exit Sub
            End If
        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try

    End Sub

#End Region


End Class
