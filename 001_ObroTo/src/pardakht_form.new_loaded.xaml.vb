' A WPF user control fills its combos and the grid2 grid from SQL queries when it is constructed.
' Callers push values in through properties, and some of those setters copy the value into
' on-screen controls. The Loaded handler wires event handlers and stamps the date fields. It then
' either opens a specific factor or, on the first load only, opens a new or the last factor. When
' sharh has been set beforehand, the handler fills the name from _kod_daryaft_konandeh, locks the
' recipient groups and keeps the amount shown in ril1.
Imports System.Windows.Controls
Imports DevExpress.Xpf.Editors
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Core
Imports System.Windows.Media.Effects

Partial Public Class pardakht_form
    Inherits UserControl

    ''' <summary>
    ''' Stays True until the first Loaded pass ends, so factorjadid or akharin_faktor runs only once
    ''' even if Loaded fires again.
    ''' </summary>
    Dim start As Boolean = True
    Dim _ril_factor As Double
    ''' <summary>
    ''' These are plain backing fields. Only the name_ashkhas setter also writes to a control.
    ''' page_Loaded reads _sharh and _kod_daryaft_konandeh to choose its path.
    ''' </summary>
    Dim _name_ashkhas, _sharh, _kod_daryaft_konandeh, _tarikh_ezafeh_bargashti, _shomareh_ezafeh_bargashti As String
    ''' <summary>
    ''' Assigned from ril1.Text through implicit string-to-Double conversion, which throws if the
    ''' text is not numeric.
    ''' </summary>
    Dim ril_bargashti As Double
    Private Const VK_TAB As Byte = 9

    Public Sub New()
        InitializeComponent()
        Me.Uid = "پرداخت ها"
        ' When noe_hesabdari is 1, namayesh_motalebat_tala is hidden.
        If noe_hesabdari = 1 Then namayesh_motalebat_tala.Visibility = Windows.Visibility.Collapsed
        ' The list merges rows from ashkhas, from tafzil with tepe 2 or 4, and the tafzil_oprator
        ' row with id 46. The first entry is selected right after the source is set.
        combo_daryaftkonandeh1.sql_data_String = "select name,id  from ashkhas  union all SELECT [name], [id] FROM tafzil  where tepe in(2,4)  union all SELECT [name], [id] FROM tafzil_oprator   where id in(46)"
        combo_daryaftkonandeh1.SelectedIndex = 0
        Dim sql As String = "SELECT [id],[name],[tepe]  FROM tafzil  where tepe=5"
        sql = "SELECT [id],[name],[tepe]  FROM tafzil  where tepe=1"
        ' Each combo gets the result of its own databasetable call.
        combo_pardakhtkonandeh2.ItemsSource = databasetable(sql).DefaultView
        combo_pardakhtkonandeh3.ItemsSource = databasetable(sql).DefaultView
        grid2.ItemsSource = databasetable(" select * from dbo.asnad_daryafti_sandogh()")
        combo_arzi.sql_data_String = "select name,id from tafzil where tepe=12"
        combo_arzi.SelectedIndex = 0
        combo_daryaftkonandeh1.name_bank = "ashkhas"
    End Sub

    Public Property ril_factor() As Double
        Get
            Return _ril_factor
        End Get
        Set(ByVal value As Double)
            _ril_factor = value

            ' The Double goes into each Text through implicit conversion, so the number is
            ' formatted by the current culture.
            Me.ril1.Text = _ril_factor
            Me.ril2.Text = _ril_factor
            Me.ril3.Text = _ril_factor
        End Set
    End Property

    Public Property name_ashkhas() As String
        Get
            Return _name_ashkhas
        End Get
        Set(ByVal value As String)
            _name_ashkhas = value
            ' Setting this property preselects the recipient by putting the name into the combo
            ' text.
            Me.combo_daryaftkonandeh1.Text = _name_ashkhas
        End Set
    End Property

    Public Property sharh() As String
        Get
            Return _sharh
        End Get
        Set(ByVal value As String)
            _sharh = value
        End Set
    End Property
    Public Property kod_daryaft_konandeh() As String
        Get
            Return _kod_daryaft_konandeh
        End Get
        Set(ByVal value As String)
            _kod_daryaft_konandeh = value
        End Set
    End Property
    Public Property tarikh_ezafeh_bargashti() As String
        Get
            Return _tarikh_ezafeh_bargashti
        End Get
        Set(ByVal value As String)
            _tarikh_ezafeh_bargashti = value
        End Set
    End Property
    Public Property shomareh_ezafeh_bargashti() As String
        Get
            Return _shomareh_ezafeh_bargashti
        End Get
        Set(ByVal value As String)
            _shomareh_ezafeh_bargashti = value
        End Set
    End Property
    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded


        view.AllowEditing = True
        view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
        checbox_eslah.Visibility = Windows.Visibility.Collapsed
        combo_daryaftkonandeh1.add_item = True
        ' Each handler is removed before it is added, so repeated Loaded events leave exactly one
        ' subscription. RemoveHandler does nothing when the handler is not attached.
        RemoveHandler combo_daryaftkonandeh1.SelectedIndexChanged, AddressOf taein_list_sharh
        AddHandler combo_daryaftkonandeh1.SelectedIndexChanged, AddressOf taein_list_sharh
        sharh1.sql_data_String = "SELECT '' as name,0 as id union all SELECT name,id FROM sharh_pishfarz"
        sharh1.text_only = True
        RemoveHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked

        RemoveHandler sabt.checbax1.Click, AddressOf sabt_Click
        RemoveHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        AddHandler sabt.checbax1.Click, AddressOf sabt_Click
        AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click


        RemoveHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        tarikh_persianDatePicker.mah_roz = True
        shomareh.Focus()


        ' Both date fields are reset to tarikh_roz_sal() on every load.
        tarikh_persianDatePicker.text = tarikh_roz_sal()
        tarikhchek.text = tarikh_roz_sal()

        ' In VB string comparison, > "" is true for any non-empty string, and Nothing compares
        ' equal to "". For example, shomareh_factor_pardakht "12" with sharh unset goes to
        ' faktor_moshakhas.
        If shomareh_factor_pardakht > "" And sharh = "" Then

            faktor_moshakhas()
        Else


            If start Then
                If noe_namayesh = 0 Then
                    factorjadid()
                Else
                    akharin_faktor()
                End If

            End If
            ' Cleared after the first pass, even when no factor was opened because noe_namayesh
            ' chose neither branch.
            start = False
            If sharh > "" Then

                ' Single quotes are doubled so that an id containing ' stays inside the SQL
                ' literal.
                combo_daryaftkonandeh1.Text = tak_Data("SELECT  name  from ashkhas where id='" & Replace(_kod_daryaft_konandeh, "'", "''") & "'")
                sharh1.IsEnabled = False
                group_daryaft_konandeh1.IsEnabled = False
                group_daryaft_konandeh2.IsEnabled = False
                group_daryaft_konandeh3.IsEnabled = False
                group_daryaft_konandeh4.IsEnabled = False
                ' The amount already present in ril1 is kept in ril_bargashti before the form is
                ' used.
                ril_bargashti = ril1.Text
            End If


        End If

    End Sub


    Private Sub combo_daryaftkonandeh1_SelectedIndexChanged()


        ' isnull maps a missing noe to 0, and a person who is not found yields 0 through num. Only
        ' noe 2 switches sharh1 to the settlement list; anything else restores the default list.
        Dim nn As Integer = num(tak_Data("SELECT isnull(noe,0)   FROM ashkhas where id='" & Replace(combo_daryaftkonandeh1.value_combo, "'", "''") & "'").ToString)
        If nn = 2 Then
            combo_tasvieh()
        Else
            sharh1.sql_data_String = "SELECT '' as name,0 as id union all SELECT name,id FROM sharh_pishfarz"
        End If

    End Sub

    Private Sub combo_tasvieh()
        ' Each open purchase factor of the selected person for sal_mali becomes one entry, with id
        ' 1000000 plus its number, so factor 57 gets 1000057. The entries are unpaid factors or
        ' ones with a non-zero remainder. After them come an empty entry and the sharh_pishfarz
        ' rows.
        sharh1.sql_data_String = "select  case when mandeh_factor>0 then ' الباقی('+dbo.format_number(mandeh_factor) +') از ف  ' else 'فاکتور ' end +'('+convert(nvarchar(max),shomareh_factor) +')('+convert(nvarchar(max),shomareh_factor_froshandeh)+')'+dbo.format_number(ril_factor) as name, 1000000+shomareh_factor as id  from  dbo.tasvieh_kharid ('" & Replace(combo_daryaftkonandeh1.value_combo, "'", "''") & "','" & sal_mali & "') where  isnull(ril_pardakht,0)=0 or mandeh_factor<>0  union all SELECT '' as name,0 as id union all SELECT name,id FROM sharh_pishfarz"
    End Sub

    ''' <summary>
    ''' Holds the checkbox state captured on each click of checbox_eslah.
    ''' </summary>
    Dim _eslah As Boolean
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown

    End Sub

    Private Sub del_record_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record.MouseDown
        _delete()
    End Sub
    ''' <summary>
    ''' Checked and Unchecked can fire during InitializeComponent, before the buttons exist, so
    ''' nothing runs until initialization ends. All four buttons get the same label.
    ''' </summary>
    Private Sub checbox_eslah_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        If Not IsInitialized Then Exit Sub
        If checbox_eslah.IsChecked = True Then
            afzodan1.Content = "اصلاح اطلاعات"
        Else
            afzodan1.Content = "ذخیره اطلاعات"
        End If
        If checbox_eslah.IsChecked = True Then
            afzodan2.Content = "اصلاح اطلاعات"
        Else
            afzodan2.Content = "ذخیره اطلاعات"
        End If
        If checbox_eslah.IsChecked = True Then
            afzodan3.Content = "اصلاح اطلاعات"
        Else
            afzodan3.Content = "ذخیره اطلاعات"
        End If
        If checbox_eslah.IsChecked = True Then
            afzodan4.Content = "اصلاح اطلاعات"
        Else
            afzodan4.Content = "ذخیره اطلاعات"
        End If


    End Sub

    Private Sub checbox_eslah_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        Try
            ' The grid's current row must be a DataRowView with tarikh and kod_sandoghdar columns.
            ' Any exception in this block unchecks the box.
            _eslah = checbox_eslah.IsChecked

            ' With no rows there is nothing to check rights against, so the checked state is left
            ' as it is.
            If grid.VisibleRowCount = 0 Then Exit Sub
            ' When the user has no edit right for that date and kod_sandoghdar, a message is shown
            ' and the box is unchecked again.
            If Not dasrasi_user.dasrasi_sabt_eslah(Me.Uid, DirectCast(grid.CurrentItem, System.Data.DataRowView)("tarikh"), DirectCast(grid.CurrentItem, System.Data.DataRowView)("kod_sandoghdar")) Then

                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                Exit Sub
            End If

        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try


    End Sub

    Dim new_record As Boolean

    Dim noe_pardakht_item As String

    Dim combo_not_chage As Boolean

    Dim factor_new As Boolean
    Public tarikh As String
    Dim tarikh_shomareh_old As String
    Dim _Content As Object
    Dim old_key As System.Windows.Input.Key
    ''' <summary>
    ''' Five flags that each start as True.
    ''' </summary>
    Dim noe_daryaft_konahdeh_chek_sayerin1 As Boolean = True
    Dim noe_daryaft_konahdeh_chek_sayerin2 As Boolean = True
    Dim noe_daryaft_konahdeh_chek_sayerin3 As Boolean = True
    Dim noe_daryaft_konahdeh_chek_sayerin4 As Boolean = True
    Dim noe_daryaft_konahdeh_chek_sayerin5 As Boolean = True

  End Class
