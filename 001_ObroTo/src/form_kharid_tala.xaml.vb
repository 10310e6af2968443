' Drives a WPF user control whose data comes from SQL run through takdata_execute_table. On Loaded
' it sets up the grid and controls, fills combo_noe_anbar from the anbar table and attaches event
' handlers once. On the first load it opens the invoice in shomareh_factor_kharid, or calls
' factorjadid or akharin_faktor depending on noe_namayesh. Choosing an entry in comboashkhas
' copies that row's details from the ashkhas table into the form and stores its text and id in
' name_hesab_daftar and kode_hesab_daftar. Key handlers map PageUp, PageDown, Home and End to
' invoice navigation, and Enter to Tab.
Imports DevExpress.Data.Utils
Imports System.Resources

Imports System.Printing
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Markup
Imports DevExpress.Xpf.Charts
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.Docking
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraReports.UI
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.DXErrorProvider
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl

    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stays True until a load gets past the first-load block without returning early.
    ''' </summary>
    Dim start As Boolean = True
    Dim afzodani As Boolean
    Dim handlers_added As Boolean = False

    ''' <summary>
    ''' Win32 virtual-key code for Tab, sent through keybd_event.
    ''' </summary>
    Const VK_TAB As Byte = &H9

    ''' <summary>
    ''' While True, Enter is left as Enter rather than being turned into Tab.
    ''' </summary>
    Dim new_record As Boolean
    Private ReadOnly Type_tasvieh As Integer
    Dim noe_ojrat As Boolean = False


    Private Sub ashkhas_SelectedIndexChanged()
        ' Any failure is shown to the user. Fields already filled keep their new values, while the rest,
        ' including the account name and code below, keep the previous supplier's.
        Try
            ' For the value "0" no lookup runs, and every field keeps what it showed before.
            If (comboashkhas.value_combo = "0") Then
                Exit Sub
            End If
            ' Each of the four lookups runs its own query on the same ashkhas row. Single quotes
            ' in the id are doubled so it fits inside the SQL string literal.
            TextBox_daraei.Text = takdata_execute_table.tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")
            TextBox_ask.Text = takdata_execute_table.tak_Data("select image_kod from ashkhas where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")
            label_mob.Content = takdata_execute_table.tak_Data("select mobile_1 from ashkhas where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")
            label_mob.ToolTip = takdata_execute_table.tak_Data("select address from ashkhas where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")

            ' isnull turns a missing yaddasht row into 0, so the result is either the first
            ' matching id or "0".
            Dim ChechYaddashtExist As String = takdata_execute_table.tak_Data("select isnull((select top(1) id from yaddasht where kod='" & Replace(comboashkhas.value_combo, "'", "''") & "'),0)")
            ' This is a string comparison: "0" hides the image, while an id such as "12" sorts
            ' after "0" and shows it.
            If ChechYaddashtExist > "0" Then
                image_yaddasht.Visibility = Windows.Visibility.Visible
            Else
                image_yaddasht.Visibility = Windows.Visibility.Hidden
            End If

            name_hesab_daftar = comboashkhas.Text
            kode_hesab_daftar = comboashkhas.value_combo
        Catch ex As Exception
            System.Windows.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub page_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        view.AllowEditing = True
        view.NavigationStyle = GridViewNavigationStyle.Cell
        checbox_eslah.Visibility = System.Windows.Visibility.Collapsed
        comboashkhas.add_item = True

        fild_fi.Visible = False

        ' Every column of dbo.anbar is bound. Index 0 selects its first row and is set again after
        ' the rest of the setup.
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0

        tarikh_persianDatePicker.mah_roz = True
        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending

        ' Without this guard, each repeated Loaded would attach the handlers again, and each event
        ' would then run them more than once.
        If Not handlers_added Then
            AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
            AddHandler mazaneh.text_mazaneh_garam.EditValueChanged, AddressOf mazaneh_EditValueChanged

            ' Checked and Unchecked both go to sabt_Checked. A mouse press on label_sabt runs the
            ' same sabt_Click as a click on the checkbox.
            AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Click, AddressOf sabt_Click
            AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click

            AddHandler comboashkhas.SelectedIndexChanged, AddressOf namayesh_etelaat_ashkhas
            handlers_added = True
        End If

        image_frosh.Visibility = Windows.Visibility.Collapsed
        image_porsant.Visibility = Windows.Visibility.Collapsed
        tab_control_1.SelectedIndex = 0
        combo_noe_anbar.SelectedIndex = 0
        afzodani = True

        ghimat_roz_tala.Text = arzesh_roz_tala_kharid.ToString

        ' Loaded can fire again when the control is re-attached to the visual tree. After the
        ' first load, start stops invoice selection from repeating, and the handlers above are
        ' added only once.
        If start Then
            ' VB string comparison treats Nothing as empty, so this holds for any non-empty
            ' invoice number.
            If shomareh_factor_kharid > "" Then
                faktor_moshakhas()
                ashkhas_SelectedIndexChanged()
                ' Both arguments are Nothing. Any exception is discarded so the load can still
                ' finish.
                Try
                    grid_SelectedItemChanged(Nothing, Nothing)
                Catch ex As Exception
                End Try

                ' Returning here skips the final refresh and leaves start True.
                Exit Sub
            End If
            If noe_namayesh = 0 Then
                factorjadid()
            Else
                akharin_faktor()
            End If
        End If
        ' Runs on every load and refreshes the comboashkhas details for whatever the steps above
        ' left selected.
        ashkhas_SelectedIndexChanged()
        start = False

    End Sub

    ''' <summary>
    ''' At most one of these keys matches a press. e.Handled is never set, so the key still reaches
    ''' shomareh.
    ''' </summary>
    Private Sub shomareh_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles shomareh.PreviewKeyDown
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

    Dim old_text_darsad As String

    ''' <summary>
    ''' Attached to the whole control's PreviewKeyDown, so it sees every key before the focused
    ''' child does.
    ''' </summary>
    Private Sub view_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        ' In TextBox_new_kala, Enter jumps straight to tedad instead of the next control in tab
        ' order.
        If TextBox_new_kala.IsFocused And e.Key = System.Windows.Input.Key.Enter Then
            tedad.Focus()
            Exit Sub
        End If

        ' keybd_event sends a Tab key-down (flags 0) and then a key-up (flag 2, KEYEVENTF_KEYUP),
        ' so focus moves on. The Enter itself is not marked handled.
        If e.Key = Key.Enter And Not new_record Then
            Call keybd_event(VK_TAB, 0, 0, 0)
            Call keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub


    Dim tab_index As Integer
    Dim tab_index_noe As Integer

    Private _lookup_kala_PreviewMouseDown As Boolean

    Dim my_Content As Object

    Dim factor_new As Boolean

    Dim tarikh_shomareh_old As String


    Private _Content As Object

    Dim noe_tel As Integer
    Dim _codjavaher As String = ""
    Dim start_javaher As Boolean

    Dim chang_tekrar As Boolean

    Dim edit_name_javaher As Boolean = False
    Dim is_sharh_faktor As Boolean = False

    Dim box_name As String

End Class
