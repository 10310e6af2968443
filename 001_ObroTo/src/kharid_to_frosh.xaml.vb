' Turns a stored purchase invoice into a sales invoice in a WPF window. On load the party combo
' gets its rows from ashkhas plus tafzil rows of tepe 4, and the date and number fields are filled
' from tarikh_factor_kharid and shomareh_factor_frosh. The issue button reads the purchase rows of
' that invoice, prices each one, inserts it as a sales row, then switches the button to view mode
' and writes the new number and date back to shomareh_factor_frosh and tarikh_factor_frosh.
Imports System.Windows
Imports System.Windows.Input

Partial Public Class kharid_to_frosh

    Private Const VK_TAB As Byte = &H9  '- Vkcod   

    ''' <summary>
    ''' Enter is replayed as a Tab key press then release (flag 2 is key-up), so focus moves to the
    ''' next field.
    ''' </summary>
    Private Sub view_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Each instance makes its own Win_Nemoneh and hands itself over as user_control in the
    ''' constructor, and the exit image closes that window.
    ''' </summary>
    Dim ww As Win_Nemoneh = New Win_Nemoneh
    Dim _tolidi As Integer
    Public Sub New(tolidi As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        Uid = "فروش"
        ' Later queries compare this with isnull(tolidi,0), so a value of 0 also matches purchase
        ' rows whose tolidi is null.
        _tolidi = tolidi


        ' Add any initialization after the InitializeComponent() call.
        ww.user_control = Me
    End Sub
    Private Sub image_exit_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        ww.Close()
    End Sub

    Dim bazdid_frosh As Boolean
    Private Sub kharid_to_frosh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        comboashkhas.sql_data_String = "SELECT name,id FROM ashkhas union all  SELECT name,id FROM tafzil  where tepe in (4)"
        tarikh_persianDatePicker.Text = tarikh_factor_kharid
        shomareh.Text = shomareh_factor_frosh
    End Sub

    Private Sub sodor_sanad_Click(sender As Object, e As RoutedEventArgs) Handles sodor_sanad.Click
        ' After a successful issue, later clicks only set wind_nemoneh_box and insert nothing
        ' again.
        If bazdid_frosh = True Then
            wind_nemoneh_box.Text = "فروش"
        Else
            Dim _shomare_factor As String = shomareh.Text
            Dim tarikh As String = tarikh_persianDatePicker.Text

            ' Single quotes are doubled so the date and number stay inside their SQL string
            ' literals.
            Dim tbl_kharid As DataTable = databasetable("select *  from kharid   where  tarikh ='" & Replace(tarikh_factor_kharid, "'", "''") & "' and shomareh_factor='" & Replace(shomareh_factor_kharid, "'", "''") & "' and isnull(tolidi,0)= " & _tolidi)
            ' This total counts only kod_noe_kharid=3 rows, while the row table above takes every
            ' type, and it is the divisor for the whole-price mode.
            Dim _kol_kharid As Double = Convert.ToDouble(tak_Data("select isnull(sum(arzesh_kol),0)  from kharid   where  tarikh ='" & Replace(tarikh_factor_kharid, "'", "''") & "' and shomareh_factor='" & Replace(shomareh_factor_kharid, "'", "''") & "'  and  kod_noe_kharid=3  and isnull(tolidi,0)= " & _tolidi))
            If _kol_kharid = 0 Then
                payam_msgbox("جمع فاکتور برابر صفر است")
                Exit Sub
            End If


            Dim result As Boolean
            Dim kod_kala As String
            Dim vahed_kala As String
            Dim kod_anbar As String
            Dim vazn As Double
            Dim tedad As Double
            Dim fi_frosh As Double
            Dim arzesh_kol As Double

            Dim arzesh_frosh As Double
            Dim i As Integer

            For i = 0 To tbl_kharid.Rows.Count - 1
                kod_kala = tbl_kharid.Rows(i).Item("kod_kala").ToString
                ' Every inserted row gets the same party, the one chosen in the combo.
                vahed_kala = comboashkhas.value_combo
                kod_anbar = tbl_kharid.Rows(i).Item("kod_anbar").ToString
                vazn = tbl_kharid.Rows(i).Item("vazn").ToString
                tedad = tbl_kharid.Rows(i).Item("tedad").ToString

                fi_frosh = Module1.fi_frosh_hankar_va_sayer(kod_kala, vahed_kala)

                arzesh_kol = tbl_kharid.Rows(i).Item("arzesh_kol").ToString
                ' Default price is quantity times the sale rate rounded to a whole number, e.g.
                ' tedad 2 and rate 1500.6 give 2 × 1501 = 3002.
                arzesh_frosh = (tedad * Convert.ToInt64(fi_frosh))
                If chek_kol.IsChecked = True Then
                    Dim ghimat_kol_ As Double = StoredProcedures.num(ghimat_kol.Text)
                    If ghimat_kol_ <= 0 Then
                        payam_msgbox("قیمت کل درست نمی باشد")
                        Exit Sub
                    End If
                    ' Each row gets a share of the entered total in proportion to its cost, e.g.
                    ' cost 400, total 1500, purchase sum 1000 gives 600.
                    arzesh_frosh = arzesh_kol * (ghimat_kol_ / _kol_kharid)
                End If
                If chek_darsad.IsChecked = True Then
                    Dim _darsad As Double = Convert.ToDouble(darsadi.EditValue)
                    If _darsad = 0 Then
                        payam_msgbox("درصد سود درست نمی باشد")
                        Exit Sub
                    End If
                    ' Markup on cost, e.g. 400 at 25 gives 500; when both boxes are checked this
                    ' mode wins because it runs last.
                    arzesh_frosh = arzesh_kol * (1 + (_darsad / 100))
                End If
                ' Only a warning; the row is still inserted.
                If arzesh_frosh < arzesh_kol Then
                    payam_msgbox("ارزش فروش کمتر از قیمت خرید است")
                End If
                result = StoredProcedures.frosh_insert("3", tarikh, vahed_kala.ToString, _shomare_factor, "0", "0", "1", Module_dadeha.id_user, Module_dadeha.id_user, Module_dadeha.id_user, "", "0", kod_anbar, kod_kala, "فاکتور مستقیم", vazn.ToString, tedad.ToString, "0", "0", "0", "0", "0", arzesh_frosh.ToString, "0", "True", "0")
                ' Rows inserted before a failure stay in place.
                If result = False Then
                    payam_msgbox("مشکل در ثبت در فاکتور فروش")
                    Exit For
                End If
            Next


            ' With no purchase rows, result stays False, so nothing is marked issued and no
            ' message appears.
            If result = True Then
                sodor_sanad.Content = "بازدید فاکتور فروش"
                bazdid_frosh = True
                shomareh_factor_frosh = _shomare_factor
                tarikh_factor_frosh = tarikh

                msgbox1("فاکتور فروش صادر شد", "", 0)
            End If

        End If

    End Sub

    Private Sub darsadi_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles darsadi.EditValueChanged
        chek_darsad.IsChecked = True
    End Sub

    Private Sub ghimat_kol_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles ghimat_kol.EditValueChanged
        chek_kol.IsChecked = True
    End Sub

    Private Sub chek_kol_Checked(sender As Object, e As RoutedEventArgs) Handles chek_kol.Checked
        ' Fills the total with the purchase sum as a starting value, so proportional pricing gives
        ' each row its cost unless the user edits it.
        ghimat_kol.EditValue = Convert.ToDouble(tak_Data("select isnull(sum(arzesh_kol),0)  from kharid   where  tarikh ='" & Replace(tarikh_factor_kharid, "'", "''") & "' and shomareh_factor='" & Replace(shomareh_factor_kharid, "'", "''") & "'  and  kod_noe_kharid=3  and isnull(tolidi,0)= " & _tolidi))

    End Sub
End Class
