Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports System.Windows
Imports System.Windows.Controls
Imports System.Collections.Generic
Imports DevExpress.Xpf
Imports System.Windows.Media.Animation
Imports System.Management
Imports System.Printing
Imports System.Text
Imports System.Windows.Xps
Imports System.Windows.Documents
Partial Public Class frosh_restoran
    Inherits UserControl

    Private Sub barcode_KeyDown(ByVal jostejokalaasli As String, kod_kala_asli As String, tedad_entekhab As Double, select_avalin_kala As Boolean)

        If jostejokalaasli = "" And kod_kala_asli = "" And tedad_entekhab = 0 And Not select_avalin_kala Then Exit Sub
        If Not barkod_tedad_vazn Then tedad_entekhab = 1
        tedad.EditValue = tedad_entekhab
        If text_barcode_not_Focus Then
            text_barcode_not_Focus = False
            payam("بارکد خوان در محل خودش نبود , دوباره بارکد کالا را بخوانید", "", 1)
            text_barcode.Focus()
            Exit Sub
        End If
        If kod_kala_asli = "/" Then
            payam("کد کالا صحیح نیست , دوباره بارکد کالا را بخوانید", "", 1)
            Exit Sub
        End If
        Select Case jostejokalaasli
            Case ""
                combokala_barkod_Text = ""

                ok_sanad = False
                Try
                    noe_barcode = 0

                    If daryaft_shod.IsChecked = True Then
                        factorjadid()
                    End If
                    If sabt.ischecked Then
                        module_payamha.payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد") : Exit Sub
                    End If
                    Dim tedad_entekhab2 As Double = 1
                    If (select_avalin_kala Or (kod_kala_asli = "" And tedad_entekhab > 1)) And stack_joze.Visibility = Windows.Visibility.Visible Then
                        If stack_groh_riz.Children.Count > 1 Then
                            If grid.VisibleRowCount = 0 Then
                                daryaft_shod.IsChecked = False
                            End If
                            If daryaft_shod.IsChecked = True Then
                                factorjadid()
                            End If

                            Dim vazn22 As Object = CType(stack_groh_riz.Children(1), Global.ObroTo.label_text).Tag
                            Dim CODE_kHAM22 As Object = Me.combo_noe_anbar.SelectedValue
                            'dr isin bayd deghat shavad ke code kala tekrari 'vojod ndarad
                            combokalatext = takdata_execute_table.tak_Data(" select top(1) name from kala where full_kod='" & matn_sql(vazn22) & "'")
                            Dim fi As Double = fi_frosh_barcode_jadid(vazn22, kod_kala_asli, comboashkhas.value_combo)

                            tedad.EditValue = tedad_entekhab
                            Me.fi.EditValue = round_adad(fi)
                            If tedad_entekhab = 0 Then : tedad_entekhab = 1 : tedad.EditValue = 1 : End If
                            If combokalatext = "سایر اقلام" Then : Me.fi.EditValue = 0 : tedad_entekhab = 0 : End If
                            If tedad_entekhab = 0 Or Me.fi.EditValue = 0 Or tedad_fi_active = True Then
                                Dim hazfgardash As Integer = 0
                                If Me.fi.EditValue <> 0 Then hazfgardash = 1
                                If tedad_fi_active Then hazfgardash = 0
                                Dim ghimat As New ObroTo.ghimat_form(combokala_EditValue, tedad.EditValue, Me.fi.EditValue, hazfgardash)
                                If ghimat.meghdar = 0 Then Exit Sub
                                tedad.EditValue = ghimat.meghdar
                                tedad_entekhab = tedad.EditValue
                                Me.fi.EditValue = ghimat.fi
                            End If


                            arzesh.Text = (Me.tedad.EditValue * Me.fi.EditValue)

                            If sabt.ischecked Then
                                module_payamha.payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد") : Exit Sub
                            End If
                            save_insert()
                            update_poz_ril()
                            text_barcode.Focus()
                            Exit Sub
                        End If

                    End If
                    If tedad_entekhab > 1 And kod_kala_asli > "" And Len(kod_kala_asli) > 2 Then
                        Try
                            Dim barcode_text As String = kod_kala_asli

                            If Len(barcode_text) > 10 Then barcode_text = Replace(barcode_text, "/", "")
                            Dim t As Double = tedad_entekhab
                            noe_barcode = 0
                            combokala_barkod_Text = takdata_execute_table.tak_Data("SELECT top(1) name FROM  dbo.kala_search() " & _
                                                       " where  full_kod  like  N'%" & matn_sql(barcode_text) & "%' or    barcode  like  N'%" & matn_sql(barcode_text) & "%'   ")
                            tedad.EditValue = System.Convert.ToDouble(t.ToString)

                            noe_trazo = 0

                            If t > 9999999 Then payam("تعداد را کنترل کنید") : Exit Sub
                            If combokala_barkod_Text > "" Then combokalatext = combokala_barkod_Text

                            Dim fi_kala As Double = fi_frosh_barcode_jadid(combokala_EditValue, kod_kala_asli, comboashkhas.value_combo)
                            fi.EditValue = round_adad(fi_kala)

                            If combokala_barkod_Text > "" Then
                                save_insert()
                            Else
                                payam("بارکد این کالا برای سیستم تعریف نشده ")
                            End If
                            update_poz_ril()
                            text_barcode.Focus()
                        Catch ex As Exception
                            payam(ex.Message)
                        End Try
                        Exit Sub
                    Else
                        payam_barcode.Content = kod_kala_asli

                        Select Case kod_kala_asli

                            Case "5555551" 'takhfif
                                takhfif_ejra("takhfif1")
                            Case "5555552" 'takhfif
                                takhfif_ejra("takhfif2")
                            Case "5555553" 'takhfif
                                takhfif_ejra("takhfif3")
                            Case "6666661"
                                combo_daryaft.SelectedIndex = 0 : button_daryaft_Click(Nothing, Nothing)
                            Case "6666662"
                                combo_daryaft.SelectedIndex = 1 : button_daryaft_Click(Nothing, Nothing)
                            Case "6666663"
                                combo_daryaft.SelectedIndex = 2 : button_daryaft_Click(Nothing, Nothing)

                            Case "6666664"
                                combo_daryaft.SelectedIndex = 3 : button_daryaft_Click(Nothing, Nothing)
                            Case "6666665"
                                combo_daryaft.SelectedIndex = 4 : button_daryaft_Click(Nothing, Nothing)
                            Case Else

                                If Len(kod_kala_asli) = 18 And Left(kod_kala_asli, 2) = "29" Then 'Kio

                                    Dim trazo As String = Mid(kod_kala_asli, 3, 3)
                                    Dim factor As String = Mid(kod_kala_asli, 6, 4)
                                    Dim jam As Double = Mid(kod_kala_asli, 10, 7)
                                    ' 29 + scale(3) + invoice(4) + total(7) + count(2) = 18 digits, the count two digits as in Paaz below
                                    Dim tedad_trazo As Integer = Mid(kod_kala_asli, 17, 2)
                                    Dim ds2 As List(Of DataRow) = takdata_execute_table.databasetable("select   id, ghorfeh, trazo, factor, code, name, vazn, fi, ril, jam, time, isnull(id_frosh,0) as id_frosh from trazo " & _
                                                             "where trazo=" & CLng(trazo) & " and factor=" & CLng(factor) & " and  isnull(id_frosh,0) =0 and  jam =" & jam).Select.ToList
                                    If ds2.Count <> tedad_trazo Then payam("تعداد مندرج در بارکد با تعداد ذخیره شده در کامپیوتر مغایرت دارد")
                                    For Each row As DataRow In ds2
                                        Dim code_madanies As String = row.ItemArray(4).ToString
                                        tedad_entekhab2 = row.ItemArray(6).ToString
                                        Dim kol_jam As Double = row.ItemArray(8).ToString
                                        Dim fi_ja As Double = row.ItemArray(7).ToString
                                        Dim kod_id As Integer = row.ItemArray(0).ToString
                                        noe_trazo = row.ItemArray(2).ToString

                                        Dim id_frosh1 As Integer = row.ItemArray(11).ToString
                                        If id_frosh1 = 0 Then
                                            If daryaft_shod.IsChecked = True Then
                                                factorjadid()
                                            End If
                                        End If
                                        Me.combokala_barkod_Text = takdata_execute_table.tak_Data("SELECT top(1) name FROM  dbo.kala_search() " & _
                                                           " where  full_kod  like  N'%" & matn_sql(code_madanies) & "%' or    barcode  like  N'%" & matn_sql(code_madanies) & "%'   ")
                                        If tedad_entekhab2 > 9999999 Then payam("تعداد را کنترل کنید") : Exit Sub
                                        If code_madanies = "0" Then payam("کد کالا ندارد") : Exit Sub

                                        tedad.EditValue = tedad_entekhab2

                                        combokalatext = combokala_barkod_Text
                                        Dim fi_full As Double = takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" & matn_sql(combokala_EditValue) & "')")
                                        If kol_jam > 0 And (((fi_ja - fi_full) / (fi_ja / 100) > 35) Or ((fi_ja - fi_full) / (fi_ja / 100) < -35)) Then
                                            payam("مبلغ فروش ترازو با مبلغ پیش فرض بیش از 35 درصد مغایرت دارد")
                                        End If

                                        fi.EditValue = fi_ja

                                        If id_frosh1 = 0 Then

                                            If combokala_barkod_Text > "" Then
                                                If save_insert() Then
                                                    Dim id_rad_shode As Integer = takdata_execute_table.tak_Data("select max(isnull(id,0)) from frosh where bayegani='" & matn_sql(sal_mali) & "' and  tarikh_frosh ='" & matn_sql(tarikh_persianDatePicker.text) & "' and frosh_shomareh_factor='" & matn_sql(shomareh.Text) & "'")
                                                    takdata_execute_table.sqlExecute("update trazo set id_frosh=" & id_rad_shode & " where  id =" & kod_id)
                                                End If
                                            Else
                                                payam("بارکد این کالا برای سیستم تعریف نشده ")
                                            End If
                                            ok_sanad = True
                                        Else : payam("یک یا چند قلم از این بارکد قبلا وارد سیستم فروش  شده است")
                                        End If

                                    Next
                                    update_poz_ril()
                                    text_barcode.Focus()
                                    If ok_sanad Then Exit Sub

                                ElseIf Len(kod_kala_asli) = 26 And Mid(kod_kala_asli, 11, 2) = Right(sal_mali.ToString, 2) Then 'Paaz
                                    'PAAZ ELECTRIC 07 1300 1300 050906 52 00000605
                                    Dim trazo As String = Mid(kod_kala_asli, 1, 2)
                                    Dim factor As String = Mid(kod_kala_asli, 7, 4)
                                    Dim jam As Double = Mid(kod_kala_asli, 19, 8)
                                    Dim tedad_trazo As Integer = Mid(kod_kala_asli, 17, 2)
                                    Dim ds2 As List(Of DataRow) = takdata_execute_table.databasetable("select   id, ghorfeh, trazo, factor, code, name, vazn, fi, ril, jam, time, isnull(id_frosh,0) as id_frosh from trazo " & _
                                                             "where trazo=" & CLng(trazo) & " and factor=" & CLng(factor) & " and  isnull(id_frosh,0) =0 and  jam =" & jam).Select.ToList
                                    If ds2.Count <> tedad_trazo Then payam("تعداد مندرج در بارکد با تعداد ذخیره شده در کامپیوتر مغایرت دارد")
                                    For Each row As DataRow In ds2

                                        Dim code_madanies As String = row.ItemArray(4).ToString
                                        tedad_entekhab2 = row.ItemArray(6).ToString
                                        Dim kol_jam As Double = row.ItemArray(8).ToString
                                        Dim fi_ja As Double = row.ItemArray(7).ToString
                                        Dim kod_id As Integer = row.ItemArray(0).ToString
                                        noe_trazo = row.ItemArray(2).ToString

                                        Dim id_frosh1 As Integer = row.ItemArray(11).ToString
                                        If id_frosh1 = 0 Then
                                            If daryaft_shod.IsChecked = True Then
                                                factorjadid()
                                            End If
                                        End If
                                        Me.combokala_barkod_Text = takdata_execute_table.tak_Data("SELECT top(1) name FROM  dbo.kala_search() " & _
                                                           " where  full_kod  like  N'%" & matn_sql(code_madanies) & "%' or    barcode  like  N'%" & matn_sql(code_madanies) & "%'   ")
                                        If tedad_entekhab2 > 9999999 Then payam("تعداد را کنترل کنید") : Exit Sub
                                        If code_madanies = "0" Then payam("کد کالا ندارد") : Exit Sub

                                        tedad.EditValue = tedad_entekhab2

                                        combokalatext = combokala_barkod_Text
                                        Dim FI3 As Double = fi_frosh_barcode_jadid(combokala_EditValue, kod_kala_asli, comboashkhas.value_combo)

                                        If kol_jam > 0 And (((fi_ja - fi3) / (fi_ja / 100) > 35) Or ((fi_ja - fi3) / (fi_ja / 100) < -35)) Then payam("مبلغ فروش ترازو با مبلغ پیش فرض بیش از 35 درصد مغایرت دارد")

                                        fi.EditValue = fi_ja
                                        If id_frosh1 = 0 Then
                                            If combokala_barkod_Text > "" Then
                                                If save_insert() Then
                                                    Dim id_rad_shode As Integer = takdata_execute_table.tak_Data("select max(isnull(id,0)) from frosh where bayegani='" & matn_sql(sal_mali) & "' and  tarikh_frosh ='" & matn_sql(tarikh_persianDatePicker.text) & "' and frosh_shomareh_factor='" & matn_sql(shomareh.Text) & "'")
                                                    takdata_execute_table.sqlExecute("update trazo set id_frosh=" & id_rad_shode & " where  id =" & kod_id)
                                                End If
                                            Else
                                                payam("بارکد این کالا برای سیستم تعریف نشده ")
                                            End If
                                            ok_sanad = True


                                        Else : payam("یک یا چند قلم از این بارکد قبلا وارد سیستم فروش  شده است")
                                        End If
                                    Next
                                    update_poz_ril()
                                    text_barcode.Focus()
                                    If ok_sanad Then Exit Sub
                                End If

                                If Len(kod_kala_asli) = 13 And Left(kod_kala_asli, 1) = "2" And index_tab = 9 And Not wifi Then
                                    noe_barcode = 2
                                    combokala_barkod_Text = takdata_execute_table.tak_Data("SELECT top(1) name FROM  dbo.kala_search() " & _
                                                           " where  full_kod  like  N'%" & matn_sql(Mid(kod_kala_asli, 2, 5)) & "%' or    barcode  like  N'%" & matn_sql(Mid(kod_kala_asli, 2, 5)) & "%'   ")
                                    tedad_entekhab2 = System.Convert.ToDouble(Mid(kod_kala_asli, 8, 5)) / 1000
                                    noe_trazo = Mid(kod_kala_asli, 13, 1)


                                End If
                                If Len(kod_kala_asli) = 13 And Left(kod_kala_asli, 2) = "55" Then
                                    noe_barcode = 2
                                    combokala_barkod_Text = takdata_execute_table.tak_Data("SELECT top(1) name FROM  dbo.kala_search() " & _
                                                           " where  full_kod  like  N'%" & matn_sql(Mid(kod_kala_asli, 3, 5)) & "%' or    barcode  like  N'%" & matn_sql(Mid(kod_kala_asli, 3, 5)) & "%'   ")
                                    tedad_entekhab2 = System.Convert.ToDouble(Mid(kod_kala_asli, 8, 5)) / 1000
                                    noe_trazo = Mid(kod_kala_asli, 13, 1)
                                End If


                                If combokala_barkod_Text = "" Then
                                    If Len(kod_kala_asli) = 20 And index_tab = 9 And Not wifi Then

                                        noe_barcode = 2
                                        combokala_barkod_Text = takdata_execute_table.tak_Data("SELECT top(1) name FROM  dbo.kala_search() " & _
                                                               " where  full_kod  like  N'%" & matn_sql(Mid(kod_kala_asli, 13, 5)) & "%' or    barcode  like  N'%" & matn_sql(Mid(kod_kala_asli, 13, 5)) & "%'   ")
                                        tedad_entekhab2 = System.Convert.ToDouble(Mid(kod_kala_asli, 1, 5)) / 1000
                                        noe_trazo = Mid(kod_kala_asli, 20, 1)

                                    Else
                                        Dim trazo_b As Boolean = True
                                        If chek_groh_trazo.IsChecked = trazo_b Then : noe_barcode = 1 : End If 'trazo

                                        If kod_kala_asli > "" Then
                                            combokala_barkod_Text = takdata_execute_table.tak_Data("SELECT top(1) name FROM  dbo.kala_search() " & _
                                                           " where full_kod  =  N'" & matn_sql(kod_kala_asli) & "' or    barcode  =  N'" & matn_sql(kod_kala_asli) & "'   ")
                                        End If

                                        tedad.EditValue = tedad_entekhab
                                        If tedad.EditValue <= "0" Then tedad.EditValue = 1
                                        tedad_entekhab2 = tedad.EditValue

                                    End If
                                End If

                                If daryaft_shod.IsChecked = True Then
                                    factorjadid()
                                End If
                                If tedad_entekhab2 > 9999999 Then payam("تعداد را کنترل کنید") : Exit Sub
                                tedad.EditValue = tedad_entekhab2


                                If combokala_barkod_Text > "" Then
                                    combokalatext = combokala_barkod_Text
                                End If
                                Dim fi_kala As Double = fi_frosh_barcode_jadid(combokala_EditValue, kod_kala_asli, comboashkhas.value_combo)
                                fi.EditValue = round_adad(fi_kala)
                                If tedad_fi_active Then
                                    Dim hazfgardash As Integer = 0
                                    If Me.fi.EditValue <> 0 Then hazfgardash = 1
                                    If tedad_fi_active Then hazfgardash = 0
                                    Dim ghimat As New ObroTo.ghimat_form(combokalaEditValue, tedad.EditValue, Me.fi.EditValue, hazfgardash)
                                    If ghimat.meghdar = 0 Then Exit Sub
                                    tedad.EditValue = ghimat.meghdar
                                    tedad_entekhab = tedad.EditValue
                                    Me.fi.EditValue = ghimat.fi
                                End If

                                If combokala_barkod_Text > "" Then
                                    save_insert()
                                Else
                                    Try
                                        If IsNumeric(tedad_entekhab) AndAlso CLng(tedad_entekhab) < 0 And grid.VisibleRowCount > 0 Then
                                            Dim id As Int64 = tedad_entekhab
                                            Dim daraje As String = -(id.ToString)
                                            combokalatext = takdata_execute_table.tak_Data("SELECT TOP(1) name FROM kala where Name Like N'%تخفیف%'")
                                            tedad.EditValue = 1
                                            If daraje = "0" Then Exit Sub
                                            sharh_kala_dar_in_kharid.Text = "تخفیف " & daraje & "%"
                                            fi.EditValue = -System.Convert.ToInt64(daraje)
                                            save_insert()
                                            payam("مبلغ  " & daraje & "  تخفیف برای این فاکتور در نظر گرفته شد ", "", 0)

                                        Else
                                            Dim brand1 As String = ""
                                            Dim kala_new1 As kala_new = New kala_new(" این کالا {  بارکد جدید  } قبلا تعریف نشده است ", kod_kala_asli, "")
                                        End If
                                    Catch ex As Exception
                                        payam(ex.Message)
                                    End Try
                                End If

                        End Select
                        End If

                Update_poz_ril()
                tedad_entekhab = 0
                barcodekhan = False
                text_barcode.Focus()
                Catch ex As Exception
                    payam(ex.Message)
                    tedad_entekhab = 0
                    barcodekhan = False
                    text_barcode.Focus()
                End Try
            Case Else

                Try
                    If Not IsNumeric(jostejokalaasli) Or Not barkod_tedad_vazn Then
                        Dim namaeshton As Boolean = False
                        If jostejokalaasli > "" And tab_13.radio_1.IsChecked = namaeshton Then
                            tab_1.radio_1.IsChecked = False
                            tab_2.radio_1.IsChecked = False
                            tab_3.radio_1.IsChecked = False
                            tab_4.radio_1.IsChecked = False
                            tab_5.radio_1.IsChecked = False
                            tab_6.radio_1.IsChecked = False
                            tab_9.radio_1.IsChecked = False
                            tab_10.radio_1.IsChecked = False
                            tab_12.radio_1.IsChecked = False
                            tab_13.radio_1.IsChecked = True : entekhab_tab(13)
                        End If

                        If InStr(jostejokalaasli, "/") = 0 And InStr(jostejokalaasli, "-") = 0 Then
                            If Len(jostejokalaasli) > 0 Then
                                _groh = "جستو کالا"
                                Dim RezultJosto As String

                                If barkod_tedad_vazn Or Len(jostejokalaasli) < 3 Then
                                    RezultJosto = takdata_execute_table.tak_Data("select dbo.sql_serch_in_name_kala (N'" & matn_sql(jostejokalaasli) & "')")
                                Else
                                    RezultJosto = "select top(100) full_kod,name,isnull(barcode,'')  from kala where name like N'%" & matn_sql(jostejokalaasli) & "%' or barcode like N'%" & matn_sql(jostejokalaasli) & "%'"
                                End If
                                Dim dsroozaneh As List(Of DataRow) = takdata_execute_table.databasetable(RezultJosto).Select.ToList
                                stack_groh_riz.Children.Clear()

                                Dim backbutton As Button = New Button
                                backbutton.Width = 155 : backbutton.Height = 65
                                backbutton.Content = "BACK"
                                AddHandler backbutton.Click, AddressOf bazgasht_jostejo
                                stack_groh_riz.Children.Add(backbutton)
                                If dsroozaneh.Count = 0 Then
                                    Dim new_label As New label_text
                                    new_label.noe = 0
                                    new_label.Tag = 0
                                    new_label.titl = "+کالای جدید"
                                    AddHandler new_label.border_1.MouseDown, AddressOf tarif_kala_jadid
                                    stack_groh_riz.Children.Add(new_label)
                                End If
                                Dim safname As Integer = 0


                                For Each row As DataRow In dsroozaneh
                                    safname += 1
                                    If Math.Round(safname / 20) = Math.Round(safname / 20, 3) Then
                                        Dim backbutton2 As Button = New Button
                                        backbutton2.Width = 155 : backbutton2.Height = 65
                                        backbutton2.Content = "BACK"
                                        AddHandler backbutton2.Click, AddressOf bazgasht_jostejo_har_20
                                        stack_groh_riz.Children.Add(backbutton2)
                                    End If

                                    Dim new_label As New label_text
                                    new_label.noe = 1
                                    new_label.Tag = row.ItemArray(0).ToString
                                    new_label.titl = row.ItemArray(1).ToString
                                    AddHandler new_label.Preview_Mouse_Down, AddressOf preview_mouse_down_kala
                                    stack_groh_riz.Children.Add(new_label)

                                Next
                                stackkol.Visibility = Visibility.Collapsed : stack_joze.Visibility = Visibility.Visible
                                Exit Sub
                            End If
                        End If
                    End If
                Catch ex As Exception
                    payam(ex.Message)
                End Try

        End Select
    End Sub

    Private Shared Function matn_sql(ByVal matn As Object) As String
        Return Replace(Convert.ToString(matn), "'", "''")
    End Function


End Class
