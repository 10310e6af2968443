' Window that records or removes an extra amount for one accounting document, identified by
' id_sanad. Callers set id_sanad before ril, because the ril setter uses _id_sanad and sal_mali to
' look up what is already posted for that document and then sets the buttons, the label mode and
' the text box. The save button reads the text box back and runs the stored procedure
' daraei_arzesh_afzodeh_hazineh_daramad with the selected person and mode noe. If the contract box
' is checked, it also builds a ghardad_pardakht_form from ril_ghardad. The undo button calls the
' same procedure with noe+2.
Imports System.Windows
Imports System.Windows.Input

Public Class arzesh_afzodeh_replace
    Public Property noe As Integer = 0
    Public Property id_sanad As Integer = 0
    Public Property tarikh As String
    Public Property ril_ghardad As Double = 0
    Public Property id_ashkhas As Integer = 0
    Private _ril As Double = 0
    ''' <summary>
    ''' The setter does more than store the value. It queries the database, switches which button is
    ''' enabled, and replaces _ril with either the posted amount or a share of the incoming value.
    ''' </summary>
    Public Property ril As Double
        Get
            Return _ril
        End Get
        Set(value As Double)
            _ril = value
            Dim mablagh_sabt_shodeh, mablagh_maliat As Double
            ' Takes debit+credit from the first hesab_asnad_auto row in the same year, date and
            ' shomareh_update as the document, limited to id_other 121, 21 or 22. A result above
            ' zero means an amount is already posted.
            mablagh_sabt_shodeh = num(tak_Data("select top(1) debit+credit  from hesab_asnad_auto where  bayegani ='" & sal_mali _
                & "' and  tarikh in (select tarikh  from hesab_asnad_auto where id='" & _id_sanad _
                & "')  and  shomareh_update in (select shomareh_update  from hesab_asnad_auto where id='" & _id_sanad _
                & "')  and  id_other in (121,21,22)"))
            If mablagh_sabt_shodeh > 0 Then
                text_arzesh_afzodeh_ok.Visibility = Visibility.Visible
                bott_sanad.IsEnabled = False
            Else
                text_arzesh_afzodeh_ok.Visibility = Visibility.Hidden
                bott_sanad.IsEnabled = True
            End If
            ' Exactly one of the two buttons is usable: save when nothing is posted, undo when
            ' something is.
            bott_bargasht.IsEnabled = Not bott_sanad.IsEnabled
            If mablagh_sabt_shodeh > 0 Then
                _ril = mablagh_sabt_shodeh
            Else
                ' Example: setting ril to 1090 with nothing posted gives 1090 / 109 * 9 = 90 in
                ' the text box.
                _ril = _ril / 109 * 9
            End If
            mablagh_maliat = num(tak_Data("select top(1) debit+credit  from hesab_asnad_auto where  bayegani ='" & sal_mali _
                & "' and  tarikh in (select tarikh  from hesab_asnad_auto where id='" & _id_sanad _
                & "')  and  shomareh_update in (select shomareh_update  from hesab_asnad_auto where id='" & _id_sanad _
                & "')  and  id_other in (121)"))
            ' A posted row with id_other 121 forces the label and noe into the 11 mode. With no
            ' such row, noe keeps its current value.
            If mablagh_maliat > 0 Then
                noe_maliat_or_arzesh_afzodeh = True
                If noe_maliat_or_arzesh_afzodeh Then
                    t3.Content = "مالیات کسر شده"
                    noe = 11
                Else
                    t3.Content = "مبلغ ارزش افزوده"
                    noe = 1
                End If
            End If
            text_arzesh_afzodeh.Text = _ril.ToString
        End Set
    End Property
    Public Property sharh_pardakht As String
    Private noe_maliat_or_arzesh_afzodeh As Boolean
    Private Sub arzesh_afzodeh_replace_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
        comboashkhas.Text = tak_Data(" select name from ashkhas where id='" & id_ashkhas.ToString & "'")

    End Sub
    Private Sub me_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub bott_sanad_Click(sender As Object, e As RoutedEventArgs) Handles bott_sanad.Click
        'jadid
        If Not Double.TryParse(text_arzesh_afzodeh.Text, _ril) Then
            payam_msgbox("مبلغ وارد شده معتبر نیست")
            Return
        End If
        'تمام

        Try
            ' Nothing is saved when no person is selected or when reading value_combo throws.
            If num(comboashkhas.value_combo) = 0 Then Return

        Catch ex As Exception
            Return

        End Try

        Dim check_ghardad = 0
        If chek_ghardad.IsChecked = True Then
            check_ghardad = 1

        End If
        ' A zero or negative amount skips the procedure. The contract step below can still run.
        If num(ril.ToString) > 0 Then
            sqlExecute("exec daraei_arzesh_afzodeh_hazineh_daramad '" & sal_mali & "','" & id_sanad & "','" & ril _
                       & "','" & noe & "','" & num(comboashkhas.value_combo) _
                       & "','" & check_ghardad & "'")
            ' Close does not end this method, so the contract branch still executes after the
            ' window closes.
            Me.Close()
        End If
        If check_ghardad = 1 Then
            Try
                Dim daraei_maliat As String
                Dim daraei_avarez As String
                Dim daraei As New ghardad_pardakht_form
                daraei_maliat = tak_Data("select  isnull(daraei_maliat,0.06) FROM options")
                daraei_avarez = tak_Data("select  isnull(daraei_avarez,0.3) FROM options")
                ' Example with the fallback rates 0.06 and 0.3: the divisor is 100 + 6 + 30 = 136,
                ' so a ril_ghardad of 13600 gives 10000.
                daraei.ril_na_khales = round_adad(ril_ghardad / (100 + daraei_maliat * 100 + daraei_avarez * 100) * 100)


                daraei.tarikhpardakht = tarikh
                daraei.sharh_pardakht = sharh_pardakht
                ' With no amount, the document's sharh gets a prefix and the contract form
                ' receives the full ril_ghardad instead of the reduced one.
                If num(ril.ToString) = 0 Then
                    sqlExecute("update hesab_asnad_auto set sharh ='قرارداد - '+sharh " & _
                               " where id=" & id_sanad)
                    daraei.ril_na_khales = ril_ghardad
                End If
                Dim win As New Win_Nemoneh()
                win.user_control = daraei
            Catch ex As Exception
                payam_msgbox(ex.Message)

            End Try
        End If

    End Sub


    Private Sub bott_bargasht_Click(sender As Object, e As RoutedEventArgs) Handles bott_bargasht.Click
        If msgbox_eslah(" آیا مایلید ارزش افزوده این سند حذف شود ؟", 4, "حذف ارزش افزوده") = 6 Then
            ' Passes 1 as the amount, no person, no contract flag, and noe shifted by 2, so mode 1
            ' becomes 3 and mode 11 becomes 13. The window closes whether or not the user
            ' confirms.
            sqlExecute("exec daraei_arzesh_afzodeh_hazineh_daramad '" & sal_mali & "','" & id_sanad & "','" & 1 & "','" & noe + 2 & "','',0")
            payam_msgbox("ارزش افزوده حذف شد")
        End If

        Me.Close()
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        Me.Close()
    End Sub

    Private Sub t3_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles t3.MouseDown
        ' Each click flips between the two modes, setting noe to 11 or 1. This mode is what saving
        ' and undo send to the procedure.
        noe_maliat_or_arzesh_afzodeh = Not noe_maliat_or_arzesh_afzodeh
        If noe_maliat_or_arzesh_afzodeh = True Then
            t3.Content = "مالیات کسر شده"
            noe = 11
        Else
            t3.Content = "مبلغ ارزش افزوده"
            noe = 1
        End If
    End Sub


    Private Sub image_daraei_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_daraei.MouseDown
        Try
            Dim daraei_maliat As String
            Dim daraei_avarez As String
            Dim daraei As New ghardad_pardakht_form
            daraei_maliat = tak_Data("select  isnull(daraei_maliat,0.06) FROM options")
            daraei_avarez = tak_Data("select  isnull(daraei_avarez,0.3) FROM options")
            ' Uses the same net calculation as the contract branch of the save button, but leaves
            ' sharh_pardakht unset on the form.
            daraei.ril_na_khales = round_adad(ril_ghardad / (100 + daraei_maliat * 100 + daraei_avarez * 100) * 100)
            daraei.tarikhpardakht = tarikh
            Dim win As New Win_Nemoneh()
            win.user_control = daraei
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub
End Class
