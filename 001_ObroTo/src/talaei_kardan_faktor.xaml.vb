''' <summary>
''' Converts an invoice's rial amount into a gold weight at a quoted price and posts that exchange
''' as an automatic accounting document for a chosen party. The constructor fixes the mode: 1 for
''' purchases, 2 for sales. The mode chooses which table function fills the grid and whether the
''' document type kept in noe_sanad_tabadol is 1004 or 1003, and later handlers branch on these two
''' fields. Three boxes stay linked: leaving the rial or price box recomputes the weight, and
''' leaving the weight box recomputes the price. Issuing a document, or double-clicking a grid row
''' to delete one, reloads the grid for the same mode and party.
''' </summary>
Public Class talaei_kardan_faktor
    Dim _noe As Integer
    ''' <summary>
    ''' Hosting window; the constructor sizes it and assigns this control as its user_control, and
    ''' the exit image closes it.
    ''' </summary>
    Dim ww As New Win_Nemoneh
    Const VK_TAB As Byte = &H9
    Sub New(ByVal noe As Integer, ByVal ojrat_kol As Double, ByVal name_ashkhas As String, ByVal tarikh As String)
        InitializeComponent()
        _noe = noe
        combo_ashkhas.Text = name_ashkhas
        combo_ashkhas.Text = name_ashkhas
        If noe = 1 Then
            ' Mode 1 lists rows from talaei_bedehi_1004, passing the fiscal year, the party's
            ' value with quotes doubled, and an account id found by a scalar query that falls back
            ' to code 339 when options gives null.
            grid.ItemsSource = databasetable("select * from dbo.talaei_bedehi_1004('" _
                                             & sal_mali.ToString _
                                             & "','" & sql_matn(combo_ashkhas.value_combo) _
                                             & "','" & tak_Data("((SELECT TOP (1) id  FROM  dbo.hesab_moi  WHERE  sanad_auto=isnull((SELECT  TOP (1)  kod_bes_bed_tala  FROM   options),339)))") & "')")
            ' Set only here, so for any mode other than 1 or 2 it stays 0, the grid is never
            ' loaded and every later reload branch is skipped.
            noe_sanad_tabadol = 1004
        End If
        If noe = 2 Then
            grid.ItemsSource = databasetable(" select * from dbo.talaei_talab_1003('" _
                                             & sal_mali.ToString _
                                             & "','" & sql_matn(combo_ashkhas.value_combo) & "')")
            noe_sanad_tabadol = 1003
        End If
        ril_faktor.Text = ojrat_kol.ToString
        tarikh_persianDatePicker.Text = tarikh
        ww.WindowStartupLocation = Windows.WindowStartupLocation.CenterScreen
        ww.Width = 1500
        ww.Height = 700
        ww.user_control = Me
        If noe = 1 Then
            titl_bala.Text = "طلائی کردن فاکتورهای خرید"
        Else
            titl_bala.Text = "طلائی کردن فاکتور های فروش "
        End If
    End Sub

    ''' <summary>
    ''' Doubles every apostrophe so the text can sit inside the single-quoted SQL literals this
    ''' class builds; for example a'b becomes a''b.
    ''' </summary>
    Private Shared Function sql_matn(ByVal matn As String) As String
        Return Replace(matn, "'", "''")
    End Function

    Private Sub page_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
        If _noe = 1 Then
            tala_mazaneh.Text = mazaneh_tala.ToString
        Else
            tala_mazaneh.Text = mazaneh_tala_frosh.ToString
        End If
        ' Weight = rial / (price / 4.33152…); for example, 1,000,000 rial at price 4,331,520 gives
        ' 1,000,000 / 1,000,000 = 1. Because this is Double division, a zero price yields Infinity
        ' rather than an exception.
        tala_vazn.Text = (Convert.ToDouble(ril_faktor.Text) / (Convert.ToDouble(tala_mazaneh.Text) / 4.331519999999999)).ToString
    End Sub

    Private Sub GroupFrame_1_PreviewKeyDown(sender As Object, e As Windows.Input.KeyEventArgs) Handles GroupFrame_1.PreviewKeyDown
        If e.Key = Windows.Input.Key.Enter Then
            ' Enter is turned into a synthesized Tab, key-down and then key-up (flag 2), so focus
            ' moves to the next field in the frame.
            keybd_event(VK_TAB, &H0, 0, 0)
            keybd_event(VK_TAB, &H0, 2, 0)
        End If
    End Sub
    Private noe_sanad_tabadol As Integer
    Private Sub sodor_sanad_Click(sender As Object, e As Windows.RoutedEventArgs) Handles sodor_sanad.Click
        ' Checks run in order: system state, then party, price and amounts. Each failure shows a
        ' message and leaves before the grid refresh at the end.
        If chek_system_ok() = False Then Exit Sub
        Dim ghemat_tala As Double = Convert.ToDouble(tala_mazaneh.Text)
        Try
            If combo_ashkhas.value_combo <= "0" Then msgbox1("نام طرف معامله مشخص نشده", "", 0) : Exit Sub
            If ghemat_tala = 0 Then msgbox1("مظنه طلا مشخص نشده", "", 0) : Exit Sub
            If ril_faktor.EditValue <= 0 Or tala_vazn.EditValue <= 0 Then msgbox1("مقدار/مبلغ مشخص نشده است", "", 0) : Exit Sub
            ' The next update number is the table's maximum plus one, or 1 when the table is
            ' empty, and it serves as both the document number and the update number.
            Dim shomareh_update = Convert.ToInt64(takdata_execute_table.tak_Data("select isnull(max(shomareh_update),0)+1 from hesab_asnad_auto "))
            Dim shommareh_sanad = shomareh_update
            Dim j_tarikh As String = tarikh_persianDatePicker.Text
            Dim j_ashkhas As String = combo_ashkhas.value_combo
            Dim j_vazn_tala As Double = Convert.ToDouble(tala_vazn.Text)
            Dim j_meghdar_ril As Double = Convert.ToDouble(ril_faktor.Text)
            ' The weight sent below is the value captured just above, before this recomputation.
            tala_vazn.Text = (Convert.ToDouble(ril_faktor.Text) / (ghemat_tala / 4.331519999999999)).ToString
            ' Arguments in order: document number, update number, date, fiscal year, party,
            ' weight, the constant 750, rial amount, document type, user id and '0'.
            tak_Data("exec dbo.sanad_tabdilat_tala '" & shommareh_sanad & "','" & shomareh_update & "','" & sql_matn(tarikh_persianDatePicker.Text) & "','" & sal_mali.ToString & "','" & sql_matn(j_ashkhas) _
                       & "','" & j_vazn_tala & "','" & 750 & "','" & j_meghdar_ril & "','" & noe_sanad_tabadol & "','" & id_user.ToString & "','0'")
            payam_msgbox("سند تبادل ریالی  به طلا صادر شد  طی سند شماره  " & Convert.ToString(shomareh_update))
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        ' Reached after success and after a caught exception, so the grid shows whatever the
        ' procedure actually posted.
        If noe_sanad_tabadol = 1004 Then
            grid.ItemsSource = databasetable("select * from dbo.talaei_bedehi_1004('" _
                                  & sal_mali.ToString _
                                  & "','" & sql_matn(combo_ashkhas.value_combo) _
                                  & "','" & tak_Data("((SELECT TOP (1) id  FROM  dbo.hesab_moi  WHERE  sanad_auto=isnull((SELECT  TOP (1)  kod_bes_bed_tala  FROM   options),339)))") & "')")
        End If
        If noe_sanad_tabadol = 1003 Then
            grid.ItemsSource = databasetable(" select * from dbo.talaei_talab_1003('" _
                                             & sal_mali.ToString _
                                             & "','" & sql_matn(combo_ashkhas.value_combo) & "')")
        End If
    End Sub

    Private Sub tala_mazaneh_LostFocus(sender As Object, e As Windows.RoutedEventArgs) Handles tala_mazaneh.LostFocus
        Dim ghemat_tala As Double = Convert.ToDouble(tala_mazaneh.Text)
        tala_vazn.Text = (Convert.ToDouble(ril_faktor.Text) / (ghemat_tala / 4.331519999999999)).ToString
    End Sub

    Private Sub ril_faktor_LostFocus(sender As Object, e As Windows.RoutedEventArgs) Handles ril_faktor.LostFocus
        ' An edited price is replaced by the quoted price for this mode before the weight is recomputed.
        If _noe = 1 Then
            tala_mazaneh.Text = mazaneh_tala.ToString
        Else
            tala_mazaneh.Text = mazaneh_tala_frosh.ToString
        End If
        Dim ghemat_tala As Double = num(tala_mazaneh.Text)
        tala_vazn.Text = (Convert.ToDouble(ril_faktor.Text) / (ghemat_tala / 4.331519999999999)).ToString
    End Sub

    Private Sub tala_vazn_LostFocus(sender As Object, e As Windows.RoutedEventArgs) Handles tala_vazn.LostFocus
        ' Inverse of the weight formula: price = rial / weight × 705/750 × 4.608. Since 705/750 ×
        ' 4.608 equals 4.33152, 1,000,000 rial at weight 1 gives back 4,331,520.
        tala_mazaneh.Text = (Convert.ToDouble(ril_faktor.Text) / Convert.ToDouble(tala_vazn.Text) * 705 / 750 * 4.608).ToString
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' Deletion needs a Yes answer; the selected row then supplies tarikh and
            ' shomareh_update.
            If msgbox_hazf("آیا مایلید این معامله حذف شود", MsgBoxStyle.YesNo, "حذف معاملات طلائی") <> MsgBoxResult.Yes Then Exit Sub
            Dim tarikh = ""
            Dim shomareh_update As String = ""
            If noe_sanad_tabadol = 1004 Then
                tarikh = CStr(CType(grid.CurrentItem, DataRowView)("tarikh"))
                shomareh_update = CType(grid.CurrentItem, DataRowView)("shomareh_update").ToString
            End If
            If noe_sanad_tabadol = 1003 Then
                tarikh = CStr(CType(grid.CurrentItem, DataRowView)("tarikh"))
                shomareh_update = CType(grid.CurrentItem, DataRowView)("shomareh_update").ToString
            End If
            ' Removes every auto-document row sharing that update number, date and this mode's
            ' document type, which covers all lines of the selected document.
            Dim ss = ("delete hesab_asnad_auto where shomareh_update ='" & sql_matn(shomareh_update) & "' and tarikh ='" & sql_matn(tarikh) & "' and noe='" & noe_sanad_tabadol & "'  ")
            Try
                ' A failed delete is silently ignored, and the grid still reloads below.
                sqlExecute(ss)
            Catch ex As Exception
            End Try
            If noe_sanad_tabadol = 1004 Then
                grid.ItemsSource = databasetable(" select * from dbo.talaei_bedehi_1004('" _
                         & sal_mali.ToString _
                         & "','" & sql_matn(combo_ashkhas.value_combo) & "','" & tak_Data("((SELECT TOP (1) id  FROM  dbo.hesab_moi  WHERE  sanad_auto=isnull((SELECT  TOP (1)  kod_bes_bed_tala  FROM   options),339)))") & "')")
            End If
            If noe_sanad_tabadol = 1003 Then
                grid.ItemsSource = databasetable(" select * from dbo.talaei_talab_1003('" _
                                                 & sal_mali.ToString _
                                                 & "','" & sql_matn(combo_ashkhas.value_combo) & "')")
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub namayesh_motalebat_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat.MouseDown
        Dim tah = payam_kod_bedehkaran_ril(0)
    End Sub

    Private Sub namayesh_motalebat_tala_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat_tala.MouseDown
        Dim tah = payam_kod_bedehkaran_tala()
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        ' Closes the host window that the constructor set up around this control.
        ww.Close()
    End Sub
End Class
