' Shows the profit for one invoice in a small popup window. On load it sums two price columns over
' the frosh rows that match sal_mali, the tarikh date and the shomareh number, leaving out
' noe_frosh types 7 and 8. It then shows both sums and their difference. Any key, mouse press or
' loss of keyboard focus closes the window.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Data.SqlClient


Public Class sod_factor

    ''' <summary>
    ''' The caller must set both values before the window loads, because Loaded reads them as query
    ''' parameters and for the title.
    ''' </summary>
    Public Property shomareh As String = "" 'i define a public property whose data is public
    Public Property tarikh As String = "" 'i define a public property whose data is public


    Private Sub sod_factor_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try


            Dim dt As New DataTable
            ' With no GROUP BY, this aggregate query returns exactly one row.
            Dim Command As String = "select sum(isnull(ghimat_tamam_shodeh_frosh,0)) ,sum(isnull(arzesh_kol,0))  from frosh where bayegani =@bayegani and tarikh_frosh =@tarikh and frosh_shomareh_factor =@shomareh  and  not noe_frosh in(7,8)  "
            Dim da As New SqlClient.SqlDataAdapter(Command, Module_conection.ConnectionString)
            da.SelectCommand.Parameters.AddWithValue("@bayegani", CStr(Module_dadeha.sal_mali))
            da.SelectCommand.Parameters.AddWithValue("@tarikh", If(tarikh, ""))
            da.SelectCommand.Parameters.AddWithValue("@shomareh", If(shomareh, ""))
            da.SelectCommand.CommandTimeout = 10000
            da.Fill(dt)

            Dim mm = dt.Select
            Dim m As List(Of DataRow) = mm.ToList()
            Dim rc As Double
            Dim zarib As Double
            Dim sared As Double
            ' Only one row arrives, so the loop just reads its two sums.
            For Each row In m
                zarib = StoredProcedures.num(row.ItemArray(0).ToString())
                rc = StoredProcedures.num(row.ItemArray(1).ToString())
            Next

            ' For example, sums of 1000 for arzesh_kol and 700 for the other column give 300.
            sared = rc - zarib
            t4.Content = Module1.format_ril(rc)
            t5.Content = Module1.format_ril(zarib)
            t6.Content = Module1.format_ril(sared)
            text_titr.Text = "سود و زیان فاکتور شماره  " & shomareh & " در تاریخ " & tarikh
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        ' This check runs after the Try, so an empty number closes the window even when the query
        ' failed.
        If shomareh = "" Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each of these three handlers closes the window, so it acts as a popup that is dismissed by
    ''' any interaction.
    ''' </summary>
    Private Sub sod_factor_LostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles Me.LostKeyboardFocus
        Try
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub sod_factor_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles Me.PreviewKeyDown
        Try
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub sod_factor_PreviewMouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles Me.PreviewMouseDown
        Try
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub
End Class
