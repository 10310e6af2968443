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

        Try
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
            ril = num(tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where bayegani='" & sal_mali & "' and  tarikh_frosh ='" + Replace(tarikh_persianDatePicker.text, "'", "''") + "'  and frosh_shomareh_factor ='" + Replace(shomareh.Text, "'", "''") + "'  and   noe_frosh in (3,9)  "))
            ril_daryaft_shod = num(tak_Data("select isnull(sum(ril),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" + Replace(tarikh_persianDatePicker.text, "'", "''") + "' and shomareh_frosh ='" + Replace(shomareh.Text, "'", "''") + "'"))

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
            Dim kod As String = tak_Data("select top(1) full_kod from kala where name=N'" & Replace(combokalatext, "'", "''") & "'")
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
                Dim name_tab As String = tak_Data("select top(1) isnull(name_tab,'') from kala_fehrest where tab=" & CInt(t.Tag))
                t.titr = If(name_tab > "", name_tab, "بخش " & t.Tag.ToString)
                If t.radio_1.IsChecked <> True Then t.lab_color1.Content = rang
            Catch ex As Exception
            End Try
        Next
    End Sub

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
            For Each row As DataRow In databasetable("select kod_kala from kala_fehrest where tab=" & tab & " and isnull(kod_kala,'')<>'' order by radif").Rows
                Dim kala As New frosh_restoran_kala
                kala.kodanbar = kod_anbar
                kala.kodkala = row(0).ToString
                Try
                    kala.mandeh_mojodi.value_dravirix = tak_Data(" select dbo.darsad_frosh_rozaneh('" & Replace(kala.kodkala, "'", "''") & "','" & Replace(kod_anbar, "'", "''") & "','" & sal_mali & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "',  0, 0)")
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

            sqlExecute("delete  frosh where bayegani='" & sal_mali & "' and  tarikh_frosh='" + Replace(tarikh_persianDatePicker.text, "'", "''") + "' and  frosh_shomareh_factor='" + Replace(shomareh.Text, "'", "''") + "' and noe_frosh =3 and kod_kala=(SELECT TOP(1) full_kod FROM kala where Name Like N'%تخفیف%')")
            Dim tedad_kol As Double = num(tak_Data("select sum(arzesh_kol) from   frosh where bayegani='" & sal_mali & "' and  tarikh_frosh='" + Replace(tarikh_persianDatePicker.text, "'", "''") + "' and  frosh_shomareh_factor='" + Replace(shomareh.Text, "'", "''") + "' and noe_frosh =3 and left (kod_kala,3)<>'999'"))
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
    Private Sub barcode_KeyDown_NOSTACK(sender As Object, e As MouseButtonEventArgs)
        Dim kala_jadid As New kala_jadid_data With {.name_kala = old_string, .form_frosh = Me}
        kala_jadid.tarif_kala()
        namayesh_stackkol()
    End Sub

    Private Sub yel(sender As Object, e As RoutedEventArgs)
        namayesh_stackkol()
    End Sub

    Private Sub ya(sender As Object, e As RoutedEventArgs)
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

End Class
