' Code-behind for a WPF user control whose screen changes with noe_hesabdari and noe_daraei, and
' which fills its person details and combo lists with SQL text built in the code. The constructor
' picks which fields are visible. The Loaded handler wires the checkbox and date-picker events and
' loads the combo sources once, guarded by the start flag. It then opens either a named invoice, a
' new one or the last one. ashkhas_SelectedIndexChanged does nothing until Loaded clears start, so
' every call that fills the person labels happens after setup.
Imports DevExpress.Xpf.Grid
Imports System.Windows.Input
Imports System.Windows.Controls
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Ribbon
Imports DevExpress.Xpf.Editors
Imports System.Windows
Imports System.Windows.Automation.Peers
Imports System.Windows.Automation.Provider
Imports System.IO
Partial Public Class amval_ghabz
    Inherits UserControl
    ''' <summary>
    ''' Loaded reads this through its backing field _noe_daraei, so a caller must set it before the
    ''' control loads for the tepe 71 account list to take effect.
    ''' </summary>
    Public Property noe_daraei() As Integer = 0
    Sub New()

        ' This call is required by the designer.
        Dim waite As New WaitWind

        InitializeComponent()
        Me.Uid = "فروش"

        ' The two branches hide opposite groups: when noe_hesabdari is 1, the label_arzesh_roz,
        ' ghimat_roz_tala and fild_noe_frosh group is hidden; otherwise tedad_barkod_khan and
        ' fild_fi are hidden.
        If noe_hesabdari = 1 Then
            label_arzesh_roz.Visibility = Visibility.Collapsed
            ghimat_roz_tala.Visibility = Visibility.Collapsed
            fild_noe_frosh.Visible = False
        Else
            tedad_barkod_khan.Visibility = Visibility.Collapsed
            fild_fi.Visible = False
        End If


        ' Add any initialization after the InitializeComponent() call.


    End Sub

    Private afzodani As Boolean
    ''' <summary>
    ''' Stays True until the first Loaded run, which blocks early person lookups and makes the
    ''' one-time combo and invoice setup run only once.
    ''' </summary>
    Private start As Boolean = True
    Private tab_index As Integer = 4
    Private ReadOnly noe_ojrat As Boolean = False
    Private not_chage As Boolean = False


    ''' <summary>
    ''' Win32 virtual-key code for Tab, passed to keybd_event to move focus.
    ''' </summary>
    Const VK_TAB As Byte = &H9

    Private Sub ashkhas_SelectedIndexChanged()

        If start Then Exit Sub
        Try
            ' A value_combo of "0" means no person is chosen, so the labels keep their previous
            ' content.
            If comboashkhas.value_combo = "0" Then Exit Sub

            ' Doubling single quotes lets the id sit inside the quoted SQL literals below.
            Dim kod_ashkhas As String = Replace(comboashkhas.value_combo, "'", "''")

            TextBox_daraei.Text = tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & kod_ashkhas & "'")

            TextBox_ask.Text = tak_Data("select image_kod from ashkhas where id='" & kod_ashkhas & "'")
            labeladdress.Content = tak_Data("select address from ashkhas where id='" & kod_ashkhas & "'")
            labelmobile.Content = tak_Data("select mobile_1 from ashkhas where id='" & kod_ashkhas & "'")

            ' The isnull default yields 0 when the person has no yaddasht row. The result is
            ' compared with "0" as text, so an id such as "12" sorts after "0" and shows the note
            ' image.
            If tak_Data("select isnull((select top(1) id from yaddasht where kod='" & kod_ashkhas & "'),0)") > "0" Then
                image_yaddasht.Visibility = Windows.Visibility.Visible
            Else
                image_yaddasht.Visibility = Windows.Visibility.Hidden
            End If

            ' Copies the chosen person's name and id into name_hesab_daftar and kode_hesab_daftar,
            ' so code outside this method can read the current account.
            name_hesab_daftar = comboashkhas.Text
            kode_hesab_daftar = comboashkhas.value_combo

        Catch ex As Exception
        End Try
    End Sub

    Private _eslah As Boolean
    Private _Changing As Boolean
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Private row_chang As Integer

    Private other_chang As Boolean
    Private __id As String
    Private ReadOnly current_item As Object
    Private ReadOnly _dasteh_kala_name As String
    Private ReadOnly _groh_kala_name As String
    Private ReadOnly _weight_name As String
    Private ReadOnly _kala_id As Integer
    Private ReadOnly noe_tasvieh As Integer

    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Try
            If _noe_daraei = 1 Then
                With comboashkhas
                    .sql_data_String = "select  name ,id FROM tafzil_hesab  where tepe =71"
                    .SelectedIndex = 0
                End With
            End If

            fild_ghimat_ghabl_takhfif.Visible = False
            fild_darsad_takhfif.Visible = False
            fild_raygan.Visible = False
            AddHandler CType(sabt.checbax1, System.Windows.Controls.CheckBox).Unchecked, AddressOf sabt_Checked
            AddHandler CType(sabt.checbax1, System.Windows.Controls.CheckBox).Checked, AddressOf sabt_Checked
            AddHandler CType(sabt.checbax1, System.Windows.Controls.CheckBox).Click, AddressOf sabt_Click
            AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
            chekbox_tak_vahed.IsChecked = True
            AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
            tarikh_persianDatePicker.mah_roz = True
            ' Sorting on fild_id descending puts the highest id, the newest row, at the top of the
            ' grid.
            CType(fild_id, DevExpress.Xpf.Grid.ColumnBase).SortOrder = DevExpress.Data.ColumnSortOrder.Descending
            group_tedad.Visibility = Visibility.Visible
            AddHandler comboashkhas.SelectedIndexChanged, AddressOf namayesh_etelaat_ashkhas
            tedad.Mask = "n0"

            ' The two isnull calls give 'false' both when options has no rows and when
            ' afzodani_active is null; CBool then parses the text.
            afzodani = CBool(tak_Data("select isnull(( select top(1) isnull(afzodani_active,'false')  FROM  options ),'false')"))
            view.AllowEditing = False
            If start Then
                start = False
                ' A fixed first row with id 0 is placed ahead of the tepe 1 accounts.
                combo_daryaft.ItemsSource = databasetable("select 'دریافت نقدی توسط صندوق' as name,0 as id  union all SELECT name,id  FROM tafzil_hesab  where tepe =1").DefaultView
                combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
                ghimat_roz_tala.Text = "1"
                ' Len returns 0 for Nothing as well as for an empty string, so either value leads
                ' to the new-invoice or last-invoice branch.
                If Len(shomareh_factor_frosh) > 0 Then
                    faktor_moshakhas()
                    ashkhas_SelectedIndexChanged()

                    Try
                    Catch ex As Exception
                    End Try
                Else
                    If Not noe_namayesh Then
                        factorjadid()
                    Else
                        akharin_faktor()
                    End If
                End If
            End If

            ' Runs on every load, not only the first, so the person labels are refreshed each time
            ' the control is shown.
            ashkhas_SelectedIndexChanged()
        Catch ex As Exception

        End Try
    End Sub

    Private old_name As String

    Private Grid_SelectedI_temChanged As Boolean
    Private Sub amval_ghabz_GotFocus(sender As Object, e As RoutedEventArgs) Handles Me.GotFocus

        ' Replaces the "1" set on first load with arzesh_roz_tala each time the control gets
        ' focus.
        ghimat_roz_tala.Text = arzesh_roz_tala.ToString

    End Sub

    Private taghir_sanad As Boolean
    Private insert_rec As Boolean
    Private factor_insert As Boolean

    Private old_text_darsad As String
    Private Sub view_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles group_vorod_1.PreviewKeyDown, view.PreviewKeyDown
        ' Return acts as Tab only outside a new record and when chekbox_tak_vahed is unchecked.
        If e.Key = Key.Return And Not new_record And chekbox_tak_vahed.IsChecked = False Then
            ' Flag 0 sends key-down and flag 2 sends key-up, so the pair makes one full Tab press.
            keybd_event(VK_TAB, &H0, &H0, &H0)
            keybd_event(VK_TAB, &H0, 2, &H0)
        End If


    End Sub
    Private Sub del_record_Click(sender As Object, e As RoutedEventArgs) Handles del_record.MouseDown
        _delete(0)
    End Sub

    Private _id As String
    Private ReadOnly other_chang2 As Boolean
    Private _lookup_kala_PreviewMouseDown As Boolean
    Private my_Content As Object
    Private ReadOnly origWidth As Integer = 1280
    Private ReadOnly origHeight As Integer = 720
    Private combo_not_chage As Boolean

    Private Sub checbox_eslah_Checked(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        ' Checked and Unchecked can fire while XAML sets IsChecked during InitializeComponent,
        ' before afzodan exists.
        If Not IsInitialized Then Exit Sub
        If checbox_eslah.IsChecked = True Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If
    End Sub

    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click

        ' In single-unit mode the grid selection handler is run first with empty arguments, before
        ' edit mode is evaluated.
        If chekbox_tak_vahed.IsChecked = True Then grid_SelectedItemChanged(Nothing, Nothing)
        Try
            Me._eslah = CBool(checbox_eslah.IsChecked)
            If grid.VisibleRowCount = 0 Then Exit Sub
            ' Permission depends on the current row's tarikh_frosh and kod_sandoghdar. If it is
            ' refused, unchecking the box also fires checbox_eslah_Checked, which sets the button
            ' text back to the save label.
            If Not dasrasi_user.dasrasi_sabt_eslah(Me.Uid, DirectCast(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString, DirectCast(grid.CurrentItem, DataRowView)("kod_sandoghdar")) Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده")
                checbox_eslah.IsChecked = False
                Exit Sub
            End If
        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try
    End Sub

#Region " lookup"

    Private new_record As Boolean

    Private factor_new As Boolean
    Public tarikh As String
    Dim jadid_aval As Boolean

    Private tarikh_shomareh_old As String

#End Region

    Private _Content As Object
    Private ff2 As frosh_kala
    Private ReadOnly mScanKeyConverter As Object = New System.Windows.Input.KeyConverter()
    Private _text As String
    Private mLeftCtrlDown As Boolean
    Private old_key As System.Windows.Input.Key
    Private ReadOnly old_chap_auto As Boolean
    Private taein_nerkh As Boolean = False
    Private noe_tel As Integer
    Private is_sharh_faktor As Boolean = False

End Class
