Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Docking
Imports DevExpress.Xpf.Grid
Imports System.Windows.Controls
''' <summary>
''' Form that reads the company details and mobile number from the options table, strips line breaks
''' from the typed text, and sends one combined message through moshtari.send_sms_tlegram_php.
''' </summary>
Public Class telegram
    Private ReadOnly ww As New Win_Nemoneh
    Private Sub button_ersal_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles button_ersal.Click
        Try
            ' The company name and address are joined with two spaces in SQL.
            Dim sherkat As String = StoredProcedures.str_num(takdata_execute_table.tak_Data(" SELECT name_sherkat+'  '+adres  FROM options"))
            Dim hamrah As String = StoredProcedures.str_num(takdata_execute_table.tak_Data("SELECT hamrah  FROM options"))
            ' Keeps only the last 10 characters, so an 11-character number loses its first one.
            hamrah = Right(hamrah, 10)
            ' Keeps the last 150 characters, so an overly long name and address loses its
            ' beginning.
            sherkat = Right(sherkat, 150)
            ' Selecting all first makes Selection.Text return the whole document text.
            text_sayer.SelectAll()
            Dim str_payam As String = Trim(LTrim(text_sayer.Selection.Text))
            Dim s As String
            Dim a As String = ""
            ' Drops carriage returns and line feeds so the message goes out as one line.
            For i As Integer = 1 To Len(str_payam)
                s = Mid(str_payam, i, 1)
                ' A character that makes Asc throw is silently dropped instead of aborting the
                ' message.
                Try
                    Select Case Asc(s)
                        Case 13, 10
                        Case Else
                            a = a & s
                    End Select
                Catch ex As Exception

                End Try
            Next
            Dim payam As String = Convert.ToString(sherkat & " " & "همراه" & " : " & hamrah & " " & "پیام" & " : " & a & " ")
            ' The success box is shown only if this call returns without throwing; any earlier
            ' failure lands in the outer Catch instead.
            moshtari.send_sms_tlegram_php(payam)
            module_payamha.payam_msgbox("پیام ارسال شد")
        Catch ex As Exception
            module_payamha.payam_msgbox("مشکل در ارسال پیام")
        End Try
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Hands this control to the window held in ww, which the exit button later closes.
        ww.user_control = Me
    End Sub

   
    Private Sub button_exit_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles button_exit.Click
        ww.Close()
    End Sub
End Class
