Imports System.Data
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Bulk SMS: the persons with a mobile number are listed, the chosen ones get the typed message
''' through send_payamak.payamak_anboh (the provider set in the ini file's sms section), one by
''' one, and each answer is listed. Opens modally from the constructor.
''' </summary>
Public Class sms
    Dim dt As DataTable

    Sub New()
        InitializeComponent()
        Me.Uid = "گزارش های جامع مدیریتی"
        Me.ShowDialog()
    End Sub

    Private Sub sms_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        dt = databasetable("SELECT id, name, mobile_1 FROM ashkhas WHERE LEN(LTRIM(RTRIM(ISNULL(mobile_1, N'')))) >= 10 ORDER BY name")
        dt.Columns.Add("entekhab", GetType(Boolean)).DefaultValue = False
        For Each r As DataRow In dt.Rows
            r("entekhab") = False
        Next
        grid.ItemsSource = dt
        text_payam.Focus()
    End Sub

    Private Sub chek_kol_Click(sender As Object, e As RoutedEventArgs) Handles chek_kol.Click
        If dt Is Nothing Then Exit Sub
        For Each r As DataRow In dt.Rows
            r("entekhab") = (chek_kol.IsChecked = True)
        Next
    End Sub

    Private Sub butt_ersal_Click(sender As Object, e As RoutedEventArgs) Handles butt_ersal.Click
        If Trim(text_payam.Text) = "" Then
            payam_msgbox("متن پیامک را وارد کنید")
            text_payam.Focus()
            Exit Sub
        End If
        If dt Is Nothing Then Exit Sub
        Dim entekhab() As DataRow = dt.Select("entekhab = true")
        If entekhab.Length = 0 Then
            payam_msgbox("هیچ شخصی انتخاب نشده است")
            Exit Sub
        End If
        If msgbox_hazf("پیامک برای " & entekhab.Length & " نفر ارسال شود ؟", 4, "ارسال پیامک") <> MessageBoxResult.Yes Then Exit Sub
        list_natijeh.Items.Clear()
        Dim matn As String = Uri.EscapeDataString(text_payam.Text)
        For Each r As DataRow In entekhab
            Dim javab As String = send_payamak.payamak_anboh(Trim(r("mobile_1").ToString), matn)
            list_natijeh.Items.Add(r("name").ToString & " : " & javab)
        Next
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        Close()
    End Sub
End Class
