Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Received cheques (daryaft rows of noe_daryaft 3, 6, 12) in three views: 0 still in the cash
''' box, 1 handed to a bank (tarikh_vagozari set, not collected), 2 collected or passed on
''' (tarikh_vosul_vagozari set). A cheque moves forward with a date (and a bank for the
''' handover) and back one step; the voucher lines of handovers and collections are then rebuilt
''' by update_asnad_daryaft_nazd_bank_kol and update_asnad_daryaft_vosul_shodeh_kol.
''' </summary>
Partial Public Class form_asnad_daryafti
    Inherits System.Windows.Controls.UserControl

    Dim noe As Integer = 0

    Sub New()
        InitializeComponent()
        ' Uid is the key of the access check.
        Me.Uid = "اسناد دریافتی نزد صندوق / نزد بانک / وصول شده"
    End Sub

    Private Sub page_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        text_tarikh.Text = tarikh_roz_sal()
        Try
            ' Banks are the detail accounts of type 1.
            combo_bank.ItemsSource = databasetable("SELECT name, id FROM tafzil_hesab WHERE tepe = 1").DefaultView
        Catch ex As Exception
        End Try
        namayesh()
        grid.Focus()
    End Sub

    Private Function sql_noe() As String
        Dim sql As String = "SELECT d.id, d.tarikh, d.shomareh_ghabz_daryaft, d.tarikh_ghabz_daryaft, d.kod_pardakht_konandeh, COALESCE(a.name, t.name) AS pardakht_konandeh_name, " &
            " d.shomareh_chek, d.tarikh_chek, d.bank_name, d.ril, d.kod_bank_vagozari, tb.name AS bank_vagozari_name, d.tarikh_vagozari, d.tarikh_vosul_vagozari, d.sharh " &
            " FROM dbo.daryaft d LEFT OUTER JOIN dbo.ashkhas a ON a.id = d.kod_pardakht_konandeh LEFT OUTER JOIN dbo.tafzil t ON t.id = d.kod_pardakht_konandeh " &
            " LEFT OUTER JOIN dbo.tafzil tb ON CONVERT(nvarchar(50), tb.id) = CONVERT(nvarchar(50), d.kod_bank_vagozari) " &
            " WHERE d.noe_daryaft IN (3, 6, 12) "
        Select Case noe
            Case 0
                sql &= " AND ISNULL(d.tarikh_vagozari, N'') = N'' AND ISNULL(d.tarikh_vosul_vagozari, N'') = N'' AND ISNULL(CONVERT(nvarchar(50), d.kod_bank_vagozari), N'') IN (N'', N'0')"
            Case 1
                sql &= " AND ISNULL(d.tarikh_vagozari, N'') <> N'' AND ISNULL(d.tarikh_vosul_vagozari, N'') = N''"
            Case Else
                ' Collected ones of the working year only.
                sql &= " AND ISNULL(d.tarikh_vosul_vagozari, N'') <> N'' AND (dbo.sal_mali(d.tarikh_vosul_vagozari) = @sal OR CONVERT(nvarchar(10), d.bayegani) = @sal)"
        End Select
        Return sql & " ORDER BY d.tarikh_chek, d.id"
    End Function

    Private Sub namayesh()
        Try
            ' @sal is used by the collected view only; the other views leave it unused.
            Dim dt As DataTable = databasetable(sql_noe(), New SqlParameter("@sal", CStr(sal_mali)))
            grid.ItemsSource = dt
            Dim jam As Double = 0
            For Each r As DataRow In dt.Rows
                If Not IsDBNull(r("ril")) Then jam += CDbl(r("ril"))
            Next
            label_jam.Content = "تعداد : " & dt.Rows.Count & "    جمع مبلغ : " & Format(jam, "#,##0")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
        ' In the cash box a cheque can go to a bank or be collected at once; at the bank it can
        ' be collected; every view but the first can step back.
        button_vagozari.Visibility = If(noe = 0, Visibility.Visible, Visibility.Collapsed)
        combo_bank.Visibility = button_vagozari.Visibility
        label_bank.Visibility = button_vagozari.Visibility
        button_vosul.Visibility = If(noe < 2, Visibility.Visible, Visibility.Collapsed)
        button_bargasht.Visibility = If(noe > 0, Visibility.Visible, Visibility.Collapsed)
    End Sub

    Private Sub combo_noe_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles combo_noe.SelectionChanged
        If combo_noe.SelectedIndex < 0 Then Exit Sub
        noe = combo_noe.SelectedIndex
        noe_asnad.Text = CType(combo_noe.SelectedItem, System.Windows.Controls.ComboBoxItem).Content.ToString
        If IsLoaded Then namayesh()
    End Sub

    Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
        namayesh()
    End Sub

    ''' <summary>
    ''' The id of the selected cheque, or 0 when no row is selected or the user may not move
    ''' cheques on the date given (the message says so).
    ''' </summary>
    Private Function id_jari() As Long
        If grid.CurrentItem Is Nothing Then Return 0
        Dim id As Long = CLng(CType(grid.CurrentItem, DataRowView)("id"))
        If dasrasi_sabt_eslah(Me.Uid, text_tarikh.Text, Module_dadeha.id_user) = False Then
            msgbox1("امکان انتقال برای شما تعریف نشده", "", 1)
            Return 0
        End If
        Return id
    End Function

    Private Function tarikh_ok() As Boolean
        If Trim(text_tarikh.Text) = "" OrElse kontrol_tarikh_salmali(text_tarikh.Text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            text_tarikh.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub sabt_asnad()
        ' The handover and collection voucher lines of the year follow the cheques.
        Try
            sqlExecute("exec dbo.update_asnad_daryaft_nazd_bank_kol")
            sqlExecute("exec dbo.update_asnad_daryaft_vosul_shodeh_kol")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
        namayesh()
    End Sub

    Private Sub button_vagozari_Click(sender As Object, e As RoutedEventArgs) Handles button_vagozari.Click
        Dim id As Long = id_jari()
        If id = 0 Then Exit Sub
        If combo_bank.SelectedValue Is Nothing Then
            payam_msgbox("بانک واگذاری را انتخاب کنید")
            combo_bank.Focus()
            Exit Sub
        End If
        If Not tarikh_ok() Then Exit Sub
        sqlExecute("update daryaft set tarikh_vagozari = @tarikh, kod_bank_vagozari = @bank where id = @id",
                   New SqlParameter("@tarikh", text_tarikh.Text), New SqlParameter("@bank", combo_bank.SelectedValue.ToString), New SqlParameter("@id", id))
        sabt_asnad()
    End Sub

    Private Sub button_vosul_Click(sender As Object, e As RoutedEventArgs) Handles button_vosul.Click
        Dim id As Long = id_jari()
        If id = 0 Then Exit Sub
        If Not tarikh_ok() Then Exit Sub
        sqlExecute("update daryaft set tarikh_vosul_vagozari = @tarikh where id = @id", New SqlParameter("@tarikh", text_tarikh.Text), New SqlParameter("@id", id))
        sabt_asnad()
    End Sub

    Private Sub button_bargasht_Click(sender As Object, e As RoutedEventArgs) Handles button_bargasht.Click
        Dim id As Long = id_jari()
        If id = 0 Then Exit Sub
        If msgbox_hazf("آیا مایلید چک فوق به مرحله قبل برگردد ؟", 4, "اصلاح وضعیت چک") <> MessageBoxResult.Yes Then Exit Sub
        If noe = 1 Then
            sqlExecute("update daryaft set tarikh_vagozari = N'', kod_bank_vagozari = N'' where id = @id", New SqlParameter("@id", id))
        Else
            ' A collected cheque goes back to the bank it was handed to, or to the cash box.
            sqlExecute("update daryaft set tarikh_vosul_vagozari = N'', kod_bank_vagozari = CASE WHEN ISNULL(tarikh_vagozari, N'') = N'' THEN N'' ELSE kod_bank_vagozari END where id = @id", New SqlParameter("@id", id))
        End If
        sabt_asnad()
    End Sub

    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        ' The main window's daftar / daryaft buttons open the payer's ledger and the receipt of
        ' the selected cheque.
        Try
            Dim r As DataRowView = CType(grid.CurrentItem, DataRowView)
            If r Is Nothing Then Exit Sub
            kode_hesab_daftar = r("kod_pardakht_konandeh").ToString
            shomareh_factor_daryaft = r("shomareh_ghabz_daryaft").ToString
            tarikh_factor_daryaft = r("tarikh_ghabz_daryaft").ToString
        Catch ex As Exception
        End Try
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        If grid.CurrentItem Is Nothing Then Exit Sub
        grid_SelectedItemChanged(Nothing, Nothing)
        wind_nemoneh_box.Text = "دریافت ها"
    End Sub
End Class
