' Records receipts against sales invoices in a WPF user control. Invoices with a nonzero balance
' come from the database function dbo.daryaft_mandeh and fill five combo boxes that share one data
' view; setting sh_frosh narrows the list to a single invoice. Setting tab_daryaft, ril_daryaft or
' ashkhas writes straight into controls, so InitializeComponent must have run first. On Loaded,
' handlers are re-attached, dates are filled in, and either faktor_moshakhas runs, or on first
' load only, factorjadid or akharin_faktor runs, depending on noe_namayesh. Grid edits are
' captured in shared fields holding the old value, new value, row and column of the last change.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors
Imports DevExpress.Printing.Core
Imports System.Printing
Imports System.Windows.Markup
Imports Intek.PcPosLibrary
Imports System.Management
Imports System.ServiceProcess

Partial Public Class daryaft_form
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Holds the SQL last used to fill the invoice combos; mandeh_frosh and page_Loaded rebuild it.
    ''' </summary>
    Dim sql_mandeh As String
    Private _tab_daryaft As Integer


    ''' <summary>
    ''' A value of 0 checks radio_factor and clears radio_talab, and 1 does the reverse; any other
    ''' value is stored without touching either radio.
    ''' </summary>
    Public Property tab_daryaft() As Integer
        Get
            Return Me._tab_daryaft
        End Get
        Set(ByVal value As Integer)
            Me._tab_daryaft = value
            If _tab_daryaft = 0 Then
                Me.radio_factor.IsChecked = True
                Me.radio_talab.IsChecked = False
            End If
            If _tab_daryaft = 1 Then
                Me.radio_factor.IsChecked = False
                Me.radio_talab.IsChecked = True
            End If
        End Set
    End Property
    Private _t_frosh As String = ""
    Public Property t_frosh() As String
        Get
            Return Me._t_frosh
        End Get
        Set(ByVal value As String)
            Me._t_frosh = value
        End Set
    End Property
    Private _sh_frosh As String = ""
    Public Property sh_frosh() As String
        Get
            Return Me._sh_frosh
        End Get
        Set(ByVal value As String)
            Me._sh_frosh = value

        End Set
    End Property
    Private _ril_daryaft As Double
    Public Property ril_daryaft() As Double
        Get
            Return Me._ril_daryaft
        End Get
        Set(ByVal value As Double)
            ' Puts the same amount into all four amount editors, so every payment tab starts from
            ' one figure.
            Me._ril_daryaft = value
            Me.ril_chek.EditValue = Me._ril_daryaft
            Me.ril_naghdi.EditValue = Me._ril_daryaft
            Me.ril_varizi.EditValue = Me._ril_daryaft
            Me.ril_arz.EditValue = Me._ril_daryaft

        End Set
    End Property
    Private _ashkhas As String = ""
    Public Property ashkhas() As String
        Get
            Return Me._ashkhas
        End Get
        Set(ByVal value As String)
            Me._ashkhas = value
            Me.combo_ashkhas1.Text = Me._ashkhas

        End Set
    End Property
    ''' <summary>
    ''' Stays True until the first Loaded run has opened a new or last invoice, so later Loaded
    ''' events skip that choice.
    ''' </summary>
    Private start As Boolean = True
    Private Const VK_TAB As Byte = 9
    ''' <summary>
    ''' Rebuilds the nonzero-balance invoice list. Without sh_frosh, the date passed to
    ''' daryaft_mandeh is tarikh_roz when the checkbox is unchecked and an empty string otherwise.
    ''' With sh_frosh, it uses t_frosh and filters on that invoice number. The old selected index is
    ''' restored, with -1 raised to 0. If index 3 was selected, the fourth row of the new list is
    ''' selected, which may be a different invoice.
    ''' </summary>
    Public Sub mandeh_frosh()
        Dim e As Object
        Dim ind = Me.combo_shomareh.SelectedIndex
        If ind < 0 Then ind = 0
        If Me._sh_frosh = "" Then

            ' A null IsChecked makes this comparison unknown, so If treats it as false and the
            ' Else branch runs, the same as checked.
            If Me.chek_faktor_roz_or_kol.IsChecked = False Then
                e = Module_dadeha.tarikh_roz
            Else
                e = ""
            End If
            ' Single quotes are doubled before the values are embedded in the SQL text.
            Me.sql_mandeh = "SELECT tarikh_frosh  as tarikh ,frosh_shomareh_factor,arzesh_kol as ril ,daryafti," _
                        & "sharh_kala_dar_in_kharid,convert(money,mandeh) as  arzesh_kol ," _
                    & "' [ '+dbo.format_number(mandeh)+' ][ '+tarikh_frosh +' ][ ' +convert(nvarchar(10),frosh_shomareh_factor)+' ][ '+left(sharh_kala_dar_in_kharid,35) +' ]' as shomareh_tarikh,kod_kharidar  FROM dbo.daryaft_mandeh('" & Replace(CStr(e), "'", "''") & "')  where mandeh<>0"
        Else

            Me.sql_mandeh = "SELECT tarikh_frosh  as tarikh ,frosh_shomareh_factor,arzesh_kol as ril ,daryafti," _
                      & "sharh_kala_dar_in_kharid,convert(money,mandeh) as  arzesh_kol ," _
                   & "' [ '+dbo.format_number(mandeh)+' ][ '+tarikh_frosh +' ][ ' +convert(nvarchar(10),frosh_shomareh_factor)+' ][ '+left(sharh_kala_dar_in_kharid,35) +' ]' as shomareh_tarikh,kod_kharidar  FROM dbo.daryaft_mandeh('" & Replace(Me._t_frosh, "'", "''") & "')  where mandeh<>0 and frosh_shomareh_factor='" & Replace(Me._sh_frosh, "'", "''") & "'"
        End If
        ' All five combos get the same DataView object, so each refresh here reaches every one of
        ' them.
        Me.combo_shomareh.ItemsSource = takdata_execute_table.databasetable(Me.sql_mandeh).DefaultView
        Me.combo_shomareh2.ItemsSource = Me.combo_shomareh.ItemsSource
        Me.combo_shomareh3.ItemsSource = Me.combo_shomareh.ItemsSource
        Me.combo_shomareh4.ItemsSource = Me.combo_shomareh.ItemsSource
        Me.combo_shomareh5.ItemsSource = Me.combo_shomareh.ItemsSource
        Me.combo_shomareh.SelectedIndex = ind
    End Sub
    ''' <summary>
    ''' InitializeComponent runs before mandeh_frosh because mandeh_frosh reads combo_shomareh and
    ''' the checkbox. _sh_frosh is still empty at construction, so the unfiltered list loads here.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Me.Uid = "دریافت ها"
        If noe_hesabdari = 1 Then
            namayesh_motalebat_tala.Visibility = Visibility.Collapsed
        End If
        mandeh_frosh()
        ' tafzil rows with tepe=1 feed combo_bankha, and rows with tepe=12 feed combo_arzi.
        Dim sql = "SELECT [id],[name],[tepe]  FROM tafzil  where tepe=1"
        combo_bankha.ItemsSource = takdata_execute_table.databasetable(sql).DefaultView
        Me.combo_arzi.sql_data_String = "select name,id from tafzil where tepe=12"
        Me.combo_arzi.SelectedIndex = 0
    End Sub
    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Me.view.AllowEditing = True
        View.NavigationStyle = GridViewNavigationStyle.Cell
        Me.combo_ashkhas1.add_item = True
        Me.sharh_babat.text_only = True
        ' sh_frosh and t_frosh set after construction but before Loaded take effect here and
        ' narrow the list to that invoice. The comparison is true for any non-empty string.
        If Me._sh_frosh > "" Then
            Me.sql_mandeh = "SELECT tarikh_frosh  as tarikh ,frosh_shomareh_factor,arzesh_kol as ril ,daryafti," _
                      & "sharh_kala_dar_in_kharid,convert(money,mandeh) as  arzesh_kol ," _
                   & "' [ '+dbo.format_number(mandeh)+' ][ '+tarikh_frosh +' ][ ' +convert(nvarchar(10),frosh_shomareh_factor)+' ][ '+left(sharh_kala_dar_in_kharid,35) +' ]' as shomareh_tarikh,kod_kharidar  FROM dbo.daryaft_mandeh('" & Replace(Me._t_frosh, "'", "''") & "')  where mandeh<>0 and frosh_shomareh_factor='" & Replace(Me._sh_frosh, "'", "''") & "'"
            Me.combo_shomareh.ItemsSource = takdata_execute_table.databasetable(Me.sql_mandeh).DefaultView
            Me.combo_shomareh2.ItemsSource = Me.combo_shomareh.ItemsSource
            Me.combo_shomareh3.ItemsSource = Me.combo_shomareh.ItemsSource
            Me.combo_shomareh4.ItemsSource = Me.combo_shomareh.ItemsSource
            Me.combo_shomareh5.ItemsSource = Me.combo_shomareh.ItemsSource
        End If
        Me.combo_shomareh.SelectedIndex = 0

        ' Removing each handler before adding it keeps it attached once when Loaded fires again.
        ' Otherwise each reload would add one more call to sabt_Click and sabt_Checked.
        RemoveHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Click, AddressOf sabt_Click
        RemoveHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        RemoveHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Click, AddressOf sabt_Click
        AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        Me.tarikh_persianDatePicker.mah_roz = True
        name_bank_chek.sql_data_String = "SELECT [name], [id] FROM sharh_pishfarz_bank  "
        Me.name_bank_chek.text_only = True
        Me.name_bank_chek.SelectedIndex = 0
        shomareh.Focus()
        delete_factor.IsEnabled = False
        ' All four date fields are reset to tarikh_roz_sal on every load, not only the first.
        tarikh_persianDatePicker.text = tarikh_roz_sal()
        tarikh_naghdi.text = tarikh_roz_sal()
        tarikh_varizi.text = tarikh_roz_sal()
        tarikhchek.text = tarikh_roz_sal()
        ' Both module values must be non-empty to open a specific invoice; otherwise the start
        ' flag decides whether anything is opened.
        If shomareh_factor_daryaft > "" And tarikh_factor_daryaft > "" Then
            faktor_moshakhas()
        Else
            If start Then
                If noe_namayesh = 0 Then
                    factorjadid()
                Else
                    akharin_faktor()
                End If
                start = False
            End If
        End If

    End Sub
    Private _Changing As Boolean
    Private Sub del_record_Click(sender As Object, e As RoutedEventArgs) Handles del_record.MouseDown
        _delete()
    End Sub
    Private old_value, new_value, col_chang_name As String
    Private row_chang As Integer
    Private __id As String
    Private new_record As Boolean
    Private _index_noe_daryaft As Integer = 1
    Private _index_tabcontrol1 As Integer
    ''' <summary>
    ''' When old and new values are both non-null and differ, both are stored. When they are equal,
    ''' nothing is stored. A null old value falls through to out, which stores the new value with an
    ''' empty old value; a null new value stores nothing. Going from DBNull to "500" leaves
    ''' old_value "" and new_value "500".
    ''' </summary>
    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        If e.RowHandle < 0 Then Exit Sub
        If e.Column.FieldName = "name" Then
        End If
        ' The id is read before On Error is set, so a missing id column raises normally instead of
        ' jumping to out.
        __id = CType(e.Row, DataRowView)("id").ToString
        ' Any error from here on, such as a failing ToString, also jumps to out.
        On Error GoTo out
        Dim i = Me.view.FocusedRowHandle
        If Not DBNull.Value.Equals(e.OldValue) And Not DBNull.Value.Equals(e.Value) Then
            If Not e.OldValue.ToString = e.Value.ToString Then
                _Changing = True
                old_value = e.OldValue.ToString
                new_value = e.Value.ToString
                row_chang = Me.view.FocusedRowHandle
                col_chang_name = e.Column.FieldName
            End If
            Exit Sub
        End If
out:    If Not DBNull.Value.Equals(e.Value) Then
            _Changing = True
            old_value = ""
            new_value = e.Value.ToString
            row_chang = Me.view.FocusedRowHandle
            col_chang_name = e.Column.FieldName
        Else

        End If
    End Sub
    Private Sub view_InitNewRow(sender As Object, e As InitNewRowEventArgs) Handles view.InitNewRow
        ' Records the handle of the new row; the next CellValueChanged overwrites it with the
        ' focused row handle.
        row_chang = e.RowHandle

    End Sub
    Private Sub checbox_eslah_Checked(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        ' Skips calls made while the XAML is still loading, when the afzodan buttons may not exist
        ' yet.
        If Not Me.IsInitialized Then Exit Sub
        ' All four save buttons get one caption when the box is checked and another when it is
        ' not.
        If checbox_eslah.IsChecked = True Then
            Me.afzodan.Content = "اصلاح اطلاعات"
        Else
            Me.afzodan.Content = "ذخیره اطلاعات"
        End If
        If checbox_eslah.IsChecked = True Then
            Me.afzodan1.Content = "اصلاح اطلاعات"
        Else
            Me.afzodan1.Content = "ذخیره اطلاعات"
        End If
        If checbox_eslah.IsChecked = True Then
            Me.afzodan2.Content = "اصلاح اطلاعات"
        Else
            Me.afzodan2.Content = "ذخیره اطلاعات"
        End If
        If checbox_eslah.IsChecked = True Then
            Me.afzodan3.Content = "اصلاح اطلاعات"
        Else
            Me.afzodan3.Content = "ذخیره اطلاعات"
        End If

    End Sub
    Dim _eslah As Boolean
    ''' <summary>
    ''' Stores the clicked state, then asks dasrasi_user.dasrasi_sabt_eslah with Uid and the current
    ''' row's tarikh_ghabz_daryaft and kod_sandoghdar. A refusal or any exception unchecks the box,
    ''' which raises Unchecked and resets the button captions. An empty grid exits first and leaves
    ''' the box as clicked.
    ''' </summary>
    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click
        Try
            _eslah = Me.checbox_eslah.IsChecked
            ' With no visible rows there is no current row to check, so the permission call is
            ' skipped.
            If grid.VisibleRowCount = 0 Then
                Exit Sub
            End If
            If Not dasrasi_user.dasrasi_sabt_eslah(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh_ghabz_daryaft").ToString, CType(grid.CurrentItem, DataRowView)("kod_sandoghdar").ToString) Then
                module_payamha.msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
            End If
        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try

    End Sub

    Private combo_not_chage As Boolean
    Private factor_new As Boolean
    Public tarikh As String

    Private tarikh_shomareh_old As String

    Dim _Content As Object

    Private old_key As System.Windows.Input.Key

    Private aval_Focus As Boolean = True



End Class
