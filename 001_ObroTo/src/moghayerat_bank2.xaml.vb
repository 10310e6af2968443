Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Bank reconciliation. The book balance of a bank is its balance on the bank account (241,
''' detail = the bank) up to the date. Cheques post to the bank only when marked passed or
''' collected, so the items that explain a difference are: cheques issued on this bank and due by
''' the date but not marked passed (the bank has most likely paid them: less), and received
''' cheques handed to this bank and due but not marked collected (more). Book balance less the
''' first plus the second is the expected statement balance; the rest is the difference.
''' Opens modally from the constructor.
''' </summary>
Public Class moghayerat_bank2

    Sub New()
        InitializeComponent()
        Me.Uid = "مغایرت گیری بانک"
        Me.ShowDialog()
    End Sub

    Private Sub moghayerat_bank2_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        text_tarikh.Text = tarikh_roz_sal()
        combo_bank.ItemsSource = databasetable("SELECT name, id FROM tafzil_hesab WHERE tepe = 1").DefaultView
        If combo_bank.Items.Count > 0 Then combo_bank.SelectedIndex = 0
    End Sub

    Private Sub butt_mohasebeh_Click(sender As Object, e As RoutedEventArgs) Handles butt_mohasebeh.Click
        If combo_bank.SelectedValue Is Nothing Then
            payam_msgbox("بانک را انتخاب کنید")
            Exit Sub
        End If
        Dim mandeh_bank As Double
        If Not Double.TryParse(text_mandeh_bank.Text, mandeh_bank) Then
            payam_msgbox("مانده صورتحساب بانک بایستی عدد باشد")
            text_mandeh_bank.Focus()
            Exit Sub
        End If
        Dim bank As String = combo_bank.SelectedValue.ToString
        Dim tarikh As String = text_tarikh.Text
        Try
            Dim mandeh_daftar As Double = num(tak_Data(
                "SELECT ISNULL(SUM(ISNULL(debit, 0) - ISNULL(credit, 0)), 0) FROM dbo.hesab_asnad_auto" &
                " WHERE moi_id = dbo.moein_auto(241) AND CONVERT(nvarchar(20), tafzil_1) = @bank" &
                " AND CONVERT(nvarchar(10), bayegani) = @sal AND tarikh <= @tarikh",
                New SqlParameter("@bank", bank), New SqlParameter("@sal", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh)))
            Dim dt As DataTable = databasetable(
                "SELECT N'چک پرداختی پاس نشده' AS noe, -1 AS alamat, p.tarikh, p.shomareh_chek, p.tarikh_chek, COALESCE(a.name, t.name) AS name, p.mablagh, p.sharh" &
                " FROM dbo.pardakht p LEFT OUTER JOIN dbo.ashkhas a ON a.id = p.kod_daryaft_konandeh LEFT OUTER JOIN dbo.tafzil t ON t.id = p.kod_daryaft_konandeh" &
                " WHERE p.noe_pardakht = 2 AND CONVERT(nvarchar(20), p.kod_pardakht_konandeh) = @bank" &
                " AND ISNULL(p.tarikh_chek, N'') <= @tarikh AND (ISNULL(p.tarikh_pass_chek, N'') = N'' OR p.tarikh_pass_chek > @tarikh)" &
                " UNION ALL " &
                "SELECT N'چک دریافتی وصول نشده', 1, d.tarikh, d.shomareh_chek, d.tarikh_chek, COALESCE(a.name, t.name), d.ril, d.sharh" &
                " FROM dbo.daryaft d LEFT OUTER JOIN dbo.ashkhas a ON a.id = d.kod_pardakht_konandeh LEFT OUTER JOIN dbo.tafzil t ON t.id = d.kod_pardakht_konandeh" &
                " WHERE d.noe_daryaft IN (3, 6, 12) AND CONVERT(nvarchar(20), d.kod_bank_vagozari) = @bank" &
                " AND ISNULL(d.tarikh_vagozari, N'') <> N'' AND d.tarikh_vagozari <= @tarikh AND ISNULL(d.tarikh_chek, N'') <= @tarikh" &
                " AND (ISNULL(d.tarikh_vosul_vagozari, N'') = N'' OR d.tarikh_vosul_vagozari > @tarikh)" &
                " ORDER BY 1, 5",
                New SqlParameter("@bank", bank), New SqlParameter("@tarikh", tarikh))
            grid.ItemsSource = dt
            Dim chek_pardakhti, chek_daryafti As Double
            For Each r As DataRow In dt.Rows
                If CInt(r("alamat")) < 0 Then
                    chek_pardakhti += num(r("mablagh").ToString)
                Else
                    chek_daryafti += num(r("mablagh").ToString)
                End If
            Next
            Dim mandeh_tatbighi As Double = mandeh_daftar - chek_pardakhti + chek_daryafti
            lab_daftar.Content = "مانده دفتر بانک : " & Format(mandeh_daftar, "#,##0")
            lab_chek_pardakhti.Content = "کسر می شود چکهای پرداختی سررسید شده و پاس نشده : " & Format(chek_pardakhti, "#,##0")
            lab_chek_daryafti.Content = "اضافه می شود چکهای واگذار شده سررسید شده و وصول نشده : " & Format(chek_daryafti, "#,##0")
            lab_mandeh_tatbighi.Content = "مانده مورد انتظار صورتحساب بانک : " & Format(mandeh_tatbighi, "#,##0")
            lab_moghayerat.Content = "مغایرت : " & Format(mandeh_bank - mandeh_tatbighi, "#,##0")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        Close()
    End Sub
End Class
