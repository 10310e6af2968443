Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Grid
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.Data
Imports DevExpress.XtraReports.UI
Imports DevExpress.Xpf.Core


Partial Public Class daryaft_sayer

    ''' <summary>
    ''' Backing field for the working date. It is filled by the tarikh setter, which also copies it
    ''' into the date picker.
    ''' </summary>
    Dim _tarikh As String = ""
    ''' <summary>
    ''' The setter writes the date picker text as well as the field. The getter returns only the
    ''' stored value, so it can differ from the picker's text once the user edits the picker
    ''' directly.
    ''' </summary>
    Public Property tarikh() As String
        Get
            Return _tarikh
        End Get
        Set(ByVal value As String)
            _tarikh = value
            tarikh_persianDatePicker.text = _tarikh

        End Set
    End Property
    ''' <summary>
    ''' Backing field for noe. The setter copies it into noe_enteghal and into the tab selection.
    ''' </summary>
    Dim _noe As Integer
    ''' <summary>
    ''' The setter assigns noe_enteghal itself and then selects the tab with the same index. Tab
    ''' index and mode number are therefore meant to match: 0 is expense, 1 is income, 2 is
    ''' transfer.
    ''' </summary>
    Public Property noe() As Integer
        Get
            Return _noe
        End Get
        Set(ByVal value As Integer)
            _noe = value
            noe_enteghal = _noe
            TabControl1.SelectedIndex = _noe
        End Set
    End Property

    Dim projeh As Boolean = False
    ''' <summary>
    ''' The constructor chooses the starting date. It uses tarikh_roz when kontrol_tarikh_salmali
    ''' accepts it for the current fiscal year. Otherwise it uses the latest tarikh of
    ''' hesab_asnad_auto rows whose bayegani equals sal_mali.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' The Uid string is passed as the form key to every dasrasi_user permission check in this
        ' class, so changing it changes which permissions apply.
        Me.Uid = "سایر دریافت ها و پرداختها"
        If kontrol_tarikh_salmali(tarikh_roz) = False Then
            tarikh = tak_Data("select max(tarikh)  from hesab_asnad_auto where bayegani='" & sal_mali & "'")
        Else
            tarikh = tarikh_roz
        End If

        tarikh_persianDatePicker.text = tarikh


    End Sub

    ''' <summary>
    ''' The current entry mode, read by the save, description and combo handlers. The tab handler
    ''' sets it to 0, 1 or 2. Some branches also test for 3, which only the noe setter could supply.
    ''' </summary>
    Dim noe_enteghal As Integer
    ''' <summary>
    ''' One input panel, group_vorod, serves all three tabs. The handler re-hosts and recolours it
    ''' in the tab being opened, then rebuilds the account and name combos and the group headers for
    ''' that tab's mode. Errors at either level are caught and discarded.
    ''' </summary>
    Private Sub TabControl1_SelectionChanging(sender As Object, e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles TabControl1.SelectionChanging
        Try

            ' Editing is disabled until a grid row has been loaded into the form again.
            ' button_eslah_Click deletes the ids of the grid's current row, so the form must show
            ' that row first.
            button_eslah.IsEnabled = False

            Dim k As Integer = e.NewSelectedIndex
            Dim color_s As New SolidColorBrush
            color_s.Color = Color.FromRgb(255, 228, 196)
            Dim color_o As New SolidColorBrush
            color_o.Color = Color.FromRgb(245, 245, 220)
            Dim color_z As New SolidColorBrush
            color_z.Color = Color.FromRgb(240, 248, 255)

            Dim color_bg_group As New SolidColorBrush
            color_bg_group.Color = Color.FromRgb(250, 235, 215)

            ' Each tab gets its own background colour for the shared panel, which lets the user
            ' see which mode is active.
            If k = 0 Then
                tab0.Content = Nothing
                tab0.Content = group_vorod
                group_vorod.Background = color_s
            End If
            If k = 1 Then
                tab1.Content = Nothing
                tab1.Content = group_vorod
                group_vorod.Background = color_o
            End If
            If k = 2 Then
                tab2.Content = Nothing
                tab2.Content = group_vorod
                group_vorod.Background = color_z
            End If

            Try
                ' The description is cleared here; the payer handler called below rebuilds it from
                ' the current names.
                sharh_sanad.Text = ""

                ' Visibility is reset to a default layout first, so each mode below only has to
                ' change what differs. Otherwise settings left by the previous mode would carry
                ' over.
                group_combo1.Visibility = Windows.Visibility.Visible
                group_combo2.Visibility = Windows.Visibility.Visible

                group_combo3.Visibility = Windows.Visibility.Visible
                group_combo4.Visibility = Windows.Visibility.Visible


                group_combo22.Visibility = Windows.Visibility.Collapsed

                group_combo33.Visibility = Windows.Visibility.Collapsed


                ' noe_enteghal must be updated before the payer-account handler runs, because that
                ' handler branches on the mode.
                noe_enteghal = k

                ' This rebinds the payer-name combo for the current payer-account index and
                ' rebuilds the description. It runs before the lists below are replaced, so it
                ' still sees the previous list's selected index. The lists are then reset
                ' explicitly per mode.
                combo_hesab_parkhat_konandeh_SelectedIndexChanged1(Nothing, Nothing)

                ' Expense mode. The receiving side is fixed to one "expenses" account row, with
                ' names taken from tafzil rows of tepe 5. The paying side defaults to the current
                ' user and can choose among four accounts.
                If noe_enteghal = 0 Then '' هزینه
                    group_combo1.Visibility = Windows.Visibility.Collapsed
                    group_combo22.Visibility = Windows.Visibility.Visible
                    combo_hesab_daryaft_konandeh.ItemsSource = databasetable("select 1 as id ,'حساب هزینه ها' as name ").DefaultView

                    combo_name_daryaft_konandeh.sql_data_String = "SELECT [name], [id] FROM tafzil  where tepe=5"


                    combo_name_daryaft_konandeh.SelectedIndex = 0
                    ' This one-row query makes the logged-in user the only payer name until the
                    ' payer account is changed.
                    combo_name_pardakht_konandeh.sql_data_String = "SELECT N'" & name_user & "' as name, " & id_user & " as id  "
                    combo_name_pardakht_konandeh.SelectedIndex = 0

                    ' Only the position of each entry matters, not its id column. Positions 0 to 3
                    ' are mapped to account codes in button_enteghal_Click and back again in
                    ' grid_SelectedItemChanged, so this order must not change.
                    combo_hesab_parkhat_konandeh.ItemsSource = databasetable("select 9 as id ,' صندوق ' as name union all select 0 as id ,' اشخاص' as name union all select 1 as id ,' بانک' as name  union all select 4 as id ,'تنخواه گردان' as name ").DefaultView
                    combo_hesab_daryaft_konandeh.SelectedIndex = 0
                    combo_hesab_parkhat_konandeh.SelectedIndex = 0
                    group_combo1.Header = "نام هزینه انجام شده"
                    group_combo2.Header = "نام هزینه انجام شده"
                    group_combo3.Header = "پرداخت شده از حساب"
                    group_combo4.Header = "نام پرداخت کننده"
                    group_ril.Header = "مبلغ هزینه "

                End If

                ' Income mode mirrors expense mode. The receiver picks one of the four accounts
                ' and defaults to the current user. The payer side is a single "income accounts"
                ' row, with names taken from tafzil rows of tepe 3.
                If noe_enteghal = 1 Then '' درآمد

                    group_combo22.Visibility = Windows.Visibility.Hidden
                    group_combo33.Visibility = Windows.Visibility.Visible

                    group_combo3.Visibility = Windows.Visibility.Collapsed

                    combo_hesab_daryaft_konandeh.ItemsSource = databasetable("select 9 as id ,' صندوق ' as name union all select 0 as id ,' اشخاص' as name union all select 1 as id ,' بانک' as name  union all select 4 as id ,'تنخواه گردان' as name ").DefaultView
                    combo_hesab_parkhat_konandeh.ItemsSource = databasetable("select 1 as id ,'حساب درآمدها' as name ").DefaultView

                    combo_name_daryaft_konandeh.sql_data_String = "SELECT N'" & name_user & "' as name, " & id_user & " as id  "
                    combo_name_daryaft_konandeh.SelectedIndex = 0
                    combo_name_pardakht_konandeh.sql_data_String = "SELECT name,id  FROM tafzil  where tepe =3"
                    combo_name_pardakht_konandeh.SelectedIndex = 0
                    combo_hesab_daryaft_konandeh.SelectedIndex = 0
                    combo_hesab_parkhat_konandeh.SelectedIndex = 0
                    group_combo1.Header = "دریافت کننده توسط حساب"
                    group_combo2.Header = "نام دریافت کننده"
                    group_combo3.Header = "نام درآمد"
                    group_combo4.Header = "نام درآمد"
                    group_ril.Header = "مبلغ درآمد"


                End If

                ' Transfer mode. Both sides choose from the same four-account list. The payer name
                ' list is set by name_combo "sandogh" rather than by the current-user query used
                ' on the receiving side.
                If noe_enteghal = 2 Then '' جابجائی


                    combo_hesab_daryaft_konandeh.ItemsSource = databasetable("select 9 as id ,' صندوق ' as name union all select 0 as id ,' اشخاص' as name union all select 1 as id ,' بانک' as name  union all select 4 as id ,'تنخواه گردان' as name ").DefaultView
                    combo_hesab_parkhat_konandeh.ItemsSource = databasetable("select 9 as id ,' صندوق ' as name union all select 0 as id ,' اشخاص' as name union all select 1 as id ,' بانک' as name  union all select 4 as id ,'تنخواه گردان' as name ").DefaultView

                    combo_hesab_daryaft_konandeh.SelectedIndex = 0
                    combo_hesab_parkhat_konandeh.SelectedIndex = 0
                    combo_name_daryaft_konandeh.sql_data_String = "SELECT N'" & name_user & "' as name, " & id_user & " as id  "
                    combo_name_daryaft_konandeh.SelectedIndex = 0
                    combo_name_pardakht_konandeh.name_combo = "sandogh"
                    combo_name_pardakht_konandeh.SelectedIndex = 0
                    group_combo1.Header = "دریافت کننده توسط حساب"
                    group_combo2.Header = "نام دریافت کننده"
                    group_combo3.Header = "پرداخت شده از حساب"
                    group_combo4.Header = "نام پرداخت کننده"
                    group_ril.Header = "مبلغ جابجائی"

                End If
                ' grid_noe_tab is the tab of the row last loaded from the grid. When the user
                ' comes back to that tab and the grid has rows, the row is loaded again so the
                ' reset above does not leave the form blank.
                If noe_enteghal = grid_noe_tab And grid.VisibleRowCount > 0 Then
                    grid_SelectedItemChanged(Nothing, Nothing)

                End If

            Catch ex As Exception
            End Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves one entry. It checks permission and input, builds a description if none was typed, and
    ''' turns the mode and combo positions into account codes. It then runs the posting procedure,
    ''' runs the renumbering procedure and reloads the grid. button_eslah_Click and Enter in the
    ''' amount group reuse it.
    ''' </summary>
    Private Sub button_enteghal_Click(sender As Object, e As RoutedEventArgs) Handles button_enteghal.Click
        ' Permission depends on both the form Uid and the date being posted.
        If dasrasi_user.dasrasi_sabt_save(Uid, tarikh_persianDatePicker.text) = False Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return
        End If

        If combo_name_daryaft_konandeh.Text = "" Or combo_name_pardakht_konandeh.Text = "" Then
            payam_msgbox("نام خالی است")
            Return
        End If
        ' Position 0 of the receiving account list uses the one-row current-user name list in
        ' income and transfer modes. Reselecting index 0 makes sure that row is the chosen name.
        If combo_hesab_daryaft_konandeh.SelectedIndex = 0 Then
            If noe_enteghal = 1 Or noe_enteghal = 2 Then
                combo_name_daryaft_konandeh.SelectedIndex = 0
            End If
        End If
        If combo_hesab_parkhat_konandeh.SelectedIndex = 0 Then
            If noe_enteghal = 0 Or noe_enteghal = 3 Then
                combo_name_pardakht_konandeh.SelectedIndex = 0
            End If
        End If

        ' The same texts as sharh_saz, built only when the user left the description empty.
        If sharh_sanad.Text = "" Then

            If noe_enteghal = 0 Then
                sharh_sanad.Text = "پرداخت  " & RTrim(LTrim(combo_name_daryaft_konandeh.Text)) & " توسط " & RTrim(LTrim(combo_name_pardakht_konandeh.Text))

            End If
            If noe_enteghal = 1 Then
                sharh_sanad.Text = "دریافت  " & RTrim(LTrim(combo_name_pardakht_konandeh.Text)) & " توسط " & RTrim(LTrim(combo_name_daryaft_konandeh.Text))
            End If
            If noe_enteghal = 2 Then
                sharh_sanad.Text = "جابجائی حساب از  " & RTrim(LTrim(combo_name_pardakht_konandeh.Text)) & " به " & RTrim(LTrim(combo_name_daryaft_konandeh.Text))
            End If

        End If

        ' These two 3-character codes are concatenated into a single argument. For example, an
        ' expense paid from position 2 gives "500" & "241" = "500241". A transfer from position 2
        ' to position 0 gives "240" & "241" = "240241".
        Dim eshteraki_ As String = ""
        Dim diakte_ As String = ""
        If noe_enteghal = 0 Then
            eshteraki_ = "500"
            ' When the project-expense option is off and the selected tafzil id belongs to tepe 4,
            ' the expense code 555 replaces 500.
            If projeh_hazineh = False And tak_Data("SELECT count(id)  FROM tafzil where tepe=4 and id='" & combo_tafzil.value_combo.ToString & "'") > "0" Then eshteraki_ = "555"
            diakte_ = "240"
            ' Payer position to code: 0→240, 1→239, 2→241, 3→242. The same mapping is repeated in
            ' the income and transfer branches. Codes 240, 241 and 242 are the sanad_auto values
            ' that Loaded uses to find sandogh, bank and tankhah.
            If combo_hesab_parkhat_konandeh.SelectedIndex = 0 Then diakte_ = "240"
            If combo_hesab_parkhat_konandeh.SelectedIndex = 1 Then diakte_ = "239"
            If combo_hesab_parkhat_konandeh.SelectedIndex = 2 Then diakte_ = "241"
            If combo_hesab_parkhat_konandeh.SelectedIndex = 3 Then diakte_ = "242"


        End If
        ' Income puts the receiving account code first, followed by 600. It uses 666 instead under
        ' the same tepe-4 rule that applies to expenses.
        If noe_enteghal = 1 Then
            eshteraki_ = "240"
            diakte_ = "600"
            If projeh_hazineh = False And tak_Data("SELECT count(id)  FROM tafzil where tepe=4 and id='" & combo_tafzil2.value_combo.ToString & "'") > "0" Then diakte_ = "666"
            If combo_hesab_daryaft_konandeh.SelectedIndex = 0 Then eshteraki_ = "240"
            If combo_hesab_daryaft_konandeh.SelectedIndex = 1 Then eshteraki_ = "239"
            If combo_hesab_daryaft_konandeh.SelectedIndex = 2 Then eshteraki_ = "241"
            If combo_hesab_daryaft_konandeh.SelectedIndex = 3 Then eshteraki_ = "242"
        End If

        ' Transfer maps both sides through the position table, receiving code first and paying
        ' code second.
        If noe_enteghal = 2 Then

            eshteraki_ = "240"
            diakte_ = "240"
            If combo_hesab_daryaft_konandeh.SelectedIndex = 0 Then eshteraki_ = "240"
            If combo_hesab_daryaft_konandeh.SelectedIndex = 1 Then eshteraki_ = "239"
            If combo_hesab_daryaft_konandeh.SelectedIndex = 2 Then eshteraki_ = "241"
            If combo_hesab_daryaft_konandeh.SelectedIndex = 3 Then eshteraki_ = "242"

            If combo_hesab_parkhat_konandeh.SelectedIndex = 0 Then diakte_ = "240"
            If combo_hesab_parkhat_konandeh.SelectedIndex = 1 Then diakte_ = "239"
            If combo_hesab_parkhat_konandeh.SelectedIndex = 2 Then diakte_ = "241"
            If combo_hesab_parkhat_konandeh.SelectedIndex = 3 Then diakte_ = "242"
        End If

        ' The fiscal-year check runs after the description has been filled in. A rejected date
        ' therefore still leaves the generated text in the form.
        If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
            payam_msgbox("تاریخ در محدوده به  سال مالی " & sal_mali & " نیست ")
            Return
        End If

        If sharh_sanad.Text = "" Then Return

        ' Zero or negative amounts end the save silently, with no message.
        If mablagh_enteghal.EditValue <= 0 Then Return
        If tarikh_persianDatePicker.text < "0001/01/01" Then Return

        ' Carries the selected receiver id for the procedure call below.
        Dim moien As String = combo_name_daryaft_konandeh.value_combo.ToString
        ' tafzili stays 0 in transfer mode. In expense and income modes it comes from combo_tafzil
        ' or combo_tafzil2 and is converted from text to Integer.
        Dim tafzili As Integer = 0
        If noe_enteghal = 0 Then tafzili = combo_tafzil.value_combo.ToString
        If noe_enteghal = 1 Then tafzili = combo_tafzil2.value_combo.ToString

        ' A value_combo of "0" is treated as no name chosen, so the save stops with a message.
        If combo_name_daryaft_konandeh.value_combo.ToString = "0" Then
            payam_msgbox("نام دریافت کننده مشخص نمی باشد")
            Return
        End If

        If combo_name_pardakht_konandeh.value_combo.ToString = "0" Then
            payam_msgbox("نام پرداخت کننده مشخص نمی باشد")
            Return
        End If


        ' Arguments in order: the mode plus one (1 expense, 2 income, 3 transfer), 0, the combined
        ' account codes, the date, the receiver id, tafzili, the payer id, the amount, the
        ' description with quotes doubled, and the user id.
        takdata_execute_table.sqlExecute("exec dbo.enteghal_bank_va_sandogh '" & noe_enteghal + 1 & "','" & 0 & "','" & eshteraki_ & diakte_ & "','" & tarikh_persianDatePicker.text & "','" & moien & "','" & tafzili & "','" & combo_name_pardakht_konandeh.value_combo.ToString & "','" & mablagh_enteghal.EditValue.ToString & "','" & sharh_sanad.Text.Replace("'", "''") & "','" & id_user.ToString & "'")

        Dim shomare_1 As Integer = tak_Data("select isnull(max(shomareh),0) from hesab_asnad_auto where bayegani ='" & sal_mali & "'")

        ' The renumbering procedure runs after each insert, before the grid is reloaded.
        takdata_execute_table.sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")

        data_grid()

        ' Focus moves to a neutral element after saving.
        textblock_temp.Focus()

    End Sub

    ''' <summary>
    ''' Toggled by image_kol_record. True lists the whole fiscal year by passing an empty date;
    ''' false lists only the date in the picker.
    ''' </summary>
    Dim kol_record As Boolean
    ''' <summary>
    ''' Reloads the grid from the hazineh_daramad_sayer_daryafta table function. Users whose
    ''' noe_user is 3 or more see only rows whose modir_id equals their id. Lower values see every
    ''' row.
    ''' </summary>
    Private Sub data_grid()


        If kol_record = True Then
            If noe_user < 3 Then
                grid.ItemsSource = databasetable("select * from hazineh_daramad_sayer_daryafta ('" & sal_mali & "','')")
            Else
                grid.ItemsSource = databasetable("select * from hazineh_daramad_sayer_daryafta ('" & sal_mali & "','') where  (modir_id = '" & id_user & "')")
            End If
        Else
            If noe_user < 3 Then
                grid.ItemsSource = databasetable("select * from hazineh_daramad_sayer_daryafta ('" & sal_mali & "','" & tarikh_persianDatePicker.text & "')")
            Else
                grid.ItemsSource = databasetable("select * from hazineh_daramad_sayer_daryafta ('" & sal_mali & "','" & tarikh_persianDatePicker.text & "') where  (modir_id = '" & id_user & "')")
            End If
        End If

    End Sub

    ''' <summary>
    ''' In income and transfer modes, the receiving account position decides the name list. 0 is the
    ''' current user, 1 is name_combo ashkhas, 2 is bank, and 3 is ashkhas rows of noe 3 or 4. Each
    ''' list starts at its first row. In expense mode the names are left alone. The description is
    ''' rebuilt in every mode.
    ''' </summary>
    Private Sub combo_hesab_daryaft_konandeh_SelectedIndexChanged1(sender As Object, e As RoutedEventArgs) Handles combo_hesab_daryaft_konandeh.SelectedIndexChanged
        If noe_enteghal = 1 Or noe_enteghal = 2 Then
            If combo_hesab_daryaft_konandeh.SelectedIndex = 0 Then
                combo_name_daryaft_konandeh.sql_data_String = "SELECT N'" & name_user & "' as name, " & id_user & " as id  "
                combo_name_daryaft_konandeh.SelectedIndex = 0
            End If
            If combo_hesab_daryaft_konandeh.SelectedIndex = 1 Then
                combo_name_daryaft_konandeh.name_combo = "ashkhas"
                combo_name_daryaft_konandeh.SelectedIndex = 0
            End If
            If combo_hesab_daryaft_konandeh.SelectedIndex = 2 Then
                combo_name_daryaft_konandeh.name_combo = "bank"
                combo_name_daryaft_konandeh.SelectedIndex = 0
            End If
            If combo_hesab_daryaft_konandeh.SelectedIndex = 3 Then
                combo_name_daryaft_konandeh.sql_data_String = "SELECT  name,id FROM ashkhas  where noe in (3,4)"
                combo_name_daryaft_konandeh.SelectedIndex = 0
            End If
        End If
        sharh_saz()
    End Sub

    ''' <summary>
    ''' The description is cleared first and then rebuilt by sharh_saz at the end. Position 0 on the
    ''' paying side means the current user in expense mode but the sandogh list in transfer mode. In
    ''' income mode the payer names are not touched.
    ''' </summary>
    Private Sub combo_hesab_parkhat_konandeh_SelectedIndexChanged1(sender As Object, e As RoutedEventArgs) Handles combo_hesab_parkhat_konandeh.SelectedIndexChanged
        sharh_sanad.Text = ""
        If noe_enteghal = 0 Or noe_enteghal = 2 Or noe_enteghal = 3 Then
            If combo_hesab_parkhat_konandeh.SelectedIndex = 0 And (noe_enteghal = 0 Or noe_enteghal = 3) Then
                combo_name_pardakht_konandeh.sql_data_String = "SELECT N'" & name_user & "' as name, " & id_user & " as id  "
                combo_name_pardakht_konandeh.SelectedIndex = 0
            End If
            If combo_hesab_parkhat_konandeh.SelectedIndex = 0 And noe_enteghal = 2 Then
                combo_name_pardakht_konandeh.name_combo = "sandogh"
                combo_name_pardakht_konandeh.SelectedIndex = 0
            End If
            If combo_hesab_parkhat_konandeh.SelectedIndex = 1 Then
                combo_name_pardakht_konandeh.name_combo = "ashkhas"
                combo_name_pardakht_konandeh.SelectedIndex = 0
            End If
            If combo_hesab_parkhat_konandeh.SelectedIndex = 2 Then
                combo_name_pardakht_konandeh.name_combo = "bank"
                combo_name_pardakht_konandeh.SelectedIndex = 0
            End If
            If combo_hesab_parkhat_konandeh.SelectedIndex = 3 Then
                combo_name_pardakht_konandeh.sql_data_String = "SELECT  name,id FROM ashkhas  where noe in (3,4)"
                combo_name_pardakht_konandeh.SelectedIndex = 0
            End If
        End If
        sharh_saz()
    End Sub

    ''' <summary>
    ''' Each time the description box gains focus its text is regenerated from the current names,
    ''' replacing what was there.
    ''' </summary>
    Private Sub sharh_sanad_GotFocus(sender As Object, e As RoutedEventArgs) Handles sharh_sanad.GotFocus
        sharh_saz()
    End Sub

    ''' <summary>
    ''' Builds the description from the names currently shown. Expense reads "payment of receiver by
    ''' payer", income reads "receipt of payer by receiver", and transfer reads "from payer to
    ''' receiver". Mode 3 matches mode 0 apart from spacing. Any other mode leaves the text
    ''' unchanged.
    ''' </summary>
    Private Sub sharh_saz()
        If noe_enteghal = 0 Then
            sharh_sanad.Text = "پرداخت  " & RTrim(LTrim(combo_name_daryaft_konandeh.Text)) & " توسط " & RTrim(LTrim(combo_name_pardakht_konandeh.Text))
        End If
        If noe_enteghal = 1 Then
            sharh_sanad.Text = "دریافت  " & RTrim(LTrim(combo_name_pardakht_konandeh.Text)) & " توسط " & RTrim(LTrim(combo_name_daryaft_konandeh.Text))
        End If
        If noe_enteghal = 2 Then
            sharh_sanad.Text = "جابجائی حساب از  " & RTrim(LTrim(combo_name_pardakht_konandeh.Text)) & " به " & RTrim(LTrim(combo_name_daryaft_konandeh.Text))
        End If
        If noe_enteghal = 3 Then
            sharh_sanad.Text = "پرداخت    " & RTrim(LTrim(combo_name_daryaft_konandeh.Text)) & " توسط " & RTrim(LTrim(combo_name_pardakht_konandeh.Text))
        End If
    End Sub

    ''' <summary>
    ''' Read from options in Loaded. When it is False, a tepe-4 tafzil switches the codes to 555 or
    ''' 666 during save.
    ''' </summary>
    Dim projeh_hazineh As Boolean
    ''' <summary>
    ''' Account ids found through their sanad_auto codes in hesab_moi. grid_SelectedItemChanged
    ''' compares a row's moi_bed and moi_bes with these to pick the tab and the combo positions.
    ''' </summary>
    Dim bank, sandogh, besankaran, bedehkaran, hazineh, daramad, tankhah As String
    ''' <summary>
    ''' Runs once when the view loads. It reads configuration, looks up the account ids, fills the
    ''' two tafzil lists and loads the grid.
    ''' </summary>
    Private Sub daryaft_sayer_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        If tak_Data("SELECT top(1) id  FROM  dbo.hesab_moi  WHERE left(id,4)=1117 and moi_title like '%' +N'پروژه'+'%'") > "" Then
            projeh = True
        End If
        view.NavigationStyle = GridViewNavigationStyle.Cell
        ' Enter in the month box reloads the grid, but only when the date changed since the last
        ' such reload.
        AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        tarikh_persianDatePicker.mah_roz = True
        projeh_hazineh = tak_Data("SELECT TOP 1 isnull(projeh_hazineh,0)  FROM options")

        ' Each lookup takes the first matching row. If no account carries the code, the variable
        ' gets whatever tak_Data returns for an empty result.
        bank = tak_Data("SELECT TOP (1) id   FROM   dbo.hesab_moi  WHERE (sanad_auto = 241)")
        sandogh = tak_Data("SELECT TOP (1) id   FROM   dbo.hesab_moi  WHERE (sanad_auto = 240)")
        besankaran = tak_Data("SELECT TOP (1) id   FROM   dbo.hesab_moi  WHERE (sanad_auto = 339)")
        bedehkaran = tak_Data("SELECT TOP (1) id   FROM   dbo.hesab_moi  WHERE (sanad_auto = 23902)")
        hazineh = tak_Data("SELECT TOP (1) id   FROM   dbo.hesab_moi  WHERE (sanad_auto = 700)")
        daramad = tak_Data("SELECT TOP (1) id   FROM   dbo.hesab_moi  WHERE (sanad_auto = 629)")
        tankhah = tak_Data("SELECT TOP (1) id   FROM   dbo.hesab_moi  WHERE (sanad_auto = 242)")

        tarikh_persianDatePicker.Focus()
        ' The tafzil list is a union of four parts. It has a blank row with id 0, a general
        ' production row with id 3, production codes from tabdili_tolid for the fiscal year shown
        ' with kala id plus 777777, and tafzil rows of tepe 12, 4, 6 or 11 other than id 999.
        ' Names get a prefix that depends on noe or tepe.
        combo_tafzil.sql_data_String = "select name ,kod_tabdili as id from (select  0 as noe ,convert(nvarchar(16),0) as kod_tabdili,'' as name  union all select  1 as noe ,3,N'تولید - عمومی' as name  union all SELECT  derivedtbl_1.noe, kala.id+777777, CASE WHEN noe = 3 THEN N'تولید - گروه - ' + dbo.kala.name  ELSE N'تولید - مستقیم - '+ dbo.kala.name END AS name   FROM (SELECT 2 AS noe, kod_tabdili  FROM dbo.tabdili_tolid where bayegani ='" & sal_mali & "' GROUP BY kod_tabdili ) AS derivedtbl_1  LEFT OUTER JOIN  dbo.kala ON derivedtbl_1.kod_tabdili = dbo.kala.full_kod  union all select  tepe as noe  ,convert(nvarchar(16),id),case when tepe =4 then name when tepe=6 then N'تولید - گروه - '+name  when tepe=11 then N'مرکز - '+name   else N'سایر تفصیل - '+name end as name  from tafzil where tepe in (12,4,6,11) and id<>999) a "
        combo_tafzil.SelectedIndex = 0
        ' Both tafzil combos share one list: combo_tafzil is used for expenses and combo_tafzil2
        ' for income.
        combo_tafzil2.sql_data_String = combo_tafzil.sql_data_String
        combo_tafzil2.SelectedIndex = 0

        data_grid()

    End Sub

    ''' <summary>
    ''' Tab index recorded when a grid row was last loaded into the form. The tab handler uses it to
    ''' decide whether to load the row again.
    ''' </summary>
    Dim grid_noe_tab As Integer
    ''' <summary>
    ''' Deletes the current row's pair of lines after a permission check and a confirmation. It then
    ''' reloads the grid and copies the row's date, description and amount back into the form so the
    ''' entry can be typed again.
    ''' </summary>
    Private Sub button_hazf_enteghal_Click(sender As Object, e As RoutedEventArgs) Handles button_hazf_enteghal.Click

        Try
            ' With no current row the cast throws, and the catch ends the method, so Delete on an
            ' empty grid does nothing.
            If dasrasi_user.dasrasi_sabt_delete(Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("modir_id")) = False Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Return
            End If
        Catch ex As Exception
            Return
        End Try

        Try
            If msgbox_hazf(" آیا مایلید که سند جابجائی حذف شود ؟", 4, "حذف سند جابجائی") <> MsgBoxResult.Yes Then Return

            Dim tarikh_, sharh_, jam_ As Object
            tarikh_ = CType(grid.CurrentItem, DataRowView)("tarikh")
            sharh_ = CType(grid.CurrentItem, DataRowView)("sharh")
            jam_ = CType(grid.CurrentItem, DataRowView)("jam")

            ' Rows are expected to hold a debit line and a credit line with consecutive ids, the
            ' credit being the debit id plus one. Ids 1500 and 1501 pass as they are. Ids 1501 and
            ' 1501 become 1500 and 1501. Ids 1500 and 1503 stop with a message. If reading either
            ' id fails, both stay 0.
            Dim bed_1, bes_1 As Double
            Try
                bed_1 = CType(grid.CurrentItem, DataRowView)("id_bed")
                bes_1 = CType(grid.CurrentItem, DataRowView)("id_bes")

                If bed_1 + 1 <> bes_1 Then
                    If bed_1 = bes_1 Then
                        bed_1 = bed_1 - 1
                    Else

                        payam_msgbox("این رکورد اصلاح نشد ..مجددا اقدام کنید")
                        Return

                    End If

                End If
            Catch ex As Exception
            End Try


            ' The delete matches on the date, the row's number through shomareh_update, atf
            ' 6313999 and one of the two ids. Lines outside that pair are left in place.
            takdata_execute_table.sqlExecute("delete hesab_asnad_auto where tarikh ='" & CType(grid.CurrentItem, DataRowView)("tarikh") & "' and shomareh_update ='" & CType(grid.CurrentItem, DataRowView)("shomareh") & "' and atf=6313999 " _
                                             & "and (id =" & bed_1 & " or id=" & bes_1 & ")")

            data_grid()

            ' The form is filled from values read before the delete, because the grid has already
            ' been reloaded by this point.
            tarikh_persianDatePicker.text = tarikh_
            sharh_sanad.Text = sharh_
            mablagh_enteghal.Text = (jam_)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Windows virtual-key code for Tab, used by keybd_event below.
    ''' </summary>
    Const VK_TAB As Byte = 9
    ''' <summary>
    ''' Enter inside the input panel is turned into a Tab press followed by a release (flag 2 marks
    ''' key-up), so focus moves to the next field.
    ''' </summary>
    Private Sub group_vorod_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles group_vorod.PreviewKeyDown
        If e.Key = Key.Return Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub grid_KeyDown(sender As Object, e As KeyEventArgs) Handles grid.KeyDown

        ' Delete in the grid runs the same path as the delete button, including permission and
        ' confirmation.
        If e.Key = Key.Delete Then
            button_hazf_enteghal_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' A double-click on the description or amount column edits that value in place through an
    ''' input box. A double-click on any other column publishes the row's number and date and opens
    ''' the accounting document view.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try


            If grid.CurrentColumn.FieldName = "sharh" Or grid.CurrentColumn.FieldName = "jam" Then

                Try
                    If dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh").ToString, CType(grid.CurrentItem, DataRowView)("modir_id").ToString) = False Then
                        payam_msgbox("این امکان  برای شما تعریف نشده")
                        Return
                    End If
                Catch ex As Exception
                    Return
                End Try


                ' The same consecutive-id rule as in the delete handler decides which two lines
                ' get updated.
                Dim bed_, bes_ As Double
                Try
                    bed_ = CType(grid.CurrentItem, DataRowView)("id_bed")
                    bes_ = CType(grid.CurrentItem, DataRowView)("id_bes")

                    If bed_ + 1 <> bes_ Then
                        If bed_ = bes_ Then
                            bed_ = bed_ - 1
                        Else

                            payam_msgbox("این رکورد اصلاح نشد ..مجددا اقدام کنید")
                            Return


                        End If

                    End If
                Catch ex As Exception
                End Try

                If grid.CurrentColumn.FieldName = "sharh" Then
                    Dim msg_ As Object = inputbox_payam("شرح را وارد کنید ", "اصلاح شرح", CType(grid.CurrentItem, DataRowView)("sharh").ToString)
                    If msg_ > "" Then
                        ' The new description goes on both lines of the pair. Only atf 6313999
                        ' lines with those ids are changed.
                        takdata_execute_table.sqlExecute("update  hesab_asnad_auto set sharh=N'" & msg_.ToString.Replace("'", "''") & "' where  atf=6313999 and (id =" & bed_ & " or id=" & bes_ & ")")

                        ' The grid cell is updated directly rather than reloaded. Focus is then
                        ' moved down and back, and any exception from that move is ignored.
                        grid.SetCellValue(view.FocusedRowHandle, "sharh", msg_)
                        Try
                            view.MoveFocusedRow(view.FocusedRowHandle + 1)
                            view.MoveFocusedRow(view.FocusedRowHandle - 1)

                        Catch ex As Exception
                        End Try


                    End If
                    Return
                End If
                If grid.CurrentColumn.FieldName = "jam" Then

                    ' Multiplying by 1 turns the stored amount into a number before it is offered
                    ' as the input box default.
                    Dim msg_ As Object = inputbox_payam("مبلغ را وارد کنید ", "اصلاح مبلغ", CType(grid.CurrentItem, DataRowView)("jam") * 1)
                    If msg_ > "" Then
                        ' The amount is written as debit on the first line and as credit on the
                        ' second, so both sides keep the same value.
                        takdata_execute_table.sqlExecute("update  hesab_asnad_auto set debit='" & msg_.ToString.Replace("'", "''") & "' where  atf=6313999 and (id =" & bed_ & " )")
                        takdata_execute_table.sqlExecute("update  hesab_asnad_auto set credit='" & msg_.ToString.Replace("'", "''") & "' where  atf=6313999 and (id =" & bes_ & ")")
                        grid.SetCellValue(view.FocusedRowHandle, "jam", msg_)
                        Try
                            view.MoveFocusedRow(view.FocusedRowHandle + 1)
                            view.MoveFocusedRow(view.FocusedRowHandle - 1)

                        Catch ex As Exception
                        End Try


                    End If
                    Return
                End If
            End If

            ' The row's number and date are stored in shared variables before
            ' wind_nemoneh_box.Text is set.
            shomareh_sanad_namayesh = CType(grid.CurrentItem, DataRowView)("shomareh")
            shomareh_sanad_hesabdari = CType(grid.CurrentItem, DataRowView)("shomareh")
            tarikh_sanad_hesabdari = CType(grid.CurrentItem, DataRowView)("tarikh")
            wind_nemoneh_box.Text = "اسناد حسابداری"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Edits a row by deleting its pair of lines and saving the form again through
    ''' button_enteghal_Click. The form must show the row being edited, which
    ''' grid_SelectedItemChanged ensures before it enables this button.
    ''' </summary>
    Private Sub button_eslah_Click(sender As Object, e As RoutedEventArgs) Handles button_eslah.Click
        Try
            If dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh").ToString, CType(grid.CurrentItem, DataRowView)("modir_id").ToString) = False Then
                payam_msgbox("این امکان  برای شما تعریف نشده")
                Return
            End If
        Catch ex As Exception
            Return
        End Try
        If msgbox_hazf(" آیا مایلید که این سند اصلاح شود ؟", 4, "اصلاح سند") <> MsgBoxResult.Yes Then Return

        Dim tarikh_, shomareh_ As Object
        tarikh_ = CType(grid.CurrentItem, DataRowView)("tarikh")
        shomareh_ = CType(grid.CurrentItem, DataRowView)("shomareh")

        ' A value of "0" may mean the typed text matches no list row. Reselecting index 0 and
        ' comparing texts tells the cases apart: if the text changes, the name was not a real
        ' entry and the edit stops; if it stays the same, the first row is accepted.
        If combo_name_daryaft_konandeh.value_combo.ToString = "0" Then
            Dim temp_ As String = combo_name_daryaft_konandeh.Text
            combo_name_daryaft_konandeh.SelectedIndex = 0
            If temp_ <> combo_name_daryaft_konandeh.Text Then
                payam_msgbox("نام دریافت کننده مشخص نمی باشد")
                Return
            End If
        End If

        If combo_name_pardakht_konandeh.value_combo.ToString = "0" Then
            Dim temp_ As String = combo_name_pardakht_konandeh.Text
            combo_name_pardakht_konandeh.SelectedIndex = 0
            If temp_ <> combo_name_pardakht_konandeh.Text Then
                payam_msgbox("نام پرداخت کننده مشخص نمی باشد")
                Return
            End If
        End If


        Dim bed_, bes_ As Double
        Try
            bed_ = CType(grid.CurrentItem, DataRowView)("id_bed")
            bes_ = CType(grid.CurrentItem, DataRowView)("id_bes")

            If bed_ + 1 <> bes_ Then
                If bed_ = bes_ Then
                    bed_ = bed_ - 1
                Else

                    payam_msgbox("این رکورد اصلاح نشد ..مجددا اقدام کنید")
                    Return


                End If

            End If
        Catch ex As Exception
        End Try


        ' When sabt_mojaz fails, the save is attempted only so it can show its message, and the
        ' old lines are not deleted. Without this check the old record would be lost while the new
        ' save was rejected.
        If sabt_mojaz() = False Then
            button_enteghal_Click(Nothing, Nothing)
            Return
        End If

        takdata_execute_table.sqlExecute("delete hesab_asnad_auto where tarikh ='" & tarikh_ & "' and shomareh_update ='" & shomareh_ & "' and atf=6313999 " _
                        & "and (id =" & bed_ & " or id=" & bes_ & ")")



        ' The new entry is saved after the old pair has been deleted. A failure inside
        ' button_enteghal_Click at this point leaves the row removed.
        button_enteghal_Click(Nothing, Nothing)

        data_grid()

    End Sub

    ''' <summary>
    ''' Repeats the silent pre-checks of button_enteghal_Click: permission, non-empty names,
    ''' fiscal-year date, a positive amount and a minimum date text. It does not test for a "0" name
    ''' value or an empty description.
    ''' </summary>
    Private Function sabt_mojaz() As Boolean
        If dasrasi_user.dasrasi_sabt_save(Uid, tarikh_persianDatePicker.text) = False Then Return False
        If combo_name_daryaft_konandeh.Text = "" Or combo_name_pardakht_konandeh.Text = "" Then Return False
        If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then Return False
        If mablagh_enteghal.EditValue <= 0 Then Return False
        If tarikh_persianDatePicker.text < "0001/01/01" Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Leaving either name combo rebuilds the description so it follows the chosen names.
    ''' </summary>
    Private Sub combo_name_daryaft_konandeh_LostFocus(sender As Object, e As RoutedEventArgs) Handles combo_name_daryaft_konandeh.LostFocus
        sharh_saz()
    End Sub

    Private Sub combo_name_pardakht_konandeh_LostFocus(sender As Object, e As RoutedEventArgs) Handles combo_name_pardakht_konandeh.LostFocus
        sharh_saz()
    End Sub
    ''' <summary>
    ''' Loads the focused grid row back into the form. The row's accounts decide its mode. Expense
    ''' is chosen first, through the hazineh account or a tepe-4 tafzil against the sanad_auto 23902
    ''' account, or through a moi_bed starting with 1117. Income follows on the matching credit-side
    ''' rule. Anything else is treated as a transfer.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Dim tarikh_bed As String = ""
        Try
            If grid.VisibleRowCount = 0 Then Return
            tarikh_bed = grid.GetCellValue(view.FocusedRowHandle, "tarikh").ToString

            Dim shomareh_bed As Integer = grid.GetCellValue(view.FocusedRowHandle, "shomareh")

            Dim moi_bed As String = grid.GetCellValue(view.FocusedRowHandle, "moi_bed").ToString
            Dim tafzil_1_bed As String = grid.GetCellValue(view.FocusedRowHandle, "tafzil_1_bed").ToString
            Dim tafzil_2_bed As String = grid.GetCellValue(view.FocusedRowHandle, "tafzil_2_bed").ToString

            Dim moi_bes As String = grid.GetCellValue(view.FocusedRowHandle, "moi_bes").ToString
            Dim tafzil_1_bes As String = grid.GetCellValue(view.FocusedRowHandle, "tafzil_1_bes").ToString
            Dim tafzil_2_bes As String = grid.GetCellValue(view.FocusedRowHandle, "tafzil_2_bes").ToString
            ' VB's And binds tighter than Or. The condition is therefore "moi_bed is hazineh" OR
            ' (the tafzil is tepe 4 AND moi_bed is the account with sanad_auto 23902, or 1113001
            ' when none exists).
            If moi_bed = hazineh Or tak_Data("select isnull((select sum(1) from tafzil where tepe=4 and id='" & tafzil_2_bed & "'),0)") > 0 And moi_bed = tak_Data("select isnull((  select top(1) id as hhhh from dbo.hesab_moi where sanad_auto ='23902'),'1113001')") Then '' hazineh
                TabControl1.SelectedIndex = 0 '' hazineh

                ' This reverses the position-to-code mapping. Both debtor and creditor accounts
                ' map to position 1.
                If moi_bes = sandogh Then combo_hesab_parkhat_konandeh.SelectedIndex = 0
                If moi_bes = bedehkaran Or moi_bes = besankaran Then combo_hesab_parkhat_konandeh.SelectedIndex = 1
                If moi_bes = bank Then combo_hesab_parkhat_konandeh.SelectedIndex = 2
                If moi_bes = tankhah Then combo_hesab_parkhat_konandeh.SelectedIndex = 3
                combo_tafzil.value_combo = grid.GetCellValue(view.FocusedRowHandle, "tafzil_2_bed").ToString
                ' The payer handler rebinds the payer list and resets it to index 0, so it must
                ' run before value_combo is assigned below. Otherwise the loaded name would be
                ' overwritten.
                combo_hesab_parkhat_konandeh_SelectedIndexChanged1(Nothing, Nothing)

                combo_name_daryaft_konandeh.value_combo = grid.GetCellValue(view.FocusedRowHandle, "tafzil_1_bed").ToString
                combo_name_pardakht_konandeh.value_combo = grid.GetCellValue(view.FocusedRowHandle, "tafzil_1_bes").ToString

                sharh_sanad.Text = grid.GetCellValue(view.FocusedRowHandle, "sharh")

                mablagh_enteghal.EditValue = grid.GetCellValue(view.FocusedRowHandle, "jam")

                tarikh_persianDatePicker.text = tarikh_bed
                button_eslah.IsEnabled = True
                grid_noe_tab = TabControl1.SelectedIndex
                Return
            End If
            ' Debit accounts whose id begins with 1117 are also loaded as expenses. Here the
            ' tafzil columns are used the other way round: tafzil_1_bed fills combo_tafzil and
            ' tafzil_2_bed fills the receiver name.
            If Left(moi_bed, 4) = "1117" Then
                TabControl1.SelectedIndex = 0 '' hazineh

                If moi_bes = sandogh Then combo_hesab_parkhat_konandeh.SelectedIndex = 0
                If moi_bes = bedehkaran Or moi_bes = besankaran Then combo_hesab_parkhat_konandeh.SelectedIndex = 1
                If moi_bes = bank Then combo_hesab_parkhat_konandeh.SelectedIndex = 2
                If moi_bes = tankhah Then combo_hesab_parkhat_konandeh.SelectedIndex = 3
                combo_tafzil.value_combo = grid.GetCellValue(view.FocusedRowHandle, "tafzil_1_bed").ToString
                combo_hesab_parkhat_konandeh_SelectedIndexChanged1(Nothing, Nothing)

                combo_name_daryaft_konandeh.value_combo = grid.GetCellValue(view.FocusedRowHandle, "tafzil_2_bed").ToString
                combo_name_pardakht_konandeh.value_combo = grid.GetCellValue(view.FocusedRowHandle, "tafzil_1_bes").ToString

                sharh_sanad.Text = grid.GetCellValue(view.FocusedRowHandle, "sharh")

                mablagh_enteghal.EditValue = grid.GetCellValue(view.FocusedRowHandle, "jam")

                tarikh_persianDatePicker.text = tarikh_bed
                button_eslah.IsEnabled = True
                grid_noe_tab = TabControl1.SelectedIndex

                Return
            End If


            ' The income test is the debit-side expense test applied to the credit side: moi_bes
            ' against daramad, or a tepe-4 tafzil_2_bes against the sanad_auto 23902 account.
            If moi_bes = daramad Or tak_Data("select isnull((select sum(1) from tafzil where tepe=4 and id='" & tafzil_2_bes & "'),0)") > 0 And moi_bes = tak_Data("select isnull((  select top(1) id as hhhh from dbo.hesab_moi where sanad_auto ='23902'),'1113001')") Then '' daramad
                TabControl1.SelectedIndex = 1 'daramad
                If moi_bed = sandogh Then combo_hesab_daryaft_konandeh.SelectedIndex = 0
                If moi_bed = bedehkaran Or moi_bed = besankaran Then combo_hesab_daryaft_konandeh.SelectedIndex = 1
                If moi_bed = bank Then combo_hesab_daryaft_konandeh.SelectedIndex = 2
                If moi_bed = tankhah Then combo_hesab_daryaft_konandeh.SelectedIndex = 3
                combo_tafzil2.value_combo = grid.GetCellValue(view.FocusedRowHandle, "tafzil_2_bes").ToString
                combo_hesab_parkhat_konandeh_SelectedIndexChanged1(Nothing, Nothing)

                combo_name_daryaft_konandeh.value_combo = grid.GetCellValue(view.FocusedRowHandle, "tafzil_1_bed").ToString
                combo_name_pardakht_konandeh.value_combo = grid.GetCellValue(view.FocusedRowHandle, "tafzil_1_bes").ToString

                sharh_sanad.Text = grid.GetCellValue(view.FocusedRowHandle, "sharh")

                mablagh_enteghal.EditValue = grid.GetCellValue(view.FocusedRowHandle, "jam")

                tarikh_persianDatePicker.text = tarikh_bed
                button_eslah.IsEnabled = True
                grid_noe_tab = TabControl1.SelectedIndex
                Return
            End If


            ' Fallback for rows matching neither expense nor income: both account positions are
            ' restored and the row is treated as a transfer.
            TabControl1.SelectedIndex = 2

            If moi_bed = sandogh Then combo_hesab_daryaft_konandeh.SelectedIndex = 0
            If moi_bed = bedehkaran Or moi_bed = besankaran Then combo_hesab_daryaft_konandeh.SelectedIndex = 1
            If moi_bed = bank Then combo_hesab_daryaft_konandeh.SelectedIndex = 2
            If moi_bed = tankhah Then combo_hesab_daryaft_konandeh.SelectedIndex = 3


            If moi_bes = sandogh Then combo_hesab_parkhat_konandeh.SelectedIndex = 0
            If moi_bes = bedehkaran Or moi_bes = besankaran Then combo_hesab_parkhat_konandeh.SelectedIndex = 1
            If moi_bes = bank Then combo_hesab_parkhat_konandeh.SelectedIndex = 2
            If moi_bes = tankhah Then combo_hesab_parkhat_konandeh.SelectedIndex = 3

            combo_hesab_parkhat_konandeh_SelectedIndexChanged1(Nothing, Nothing)
            combo_name_daryaft_konandeh.value_combo = grid.GetCellValue(view.FocusedRowHandle, "tafzil_1_bed").ToString
            combo_name_pardakht_konandeh.value_combo = grid.GetCellValue(view.FocusedRowHandle, "tafzil_1_bes").ToString


            sharh_sanad.Text = grid.GetCellValue(view.FocusedRowHandle, "sharh")

            mablagh_enteghal.EditValue = grid.GetCellValue(view.FocusedRowHandle, "jam")
        Catch ex As Exception
        End Try

        ' This runs after the transfer branch and after any exception caught above. The edit
        ' button is enabled even if some fields could not be read.
        tarikh_persianDatePicker.text = tarikh_bed
        button_eslah.IsEnabled = True
        grid_noe_tab = TabControl1.SelectedIndex

    End Sub

    ''' <summary>
    ''' The date of the last reload started by Enter. Other reload paths do not update it.
    ''' </summary>
    Dim old_tarikh As String
    ''' <summary>
    ''' Attached to the month box's KeyDown in Loaded, since the picker exposes that box only
    ''' through t_mah.
    ''' </summary>
    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            If old_tarikh = tarikh_persianDatePicker.text Then
                Return
            End If
            data_grid()
            old_tarikh = tarikh_persianDatePicker.text

        End If
    End Sub
    Private Sub ghbli_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles ghbli.MouseDown
        Try
            Dim sanadad As New Class_date
            ' Class_date.date_add shifts the picker's date by one day backwards, and the grid is
            ' reloaded for the new date.
            tarikh_persianDatePicker.text = sanadad.date_add(tarikh_persianDatePicker.text, -1)
            data_grid()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub badi_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles badi.MouseDown
        Try
            Dim sanadad As New Class_date
            ' Same as the previous-day handler, one day forward.
            tarikh_persianDatePicker.text = sanadad.date_add(tarikh_persianDatePicker.text, 1)
            data_grid()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub namayesh_daftar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub

    ''' <summary>
    ''' Replaces this view's content with the tafzili form. The current content is kept in
    ''' my_Content, and the form's exit image restores it through namayesh_menu_asli.
    ''' </summary>
    Private Sub namayesh_tafzili_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_tafzili.MouseDown
        my_Content = Me.Content
        Dim tefzili_wind As New tafzili_form
        AddHandler tefzili_wind.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Me.Content = tefzili_wind

    End Sub

    ''' <summary>
    ''' Holds the content saved by the last form that was opened, so only one nested form can be
    ''' returned from at a time.
    ''' </summary>
    Dim my_Content As Object
    Private Sub namayesh_menu_asli()
        ' Content is cleared before the saved content is assigned again.
        Me.Content = Nothing
        Me.Content = my_Content
    End Sub

    Private Sub namayesh_ashkhas_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_ashkhas.MouseDown
        my_Content = Me.Content
        Dim ashkhas_wind As New ashkhas_form
        AddHandler ashkhas_wind.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Me.Content = ashkhas_wind
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Prints the grid with a title and the picker's date as header text. The date is printed
        ' even when the whole year is listed.
        printgrid(grid, "سایر دریافت ها و پرداخت ها ", " تاریخ :  " & tarikh_persianDatePicker.text)
    End Sub

    Private Sub namayesh_daryaft_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_daryaft.MouseDown
        my_Content = Me.Content
        Dim daryaft_wind As New daryaft_form

        AddHandler daryaft_wind.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Me.Content = daryaft_wind

    End Sub

    Private Sub namayesh_pardakht_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_pardakht.MouseDown
        my_Content = Me.Content
        Dim pardakht_wind As New pardakht_form
        AddHandler pardakht_wind.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Me.Content = pardakht_wind
    End Sub

    Private Sub buton_tarikh_Click(sender As Object, e As RoutedEventArgs) Handles buton_tarikh.Click
        Try
            data_grid()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Starts a value-added-tax entry for the current row. Only rows whose debit line is the
    ''' hazineh account or whose credit line is the daramad account are accepted. Lines whose
    ''' id_other is 21 or 22 are excluded when those accounts are read.
    ''' </summary>
    Private Sub image_daraei_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_daraei.MouseDown

        Dim moi_bed, moi_bes As String

        Try
            If dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh").ToString, CType(grid.CurrentItem, DataRowView)("modir_id").ToString) = False Then
                payam_msgbox("این امکان  برای شما تعریف نشده")
                Return
            End If
        Catch ex As Exception
            Return
        End Try

        moi_bed = tak_Data("select moi_id from hesab_asnad_auto where tarikh ='" & CType(grid.CurrentItem, DataRowView)("tarikh") & "' and shomareh_update ='" & CType(grid.CurrentItem, DataRowView)("shomareh") & "' and debit>0 and  id_other not in (21,22)  and atf=6313999")
        moi_bes = tak_Data("select moi_id from hesab_asnad_auto where tarikh ='" & CType(grid.CurrentItem, DataRowView)("tarikh") & "' and shomareh_update ='" & CType(grid.CurrentItem, DataRowView)("shomareh") & "' and credit>0  and  id_other not in (21,22) and atf=6313999")
        If moi_bed = hazineh Or moi_bes = daramad Then
        Else
            payam_msgbox("فقط پرداخت های هزینه و یا دریافت های درآمد مشمول ارزش افزوده می شود ")
            Return
        End If

        ' nooe_ is set to 1 here, so the ghardad_pardakht_form branch below is the one that runs.
        Dim nooe_ As Object = 1


        If nooe_ = 0 Then
            Dim Arzesh_Afzodeh_replace_ = New arzesh_afzodeh_replace
            AddHandler Arzesh_Afzodeh_replace_.Unloaded, AddressOf wind_close
            If moi_bed = hazineh Then
                Arzesh_Afzodeh_replace_.id_sanad = tak_Data("select id from  hesab_asnad_auto where debit>0 and tarikh ='" & CType(grid.CurrentItem, DataRowView)("tarikh") & "' and shomareh_update ='" & CType(grid.CurrentItem, DataRowView)("shomareh") & "' and atf=6313999 " _
                                                         & " and id_other not in (21,22)")
                Arzesh_Afzodeh_replace_.noe = 1
            End If

            If moi_bes = daramad Then
                Arzesh_Afzodeh_replace_.id_sanad = tak_Data("select id from  hesab_asnad_auto where credit >0 and tarikh ='" & CType(grid.CurrentItem, DataRowView)("tarikh") & "' and shomareh_update ='" & CType(grid.CurrentItem, DataRowView)("shomareh") & "' and atf=6313999 " _
                                                         & " and id_other not in (21,22)")
                Arzesh_Afzodeh_replace_.noe = 2
            End If
            ' The person id comes from tafzil_2 of the line whose id_other is 21 or 22, the lines
            ' excluded above.
            Arzesh_Afzodeh_replace_.id_ashkhas = num(tak_Data("select tafzil_2 from  hesab_asnad_auto where  tarikh ='" & CType(grid.CurrentItem, DataRowView)("tarikh") & "' and shomareh_update ='" & CType(grid.CurrentItem, DataRowView)("shomareh") & "' and atf=6313999 " _
                                                      & " and id_other  in (21,22)"))
            Arzesh_Afzodeh_replace_.ril = CType(grid.CurrentItem, DataRowView)("jam")
            Arzesh_Afzodeh_replace_.tarikh = tarikh_persianDatePicker.text
            Arzesh_Afzodeh_replace_.sharh_pardakht = CType(grid.CurrentItem, DataRowView)("sharh")
            Arzesh_Afzodeh_replace_.ril_ghardad = (mablagh_enteghal.EditValue)
            Arzesh_Afzodeh_replace_.Show()
        End If

        If nooe_ = 1 Then
            Try
                ' The gross amount of the row is the starting point for the net figure.
                Dim maloo_ As Double = CType(grid.CurrentItem, DataRowView)("jam")
                Dim ghardad_pardakht_form_ = New ghardad_pardakht_form
                Dim daraei_maliat_ As Double = tak_Data("select  isnull(daraei_maliat,0.06) FROM options")
                Dim daraei_avarez_ As Double = tak_Data("select  isnull(daraei_avarez,0.3) FROM options")
                ' The net amount is gross × 100 ÷ (100 + tax×100 + levy×100). With the fallback
                ' rates 0.06 and 0.3 the divisor is 136, so a gross of 13600 gives 10000. The
                ' fallbacks apply only when the options column is null.
                ghardad_pardakht_form_.ril_na_khales = round_adad((maloo_) / ((100 + (daraei_maliat_ * 100) + (daraei_avarez_ * 100))) * 100)
                ghardad_pardakht_form_.tarikhpardakht = tarikh_persianDatePicker.text
                ghardad_pardakht_form_.sharh_pardakht = CType(grid.CurrentItem, DataRowView)("sharh")
                Dim NewIsoWind_ As New Win_Nemoneh
                ' The contract-payment form is shown inside a new Win_Nemoneh host through
                ' user_control.
                NewIsoWind_.user_control = ghardad_pardakht_form_
            Catch ex As Exception
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Switches between listing the whole fiscal year and listing only the current date, then
    ''' reloads.
    ''' </summary>
    Private Sub image_kol_record_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_kol_record.MouseDown
        kol_record = Not kol_record
        data_grid()
    End Sub

    ''' <summary>
    ''' Reloads the grid; attached to the Unloaded event of the replacement form window.
    ''' </summary>
    Private Sub wind_close()
        data_grid()
    End Sub

    ''' <summary>
    ''' Enter in the amount group saves the entry directly.
    ''' </summary>
    Private Sub group_ril_KeyDown(sender As Object, e As KeyEventArgs) Handles group_ril.KeyDown
        If e.Key = Key.Return Then
            button_enteghal_Click(Nothing, Nothing)
        End If
    End Sub
End Class
