Partial Public Class combobox_anbarha
    Sub New()

        ' این فراخوانی برای طراح لازم است.
        InitializeComponent()

        ' قسمتی که لازم است بعد از فراخوانی مقداردهی اول انجام شود.

    End Sub

    Private Sub combobox_vahed_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
        comboBoxEdit1.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.tafzil")
    End Sub
End Class
