Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Runs SQL typed by the system administrator on the company database (form_khadamat opens it
''' only after the supervisor password check). A batch that returns rows shows the first result
''' in the grid; otherwise the number of rows affected is shown. Errors are shown, not swallowed.
''' </summary>
Public Class sql_ejra

    Sub New()
        InitializeComponent()
        Me.Uid = "خدمات و پشتیبانی سیستم"
    End Sub

    Private Sub sql_ejra_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        text_sql.Focus()
    End Sub

    Private Sub ejra()
        Dim sql As String = text_sql.SelectedText
        ' A selection runs alone, as in a query window; otherwise the whole text.
        If Trim(sql) = "" Then sql = text_sql.Text
        If Trim(sql) = "" Then Exit Sub
        Try
            Using conecto As New SqlConnection(Module_conection.ConnectionString)
                Using command As New SqlCommand(sql, conecto)
                    command.CommandTimeout = 3000
                    conecto.Open()
                    Using reader As SqlDataReader = command.ExecuteReader()
                        Dim dt As New DataTable
                        If reader.FieldCount > 0 Then
                            dt.Load(reader)
                            grid.ItemsSource = dt
                            lab_natijeh.Content = "تعداد سطر : " & dt.Rows.Count
                        Else
                            grid.ItemsSource = Nothing
                            lab_natijeh.Content = "دستور اجرا شد . تعداد سطرهای تغییر یافته : " & reader.RecordsAffected
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            lab_natijeh.Content = ""
            msgbox1(ex.Message, "خطای اجرای دستور", 1)
        End Try
    End Sub

    Private Sub butt_ejra_Click(sender As Object, e As RoutedEventArgs) Handles butt_ejra.Click
        ejra()
    End Sub

    Private Sub sql_ejra_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.F5 Then
            e.Handled = True
            ejra()
        End If
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        Close()
    End Sub
End Class
