Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

''' <summary>
''' Members of the restaurant sales screen that the other pieces call: messages, the invoice
''' total, the item tabs, discounts, the item code of the current item and the handlers the
''' child screens and the item buttons come back to.
''' </summary>
Partial Public Class frosh_restoran
    Inherits System.Windows.Controls.UserControl

    Public Event exit_karbar_Event As exit_karbar_EventEventHandler
    Public Event payamevent As payameventEventHandler

    Dim ok_sanad As Boolean
    Dim tedad_fi_active As Boolean
    Dim barkod_tedad_vazn As Boolean
    Dim text_barcode_not_Focus As Boolean
    Dim wifi As Boolean
    Dim _groh As String = ""
    Dim old_string As String = ""
    Dim kod_kala_kart As String = ""
    Dim old_value2 As Object
    Dim satr2 As Integer

    Private Sub frosh_restoran_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        matn_payan_poz = read_Write_IniFile("main", "matnprint", "نرم افزار حسابداری شریک", False)
        n_poz = read_Write_IniFile("frosh", "poz_noe", 0, False)
        port_com = read_Write_IniFile("frosh", "port_keshavarzi", "com2", False)
        port_keshavarzi.Text = port_com
        Select Case n_poz
            Case 1 : melat_poz_service.IsChecked = True
            Case 2 : melat_poz_com.IsChecked = True
            Case 3 : melat_poz_tcpip.IsChecked = True
            Case 4 : keshavarzi_poz.IsChecked = True
            Case Else : not_poz.IsChecked = True
        End Select
        image_wifa_on.Visibility = If(wifi, Visibility.Visible, Visibility.Collapsed)
        image_wifa_off.Visibility = If(wifi, Visibility.Collapsed, Visibility.Visible)
        namayesh_barkod_tedad()

        Try
            RemoveHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
            RemoveHandler sabt.checbax1.Checked, AddressOf sabt_Checked
            RemoveHandler sabt.checbax1.Click, AddressOf sabt_Click
            AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Click, AddressOf sabt_Click
            dasrasi_sabt_save_ok = dasrasi_user.dasrasi_sabt_save(Uid, tarikh_roz)
            comboashkhas.add_item = True
            combo_daryaft.sql_data_String = "select N'دریافت نقدی توسط صندوق' as name,0 as id  union all SELECT name,id  FROM tafzil_hesab  where tepe =1"
            combo_daryaft.value_combo = 0
            combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
            tedad.Mask = "n0"

            fehrest_name()
            entekhab_tab(1)
            If shomareh_factor_frosh > "" Then
                faktor_moshakhas()
            ElseIf noe_namayesh = 0 Then
                factorjadid()
            Else
                akharin_faktor()
            End If
        Catch ex As Exception
        End Try
        text_barcode.Focus()
    End Sub

#Region "payam"
    ''' <summary>
    ''' Hands the message to the main window's banner through payamevent (noe 1 shows red there).
    ''' When no window listens, the message shows in label_payam2.
    ''' </summary>
    Public Sub payam(ByVal msg As String, Optional ByVal title As String = "", Optional ByVal noe As Integer = 0)
        payam_welrarel = msg
        payam_welrarel_noe = noe
        If payameventEvent IsNot Nothing Then
            RaiseEvent payamevent()
            Exit Sub
        End If
        If msg > "" Then play_error()
        label_payam2.Foreground = New SolidColorBrush(If(noe = 1, Colors.Red, Colors.Green))
        label_payam2.Content = msg
    End Sub
#End Region

#Region "update_poz_ril"
    ''' <summary>
    ''' Refreshes the invoice total, the unpaid balance and the receipt button, as frosh_form does.
    ''' </summary>
    Private Sub update_poz_ril()
        Try
            Dim ril, ril_daryaft_shod As Double
            ril = num(tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where bayegani=@bayegani and  tarikh_frosh =@tarikh  and frosh_shomareh_factor =@shomareh  and   noe_frosh in (3,9)  ",
                               New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text)))
            ril_daryaft_shod = num(tak_Data("select isnull(sum(ril),0) from daryaft where  bayegani=@bayegani and tarikh=@tarikh and shomareh_frosh =@shomareh",
                                            New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text)))

            mandeh_jam.EditValue = ril
            mandeh_pardakht_nashodeh.EditValue = ril - ril_daryaft_shod
            If ril - ril_daryaft_shod = 0 And ril_daryaft_shod > 0 Then
                stac_daryaft.ToolTip = "تمام وجه یا قسمتی از وجه این فاکتور قبلا دریافت شده "
                combo_daryaft.IsEnabled = False
                button_daryaft.Content = "برگشت دریافتی"
            Else
                combo_daryaft.IsEnabled = True
                stac_daryaft.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"
                button_daryaft.Content = "دریافت شد"
            End If
            daryaft_shod.IsChecked = (ril_daryaft_shod > 0 And ril - ril_daryaft_shod >= 0)
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "fehrest"
    ''' <summary>
    ''' Item code of the item now chosen (combokalatext holds its name); also kept in
    ''' combokalaEditValue, which save_insert stores.
    ''' </summary>
    Private Function combokala_EditValue() As String
        combokalaEditValue = "0"
        If combokalatext > "" Then
            Dim kod As String = tak_Data("select top(1) full_kod from kala where name=@name", New SqlParameter("@name", combokalatext))
            If kod > "" Then combokalaEditValue = kod
        End If
        Return combokalaEditValue
    End Function

    Private Function tab_ha() As frosh_restoran_item_tab()
        Return {tab_1, tab_2, tab_3, tab_4, tab_5, tab_6, tab_9, tab_10, tab_12, tab_13}
    End Function

    ''' <summary>Tab titles from kala_fehrest and the tab colour from the ini file.</summary>
    Private Sub fehrest_name()
        Dim rang As String = read_Write_IniFile("main_frosh", "color", "#FF0080FF", False)
        For Each t As frosh_restoran_item_tab In tab_ha()
            Try
                t.titr = name_bakhsh(CInt(t.Tag))
                If t.radio_1.IsChecked <> True Then t.lab_color1.Content = rang
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The name of section (kala_fehrest tab) tab, or "بخش" and its number when it has none.
    ''' </summary>
    Private Function name_bakhsh(ByVal tab As Integer) As String
        Dim name_tab As String = tak_Data("select top(1) isnull(name_tab,'') from kala_fehrest where tab=@tab", New SqlParameter("@tab", tab))
        Return If(name_tab > "", name_tab, "بخش " & tab)
    End Function

    ''' <summary>
    ''' Fills LayoutControl_1 with the items of the chosen tab (list_shomareh for tab 12). A tap
    ''' sells the item, or removes it from the tab while chek_hazf_kala is ticked.
    ''' </summary>
    Private Sub fehrest_kala()
        Try
            Dim tab As Integer = index_tab
            If index_tab = 12 And Val(list_shomareh) > 0 Then tab = CInt(Val(list_shomareh))
            LayoutControl_1.Children.Clear()
            Dim kod_anbar As String = Convert.ToString(combo_noe_anbar.SelectedValue)
            For Each row As DataRow In databasetable("select kod_kala from kala_fehrest where tab=@tab and isnull(kod_kala,'')<>'' order by radif", New SqlParameter("@tab", tab)).Rows
                Dim kala As New frosh_restoran_kala
                kala.kodanbar = kod_anbar
                kala.kodkala = row(0).ToString
                Try
                    kala.mandeh_mojodi.value_dravirix = tak_Data(" select dbo.darsad_frosh_rozaneh(@kod_kala,@kod_anbar,@bayegani,@tarikh,  0, 0)",
                                                                 New SqlParameter("@kod_kala", kala.kodkala), New SqlParameter("@kod_anbar", kod_anbar),
                                                                 New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh_persianDatePicker.text))
                Catch ex As Exception
                End Try
                Dim click As New kala_restoran_click With {.kala = kala, .form = Me}
                AddHandler kala.MouseDown, Sub(s As Object, ev As MouseButtonEventArgs)
                                               If chek_hazf_kala.IsChecked = True Then
                                                   hazf_kala(s, ev)
                                               Else
                                                   click.entekhab_kala()
                                               End If
                                           End Sub
                LayoutControl_1.Children.Add(kala)
            Next
            list_box_data_ok = True
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "takhfif"
    Private Sub stac_takhfif_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs)
        If grid.VisibleRowCount < 1 Then Exit Sub
        If sabt.ischecked = True Then
            payam_msgbox("این فاکتور ثبت شده است")
            Exit Sub
        End If
        Dim border As Border = TryCast(e.Source, Border)
        If border IsNot Nothing Then takhfif_ejra(border.Name)
    End Sub

    ''' <summary>
    ''' takhfif1..3 add one discount line of the preset percent (ini "takhfif") of the invoice;
    ''' takhfif4 edits the presets. As in frosh_form.
    ''' </summary>
    Private Sub takhfif_ejra(ByVal noe As String)
        Try
            If Not dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString, CType(grid.CurrentItem, DataRowView)("kod_anbardar").ToString) Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        Try
            If noe = "takhfif4" Then
                Dim takhfif1, takhfif2, takhfif3 As String
                takhfif1 = inputbox_payam("تعیین درصد تخفیف برای آیتم اول", "میزان درصد تخفیف را با عدد صحیح وارد کنید   ", read_Write_IniFile("takhfif", "takhfif1", "5", False))
                takhfif2 = inputbox_payam("تعیین درصد تخفیف برای آیتم دوم", "میزان درصد تخفیف را با عدد صحیح وارد کنید   ", read_Write_IniFile("takhfif", "takhfif2", "10", False))
                takhfif3 = inputbox_payam("تعیین درصد تخفیف برای آیتم سوم", "میزان درصد تخفیف را با عدد صحیح وارد کنید   ", read_Write_IniFile("takhfif", "takhfif3", "15", False))
                read_Write_IniFile("takhfif", "takhfif1", takhfif1, True)
                read_Write_IniFile("takhfif", "takhfif2", takhfif2, True)
                read_Write_IniFile("takhfif", "takhfif3", takhfif3, True)
                Exit Sub
            End If

            sqlExecute("delete  frosh where bayegani=@bayegani and  tarikh_frosh=@tarikh and  frosh_shomareh_factor=@shomareh and noe_frosh =3 and kod_kala=(SELECT TOP(1) full_kod FROM kala where Name Like N'%تخفیف%')",
                       New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text))
            Dim tedad_kol As Double = num(tak_Data("select sum(arzesh_kol) from   frosh where bayegani=@bayegani and  tarikh_frosh=@tarikh and  frosh_shomareh_factor=@shomareh and noe_frosh =3 and left (kod_kala,3)<>'999'",
                                                   New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text)))
            combokalatext = tak_Data("SELECT TOP(1) name FROM kala where Name Like N'%تخفیف%'")

            Dim takhfif As String = ""
            tedad.EditValue = 1
            If noe = "takhfif1" Then takhfif = read_Write_IniFile("takhfif", "takhfif1", "5", False)
            If noe = "takhfif2" Then takhfif = read_Write_IniFile("takhfif", "takhfif2", "10", False)
            If noe = "takhfif3" Then takhfif = read_Write_IniFile("takhfif", "takhfif3", "15", False)
            If takhfif = "" Or tedad_kol = 0 Then
                grid_update()
                Exit Sub
            End If

            sharh_kala_dar_in_kharid.Text = "تخفیف " + takhfif + "%"
            fi.EditValue = -(Convert.ToInt64(takhfif) * (tedad_kol / 100))
            save_insert()
            update_poz_ril()
            payam("تخفیف " + takhfif + " %  برای این فاکتور در نظر گرفته شد ", "", 1)
            text_barcode.Focus()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "barcode"
    ''' <summary>
    ''' Enter sends the box to barcode_KeyDown: "3/1234" is three of barcode 1234, a number is a
    ''' barcode (an empty box takes the first item of the search list), other text is searched
    ''' by name. Text typed without Enter is searched as it changes.
    ''' </summary>
    Private Sub text_barcode_KeyUp(sender As Object, e As KeyEventArgs)
        Dim matn As String = Trim(text_barcode.Text)
        If e.Key = Key.Enter Then
            old_string = ""
            If InStr(matn, "/") > 1 AndAlso IsNumeric(Mid(matn, 1, InStr(matn, "/") - 1)) Then
                barcode_KeyDown("", Mid(matn, InStr(matn, "/") + 1), CDbl(Mid(matn, 1, InStr(matn, "/") - 1)), False)
            ElseIf matn = "" Or IsNumeric(matn) Then
                barcode_KeyDown("", matn, 1, matn = "" And stack_joze.Visibility = Visibility.Visible)
            Else
                barcode_KeyDown(matn, "", 0, False)
            End If
            Exit Sub
        End If
        If Len(matn) > 1 And Not IsNumeric(matn) And InStr(matn, "/") = 0 And matn <> old_string Then
            old_string = matn
            barcode_KeyDown(matn, "", 0, False)
        End If
    End Sub

    ''' <summary>An item of the search list: sold as a label tap is.</summary>
    Private Sub preview_mouse_down_kala(sender As Object, e As MouseButtonEventArgs)
        Dim valed As New label_kala_click With {.label_kala = CType(sender, label_text), .form = Me}
        Dim entekhab As New label_kala_click.entekhab With {.label_kala = valed.label_kala, .valed = valed}
        entekhab.entekhab_kala()
        text_barcode.Focus()
    End Sub

    ''' <summary>"+کالای جدید" in an empty search list: define the searched name as a new item.</summary>
    Private Sub tarif_kala_jadid(sender As Object, e As MouseButtonEventArgs)
        Dim kala_jadid As New kala_jadid_data With {.name_kala = old_string, .form_frosh = Me}
        kala_jadid.tarif_kala()
        namayesh_stackkol()
    End Sub

    Private Sub bazgasht_jostejo(sender As Object, e As RoutedEventArgs)
        namayesh_stackkol()
    End Sub

    Private Sub bazgasht_jostejo_har_20(sender As Object, e As RoutedEventArgs)
        namayesh_stackkol()
    End Sub
#End Region

#Region "child screens"
    Private Sub avaldoreh_ezafat_kosorat_onOKEvent()
        grid_update()
        update_poz_ril()
        text_barcode.Focus()
    End Sub

    Private Sub eslah_kharid_frosh_onOKEvent()
        Dim focus As New grid_focus With {.radif = satr2, .form = Me}
        focus.focus_radif()
        update_poz_ril()
    End Sub

    ''' <summary>Back from the item card: the screen's own content returns.</summary>
    Private Sub imageexitcart(sender As Object, e As MouseButtonEventArgs)
        Me.Content = Manager
        text_barcode.Focus()
    End Sub

    ''' <summary>Back from the receipts screen opened by daryaftshod.</summary>
    Private Sub exit_form(sender As Object, e As RoutedEventArgs)
        Me.Content = If(_Content, Manager)
        _Content = Nothing
        update_poz_ril()
        text_barcode.Focus()
    End Sub
#End Region

#Region "settings"
    Private Sub chek_tedad_fi_active_Checked(sender As Object, e As RoutedEventArgs)
        tedad_fi_active = (chek_tedad_fi_active.IsChecked = True)
    End Sub

    Private Sub chek_control_max_kharid_Checked(sender As Object, e As RoutedEventArgs)
        control_max_kharid = (chek_control_max_kharid.IsChecked = True)
    End Sub

    Private Sub image_wifa_MouseDown(sender As Object, e As MouseButtonEventArgs)
        wifi = Not wifi
        image_wifa_on.Visibility = If(wifi, Visibility.Visible, Visibility.Collapsed)
        image_wifa_off.Visibility = If(wifi, Visibility.Collapsed, Visibility.Visible)
        text_barcode.Focus()
    End Sub

    ''' <summary>
    ''' A card-reader choice (Tag 0 none, 1 Mellat service, 2 Mellat COM, 3 Mellat TCP/IP,
    ''' 4 Keshavarzi) is kept in the ini file; the unpaid balance of the invoice shown then goes
    ''' to the chosen reader.
    ''' </summary>
    Private Sub poz_Click(sender As Object, e As RoutedEventArgs)
        n_poz = CInt(CType(sender, RadioButton).Tag)
        If port_keshavarzi.Text > "" Then port_com = port_keshavarzi.Text
        read_Write_IniFile("frosh", "poz_noe", n_poz.ToString, True)
        read_Write_IniFile("frosh", "port_keshavarzi", port_com, True)
        If num(mandeh_pardakht_nashodeh.EditValue) > 0 Then ersal_be_poz()
    End Sub

    Private Sub image_karbar_exit_MouseDown(sender As Object, e As MouseButtonEventArgs)
        popup_exit_karbar.IsOpen = True
    End Sub

    Private Sub button_cancel_sandogh_Click(sender As Object, e As RoutedEventArgs)
        popup_exit_karbar.IsOpen = False
        text_barcode.Focus()
    End Sub

    ''' <summary>The user leaves the till: the main window shows its menu and asks for a login.</summary>
    Private Sub button_tahvil_sandogh_Click(sender As Object, e As RoutedEventArgs)
        popup_exit_karbar.IsOpen = False
        RaiseEvent exit_karbar_Event()
    End Sub
#End Region

#Region "list_factor"
    ''' <summary>
    ''' The invoices of the date shown, in this fiscal year, each as a tile with its number,
    ''' customer and total; a tap opens that invoice (factor_item_data.factor_item_MouseDown).
    ''' </summary>
    Private Sub list_factor_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles list_factor.MouseDown
        Dim tarikh As String = tarikh_persianDatePicker.text
        If tarikh < "1300/01/01" Then tarikh = tarikh_roz
        Dim rows As DataRowCollection
        Try
            rows = databasetable("SELECT f.frosh_shomareh_factor, MAX(ISNULL(a.name, N'')), SUM(ISNULL(f.arzesh_kol, 0)) FROM frosh f LEFT OUTER JOIN ashkhas a ON f.kod_kharidar = a.id " _
                                 & " WHERE f.bayegani=@bayegani AND f.tarikh_frosh=@tarikh AND NOT f.noe_frosh IN (7,8,333) AND NOT ISNULL(f.noe_ashkhas,0) = 71 " _
                                 & " GROUP BY f.frosh_shomareh_factor ORDER BY f.frosh_shomareh_factor",
                                 New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", If(tarikh, ""))).Rows
        Catch ex As Exception
            payam(ex.Message, "", 1)
            Exit Sub
        End Try
        If rows.Count = 0 Then
            payam("در تاریخ " & tarikh & " فاکتوری ثبت نشده است", "", 1)
            text_barcode.Focus()
            Exit Sub
        End If

        Dim data As New entekhab_factor_data With {.form_frosh = Me}
        Dim panel As New WrapPanel With {.Margin = New Thickness(4)}
        For Each row As DataRow In rows
            Dim item As New entekhab_factor_data.factor_item_data With {.shomareh = row(0).ToString, .tarikh = tarikh, .parent_data = data}
            Dim tile As New Label With {
                .Content = "فاکتور " & item.shomareh & vbCrLf & row(1).ToString & vbCrLf & format_number(num(row(2))),
                .Width = 160, .Height = 80, .Margin = New Thickness(3),
                .BorderBrush = Brushes.Gray, .BorderThickness = New Thickness(1),
                .Background = If(item.shomareh = shomareh.Text, Brushes.LightPink, Brushes.White),
                .Cursor = Cursors.Hand}
            AddHandler tile.MouseDown, AddressOf item.factor_item_MouseDown
            panel.Children.Add(tile)
        Next
        data.panjereh = New Window With {
            .Title = "فاکتورهای فروش " & tarikh,
            .Content = New ScrollViewer With {.Content = panel, .VerticalScrollBarVisibility = ScrollBarVisibility.Auto},
            .Width = 720, .Height = 520,
            .FlowDirection = FlowDirection.RightToLeft,
            .WindowStartupLocation = WindowStartupLocation.CenterScreen}
        data.panjereh.ShowDialog()
        text_barcode.Focus()
    End Sub
#End Region

#Region "shomareh va tarikh"
    ''' <summary>
    ''' Moves the invoice shown to another number and date: shomareh_tarikh_chang asks for them and
    ''' its okEvent runs tarikh_shomareh_data.taghir_tarikh_shomareh once (the dialog raises it
    ''' again when it unloads).
    ''' </summary>
    Private Sub label_shomareh_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles label_shomareh.MouseDoubleClick, label_tarikh.MouseDoubleClick
        Try
            If grid.VisibleRowCount = 0 Then Exit Sub
            If sabt.ischecked Then
                msgbox1("برای تغییر شماره و تاریخ فاکتور بایستی از ثبت خارج شود", "", 0)
                Exit Sub
            End If
            Dim satr As DataRowView = CType(grid.CurrentItem, DataRowView)
            If Not dasrasi_user.dasrasi_sabt_eslah(Uid, satr("tarikh_frosh").ToString, satr("kod_anbardar").ToString) Then
                payam_msgbox("امکان اصلاح در این تاریخ برای شما تعریف نشده")
                Exit Sub
            End If
            If msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", 4, "تغییر شماره و تاریخ فاکتور") <> 6 Then Exit Sub

            Dim data As New tarikh_shomareh_data With {.form_frosh = Me, .shomareh_old = shomareh.Text, .tarikh_old = tarikh_persianDatePicker.text}
            Dim win As New shomareh_tarikh_chang
            win.shomareh = CInt(num(shomareh.Text))
            win.tarikh = tarikh_persianDatePicker.text
            data.form_tagheer = win
            Dim ok As shomareh_tarikh_chang.okEventEventHandler = Nothing
            ok = Sub()
                     RemoveHandler win.okEvent, ok
                     data.taghir_tarikh_shomareh()
                 End Sub
            AddHandler win.okEvent, ok
            win.ShowDialog()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>The number box selects its text, so a typed number replaces it (Enter then opens it).</summary>
    Private Sub shomareh_GotFocus(sender As Object, e As RoutedEventArgs) Handles shomareh.GotFocus
        shomareh.SelectAll()
    End Sub
#End Region

#Region "tasvieh nashodeh"
    Dim menu_tasvieh_nashodeh As Boolean

    ''' <summary>
    ''' Shows or hides, in the side panel, the sales invoices of this fiscal year not fully
    ''' received, with their customer, items and balance; as frosh_form does.
    ''' </summary>
    Private Sub image_tasvieh_nashodeh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_tasvieh_nashodeh.MouseDown
        menu_tasvieh_nashodeh = Not menu_tasvieh_nashodeh
        LayoutControl_tasvieh_nashodeh.Children.Clear()
        If Not menu_tasvieh_nashodeh Then
            LayoutControl_tasvieh_nashodeh.Visibility = Visibility.Hidden
            tasvieh.IsActive = False
            text_barcode.Focus()
            Exit Sub
        End If
        Try
            Dim table As DataRowCollection = databasetable("SELECT dbo.frosh.tarikh_frosh AS tarikh, dbo.frosh.frosh_shomareh_factor AS shomareh, dbo.ashkhas.name, SUM(dbo.frosh.arzesh_kol) - ISNULL(MAX(daryaft.ril), 0) AS mandeh  " _
                                                            + "FROM  dbo.frosh LEFT OUTER JOIN  dbo.ashkhas ON dbo.frosh.kod_kharidar = dbo.ashkhas.id " _
                                                            + "LEFT OUTER JOIN (SELECT        tarikh, shomareh_frosh, bayegani, SUM(ISNULL(ril, 0)) AS ril " _
                                                            + " FROM            dbo.daryaft AS daryaft_1 " _
                                                            + " GROUP BY tarikh, shomareh_frosh, bayegani " _
                                                            + " HAVING (bayegani = @bayegani)) AS daryaft " _
                                                            + "ON dbo.frosh.frosh_shomareh_factor = daryaft.shomareh_frosh AND dbo.frosh.tarikh_frosh = daryaft.tarikh " _
                                                            + "GROUP BY dbo.frosh.tarikh_frosh, dbo.frosh.kod_kharidar, dbo.frosh.bayegani, dbo.frosh.frosh_shomareh_factor, dbo.ashkhas.name " _
                                                            + "HAVING (MIN(dbo.ashkhas.noe) = 0) AND (dbo.frosh.bayegani = @bayegani)  AND (SUM(dbo.frosh.arzesh_kol) - ISNULL(MAX(daryaft.ril), 0) <> 0) " _
                                                            + "ORDER BY tarikh DESC, shomareh DESC",
                                                            New SqlParameter("@bayegani", CStr(sal_mali))).Rows
            For Each row As DataRow In table
                Dim tarikh_t As String = row(0).ToString
                Dim shomareh_t As String = row(1).ToString
                Dim text_kol As String = ""
                For Each kala As DataRow In databasetable("SELECT dbo.kala.name as kala , dbo.frosh.tedad AS tedad  " _
                                   + "FROM  dbo.frosh LEFT OUTER JOIN  dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod  " _
                                   + "WHERE (dbo.frosh.tarikh_frosh = @tarikh) AND (dbo.frosh.bayegani = @bayegani) " _
                                   + "AND (dbo.frosh.frosh_shomareh_factor = @shomareh)",
                                   New SqlParameter("@tarikh", tarikh_t), New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@shomareh", shomareh_t)).Rows
                    text_kol += kala(0).ToString & "[" & format_number(num(kala(1))) & "]"
                Next
                Dim factor As New frosh_tasvieh_nashodeh(tarikh_t, shomareh_t, row(2).ToString, text_kol, row(3).ToString)
                AddHandler factor.PreviewMouseDown, AddressOf tasvieh_nashodeh_PreviewMouseDown
                LayoutControl_tasvieh_nashodeh.Children.Add(factor)
            Next
        Catch ex As Exception
            payam(ex.Message, "", 1)
        End Try
        LayoutControl_tasvieh_nashodeh.Visibility = Visibility.Visible
        tasvieh.IsActive = True
    End Sub

    ''' <summary>An unsettled invoice tapped in the list: the list closes and that invoice is shown.</summary>
    Private Sub tasvieh_nashodeh_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Dim factor As frosh_tasvieh_nashodeh = CType(sender, frosh_tasvieh_nashodeh)
            menu_tasvieh_nashodeh = False
            shomareh_factor_frosh = factor.shomareh
            tarikh_factor_frosh = factor.tarikh
            LayoutControl_tasvieh_nashodeh.Children.Clear()
            LayoutControl_tasvieh_nashodeh.Visibility = Visibility.Hidden
            tasvieh.IsActive = False
            faktor_moshakhas()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "top bar"
    ''' <summary>The customer's notes (yaddasht) open for the customer of this invoice.</summary>
    Private Sub image_yaddasht_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_yaddasht.MouseDown
        name_hesab_daftar = comboashkhas.Text
        Dim yad As New yaddasht
    End Sub

    ''' <summary>This user's cash box summary for the invoice date (dbo.gozaresh_sandogh).</summary>
    Private Sub image_sandogh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_sandogh.MouseDown
        payam_msgbox("    " & tak_Data("select dbo.gozaresh_sandogh(@bayegani,@tarikh,@karbar,0)",
                                      New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@karbar", CStr(id_user))).ToString)
    End Sub

    ''' <summary>Returns the invoice: frosh_bargashti records the goods back and pays the customer.</summary>
    Private Sub image_bargasht_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_bargasht.MouseDown
        If grid.VisibleRowCount = 0 Then Exit Sub
        If msgbox_hazf(" آیا مایلید که این فاکتور برگشت داده شود و وجه مربوطه به خریدار نقدا پرداخت شود ؟ ", 4, "برگشت کالا") = 6 Then
            Dim bargasht As New frosh_bargashti
            bargasht.shomareh = shomareh.Text
            bargasht.tarikh = tarikh_persianDatePicker.text
            bargasht.Show()
        End If
    End Sub

    ''' <summary>
    ''' Other costs and notes of this sale (form_frosh_kharid_sayer): its popup gets the invoice
    ''' total, computed as update_poz_ril does.
    ''' </summary>
    Private Sub form_frosh_kharid_sayer1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles form_frosh_kharid_sayer1.MouseDown
        If grid.VisibleRowCount < 1 Or form_frosh_kharid_sayer1.popup_open = True Then Exit Sub
        Dim mandeh As Double = num(tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where bayegani=@bayegani and noe_frosh in (3,9) and  tarikh_frosh =@tarikh  and frosh_shomareh_factor =@shomareh",
                                            New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text)))
        form_frosh_kharid_sayer1.ril_sanad = mandeh
        form_frosh_kharid_sayer1.shomareh_sanad = shomareh.Text
        form_frosh_kharid_sayer1.popup_open = True
    End Sub

    ''' <summary>
    ''' The title reloads the screen: tab names, the items of the tab and the invoice shown, so
    ''' changes made at another till appear.
    ''' </summary>
    Private Sub titl_bala_frosh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles titl_bala_frosh.MouseDown
        fehrest_name()
        fehrest_kala()
        tarikh_shomareh_old = ""
        namayesh_factor()
    End Sub

    ''' <summary>
    ''' A tap on the message line clears it; the message that offers to make an ordinary customer
    ''' a special one does that first, as in frosh_form.
    ''' </summary>
    Private Sub label_payam2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_payam2.MouseDown
        Try
            If Convert.ToString(label_payam2.Content) = "کلیک جهت تغییر مشتری عادی به مشتری ویژه " Then
                If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                    payam_msgbox("امکان تغییر برای مشتریان متفرقه  نمی باشد")
                ElseIf msgbox_eslah(" آیا مایلید این خریدار  از مشتریان عادی به مشتریان ویژه تغییر داده شود ؟    ", 4, "تغییر نوع خریدار") = 6 Then
                    sqlExecute("update ashkhas set noe=1 where id=@id", New SqlParameter("@id", comboashkhas.value_combo))
                End If
            End If
        Catch ex As Exception
        End Try
        label_payam2.Content = ""
        text_barcode.Focus()
    End Sub

    ''' <summary>
    ''' The till hand-over popup: this user's cash balance today (cash receipts less cash payments,
    ''' as dbo.gozaresh_sandogh counts them; a receipt without kod_sandoghdar counts for its
    ''' receiver, as daryaftshod records cash) and the users who can take the till.
    ''' </summary>
    Private Sub popup_exit_karbar_Opened(sender As Object, e As EventArgs) Handles popup_exit_karbar.Opened
        Try
            Dim mojodi As Double = num(tak_Data("select isnull((select sum(isnull(ril,0)) from daryaft where convert(nvarchar(10),bayegani)=@bayegani and isnull(nullif(tarikh_ghabz_daryaft,N''),tarikh)=@tarikh and noe_daryaft in (1,4) and convert(nvarchar(50),isnull(kod_sandoghdar,kod_daryaf_konandeh))=@karbar),0)" _
                                                & " - isnull((select sum(isnull(mablagh,0)) from pardakht where convert(nvarchar(10),bayegani)=@bayegani and tarikh=@tarikh and isnull(noe_pardakht,0)<>2 and convert(nvarchar(50),kod_sandoghdar)=@karbar),0)",
                                                New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", If(tarikh_roz, "")), New SqlParameter("@karbar", CStr(id_user))))
            text_mojodi_sandogh.EditValue = format_number(mojodi)
            combo_sandoghdar.name_combo = "sandogh"
        Catch ex As Exception
            payam(ex.Message, "", 1)
        End Try
    End Sub
#End Region

#Region "kharidar"
    Dim kharidar_dar_taghir As Boolean

    ''' <summary>The customer box selects its text, so a typed name replaces the one shown.</summary>
    Private Sub comboashkhas_GotFocus(sender As Object, e As RoutedEventArgs) Handles comboashkhas.GotFocus
        comboashkhas.SelectAll()
    End Sub

    ''' <summary>
    ''' Leaving the customer box shows the customer's address and mobile; when the invoice on screen
    ''' has another customer, the change is asked and applied to the whole invoice as save_insert
    ''' does (not when money was already received or the invoice is registered).
    ''' </summary>
    Private Sub comboashkhas_LostFocus(sender As Object, e As RoutedEventArgs) Handles comboashkhas.LostFocus
        If comboashkhas.IsKeyboardFocusWithin Or kharidar_dar_taghir Then Exit Sub
        If comboashkhas.value_combo = "0" Then Exit Sub
        kharidar_dar_taghir = True
        Try
            Dim kod As String = comboashkhas.value_combo
            labeladdress.Content = tak_Data("select address from ashkhas where id=@id", New SqlParameter("@id", kod))
            labelmobile.Content = tak_Data("select mobile_1 from ashkhas where id=@id", New SqlParameter("@id", kod))

            Dim satr As DataRowView = TryCast(grid.CurrentItem, DataRowView)
            If grid.VisibleRowCount = 0 Or satr Is Nothing Then Exit Sub
            If comboashkhas.value_combo = satr("kod_kharidar").ToString Then Exit Sub
            If sabt.ischecked Then
                payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                comboashkhas.Text = satr("kharidar_name").ToString
                Exit Sub
            End If
            If msgbox_eslah(" آیا مایلید نام خریدار  از   " & satr("kharidar_name").ToString & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", 4, "تغییر نام خریدار") <> 6 Then
                comboashkhas.Text = satr("kharidar_name").ToString
                Exit Sub
            End If
            If num(tak_Data("select isnull(sum(1),0) from daryaft where  bayegani=@bayegani and tarikh=@tarikh and shomareh_frosh =@shomareh",
                            New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text))) > 0 Then
                payam_msgbox("از این مشتری  وجه دریافت شده است , برای تغییر نام بایستی  ابتدا  وجوه  دریافتی  برگشت شود")
                comboashkhas.Text = satr("kharidar_name").ToString
                Exit Sub
            End If
            sqlExecute("update frosh set kod_kharidar =@kod where bayegani=@bayegani and tarikh_frosh =@tarikh and  frosh_shomareh_factor  = @shomareh  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    ",
                       New SqlParameter("@kod", kod), New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", Convert.ToInt32(shomareh.Text)))
            payam_msgbox("  نام خریدار  از   " & satr("kharidar_name").ToString & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")
            name_hesab_daftar = comboashkhas.Text
            kode_hesab_daftar = comboashkhas.value_combo
            grid_update()
        Catch ex As Exception
        Finally
            kharidar_dar_taghir = False
        End Try
    End Sub
#End Region

#Region "barcode box"
    ''' <summary>The barcode image puts the cursor back in the barcode box, ready for a scan.</summary>
    Private Sub image_barkod_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_barkod.MouseDown
        text_barcode_not_Focus = False
        text_barcode.Focus()
    End Sub

    ''' <summary>A double click empties the barcode box and brings the item tiles back.</summary>
    Private Sub text_barcode_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles text_barcode.MouseDoubleClick
        text_barcode.Text = ""
        old_string = ""
        namayesh_stackkol()
    End Sub

    ''' <summary>label_barkod_tedad follows the text: the quantity the next scan will take.</summary>
    Private Sub text_barcode_SelectionChanged(sender As Object, e As RoutedEventArgs) Handles text_barcode.SelectionChanged
        namayesh_barkod_tedad()
    End Sub

    ''' <summary>
    ''' Switches barkod_tedad_vazn: when on, "3/1234" adds three (or 3 kg) of barcode 1234 and a
    ''' number is not searched by name; when off, every scan adds one.
    ''' </summary>
    Private Sub label_barkod_tedad_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles label_barkod_tedad.MouseDoubleClick
        barkod_tedad_vazn = Not barkod_tedad_vazn
        namayesh_barkod_tedad()
        text_barcode.Focus()
    End Sub

    ''' <summary>
    ''' Shows the quantity barcode_KeyDown will use: 1 unless barkod_tedad_vazn is on and the box
    ''' starts with "n/".
    ''' </summary>
    Private Sub namayesh_barkod_tedad()
        If Not barkod_tedad_vazn Then
            label_barkod_tedad.Content = "تعداد : 1"
            Exit Sub
        End If
        Dim matn As String = Trim(text_barcode.Text)
        Dim tedad_matn As String = "1"
        If InStr(matn, "/") > 1 AndAlso IsNumeric(Mid(matn, 1, InStr(matn, "/") - 1)) Then tedad_matn = Mid(matn, 1, InStr(matn, "/") - 1)
        label_barkod_tedad.Content = "تعداد/وزن : " & tedad_matn
    End Sub

    ''' <summary>
    ''' The item label opens the new-item form (kala_new) for the text in the barcode box: a number
    ''' as the barcode, other text as the name; the item defined becomes the current item.
    ''' </summary>
    Private Sub group_lookup_kala_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles group_lookup_kala.MouseDoubleClick
        Dim matn As String = Trim(text_barcode.Text)
        public_name_kala = ""
        Dim kala As New kala_new(" کالای جدید را اضافه کنید ", If(IsNumeric(matn), "", matn), If(IsNumeric(matn), matn, ""))
        If public_name_kala > "" Then combokalatext = public_name_kala
        text_barcode.Text = ""
        old_string = ""
        text_barcode.Focus()
    End Sub
#End Region

End Class
