' Code-behind for a window whose tab pages get their content on first selection, tracked by one
' boolean flag per tab. The bank, receivable/payable and gold pages reuse instances created with
' the window, while other pages are built fresh. Loading refreshes balances through stored
' procedures and opens the bank tab. The save button runs a fixed sequence of stored procedures,
' sending each visible bank row, then shows the voucher tab. The delete image removes the fiscal
' year's type-10 generated vouchers.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Input

Public Class avaldoreh
    ''' <summary>
    ''' Kept as a field because button_sanad_Click reads its grid rows, so it must be the same
    ''' instance shown on the tab.
    ''' </summary>
    Private ReadOnly jj_2 As New aval_doreh_mojodi_bank
    Private ReadOnly jj_3 As New aval_doreh_bed_bes
    Private ReadOnly jj_4 As New aval_doreh_bed_bes_tala
    Dim tab_index As Integer = 0
    Dim item_0 As Boolean
    Dim item_1 As Boolean
    Dim item_2 As Boolean
    Dim item_3 As Boolean
    Dim item_4 As Boolean
    Dim item_5 As Boolean
    Dim item_6 As Boolean
    Dim item_7 As Boolean
    ''' <summary>
    ''' Uses e.NewSelectedIndex in SelectionChanging, so content is assigned before the new tab
    ''' appears.
    ''' </summary>
    Private Sub tab_control1_SelectionChanging(sender As Object, e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles tab_control1.SelectionChanging
        tab_index = e.NewSelectedIndex
        If tab_index = 0 And item_0 = False Then
            item_0 = True
            Dim jj_0 As New aval_doreh_kala
            tab_kala.Content = jj_0
        End If
        If tab_index = 1 And item_1 = False Then
        End If
        If tab_index = 2 And item_2 = False Then
            item_2 = True
            tab_bank.Content = jj_2
        End If
        If tab_index = 3 And item_3 = False Then
            item_3 = True
            tab_bed_bes.content = jj_3
        End If
        If tab_index = 4 And item_4 = False Then
            item_4 = True
            tab_bed_bes_tala.Content = jj_4
        End If
        If tab_index = 5 And item_5 = False Then
            item_5 = True
            Dim jj_5 As New aval_doreh_chek_daryaft
            tab_chek_daryafti.content = jj_5
        End If
          If tab_index = 6 And item_6 = False Then
            item_6 = True
            Dim jj_6 As New aval_doreh_chek_pardakht
            tab_chek_patdakhti.Content = jj_6
        End If
         ' No flag check here, so the voucher page is rebuilt on every selection; the two globals
         ' are assigned before the form is constructed.
         If tab_index = 7 Then
            shomareh_sanad_hesabdari = "1"
            tarikh_sanad_hesabdari = shoroesal_mali()
            Dim jj_7 As New form_asnad
             jj_7.image_exit.Visibility = Windows.Visibility.Hidden
            tab_sanad_hesabdari.content = jj_7
        End If
    End Sub

    Private Sub avaldoreh_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        sqlExecute("exec update_ashkhas_bed_bes_ril_from_sanad")
        ' noe_hesabdari 0 also refreshes the gold balances; value 1 hides the gold and javaher
        ' tabs below.
        If noe_hesabdari = 0 Then
            sqlExecute("exec update_ashkhas_bed_bes_tala_from_sanad")
        End If
        tab_kala.Focus()
        ' Setting the index raises SelectionChanging, which fills the bank tab on load.
        tab_control1.SelectedIndex = 2
        If noe_hesabdari = 1 Then
            tab_bed_bes_tala.Visibility = Windows.Visibility.Collapsed
            tab_javaher.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    Private Sub button_sanad_Click(sender As Object, e As RoutedEventArgs) Handles button_sanad.Click
        ' Users with noe_user above 2 cannot save.
        If noe_user > 2 Then
            payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Exit Sub
        End If
        If msgbox_eslah("آيا مايليد اطلاعات اول دوره ثبت و سند حسابداری صادر شود ؟", 4, "ثبت اطلاعات اول دوره") <> MessageBoxResult.Yes Then Exit Sub
        Try
            sqlExecute("exec update_asnad_avaldoreh '" & shoroesal_mali() & "'," & arzesh_roz_tala & "")
            sqlExecute("update kharid  set sabt_hesabdari =1  where sabt_hesabdari=0 and bayegani='" & sal_mali & "'  and mojodi_aval_doreh =1")
            ' The bank procedure runs with mode 0 first, then mode 1 once per grid row, then mode
            ' 2 after the other procedures; this order is required.
            sqlExecute("exec update_asnad_avaldoreh_bank  0,'',0,0")
            ' Only rows counted by VisibleRowCount are sent, so rows hidden by a grid filter are
            ' skipped.
            For i As Integer = 0 To jj_2.grid.VisibleRowCount - 1
                ' Parsed with the current culture and written with the invariant one, so "1234,5"
                ' in a comma-decimal culture reaches SQL as 1234.5.
                Dim debit As String = Convert.ToDecimal(jj_2.grid.GetCellValue(i, "debit"), CultureInfo.CurrentCulture).ToString(CultureInfo.InvariantCulture)
                Dim kod_bank As Integer = CInt(jj_2.grid.GetCellValue(i, "kod"))
                sqlExecute("exec update_asnad_avaldoreh_bank  1,'" & shoroesal_mali() & "'," & kod_bank & "," & debit)
            Next
            sqlExecute("exec update_asnad_avaldoreh_asnad_daryafti_pardakhti '" & shoroesal_mali() & "'")
            sqlExecute("exec aval_doreh_insert_sayer_mandehha")
            sqlExecute("exec update_asnad_avaldoreh_bank  2,'" & shoroesal_mali() & "',0,0")
            ' Drops generated voucher lines whose debit plus credit is zero.
            sqlExecute("delete hesab_asnad_auto where bayegani='" & sal_mali & "' and isnull(debit,0)+isnull(credit,0)=0")
            sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
            payam_msgbox("اطلاعات اول دوره ثبت و اسناد اول دوره صادر شد")
            tab_control1.SelectedIndex = 7

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        ' Flags reset even after a failure, so each tab gets its content again on next selection.
        item_0 = False
        item_1 = False
        item_2 = False
        item_3 = False
        item_4 = False
        item_5 = False
        item_6 = False
        item_7 = False
    End Sub
    Private Sub image_del_sanad_aval_doreh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_del_sanad_aval_doreh.MouseDown
        If noe_user > 2 Then
            payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Exit Sub
        End If
        If msgbox_eslah("آيا مايليد سند اول دوره حذف شود ؟", 4, "حذف سند اول دوره") <> MessageBoxResult.Yes Then Exit Sub
        sqlExecute("delete hesab_asnad_auto where bayegani='" & sal_mali & "' and  noe=10 ")
        ' Selecting tab 1 before tab 7 forces a selection change even if tab 7 is already open, so
        ' the voucher page rebuilds without the deleted voucher.
        tab_control1.SelectedIndex = 1
        tab_control1.SelectedIndex = 7
        payam_msgbox("سند اول دوره حذف شد")
    End Sub
End Class
