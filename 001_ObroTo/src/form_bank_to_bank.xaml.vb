''' <summary>
''' Runs a transfer script between the two databases named in bank_az and bank_to for a date range.
''' The click handler checks the user level, asks for confirmation, checks both names with
''' bank_mojood, fills the script's placeholders and runs it, then starts the automatic posting
''' step.
''' </summary>
Public Class form_bank_to_bank

    Private Sub butt_enteghal_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles butt_enteghal.Click
        ' Only users whose noe_user is 1 or lower may continue.
        If noe_user > 1 Then
            payam_msgbox("امکان دسترسی وجود ندارید")
            Exit Sub
        End If
        If msgbox_hazf("آیا مایلید اطلاعات از بانک   " & bank_az.Text & " به بانک  " & bank_to.Text & "منتقل گردد ؟", 4, "انتقال اطلاعات بین بانک ها ") <> vbYes Then
            Exit Sub
        End If

        Try
            ' Both names must exist as databases, and a lookup error also stops the transfer.
            If Not bank_mojood(bank_az.Text) OrElse Not bank_mojood(bank_to.Text) Then
                payam_msgbox("نام بانک معتبر نیست")
                Exit Sub
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Exit Sub
        End Try

        update_frosh_ok = False : update_kharid_ok = False : update_daryaft_ok = False : update_pardakht_ok = False

        Dim Str__sql As String = file_dll_read("bank_to_bank")
        ' Single quotes are doubled before each value replaces its placeholder, e.g. O'Neil
        ' becomes O''Neil.
        Str__sql = Replace(Str__sql, "1300/01/01", Replace(tarikh_az.text, "'", "''"))
        Str__sql = Replace(Str__sql, "1300/12/29", Replace(tarikh_ta.text, "'", "''"))

        Str__sql = Replace(Str__sql, "bank_az", Replace(bank_az.Text, "'", "''"))
        Str__sql = Replace(Str__sql, "bank_to", Replace(bank_to.Text, "'", "''"))

        Try
            sqlExecute_bank_to_bank(Str__sql)
            ' This runs only if the script finished without an exception.
            sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Function bank_mojood(ByVal name_bank As String) As Boolean
        Using sqlConnection1 As New SqlClient.SqlConnection(ConnectionString)
            Using comm As New SqlClient.SqlCommand("SELECT DB_ID(@name_bank)", sqlConnection1)
                comm.Parameters.AddWithValue("@name_bank", name_bank)
                sqlConnection1.Open()
                Dim natije As Object = comm.ExecuteScalar()
                ' DB_ID gives NULL for an unknown database, so only an existing name returns True.
                Return natije IsNot Nothing AndAlso Not IsDBNull(natije)
            End Using
        End Using
    End Function

    Private Sub sqlExecute_bank_to_bank(ByVal Str__Sql As String)
        Try
            Dim comm As SqlClient.SqlCommand
            Using sqlConnection1 As New SqlClient.SqlConnection(ConnectionString)
                comm = New SqlClient.SqlCommand(Str__Sql, sqlConnection1)
                ' The timeout is in seconds.
                comm.CommandTimeout = 100000

                With comm
                    .Connection.Open()
                    .ExecuteNonQuery()
                End With
            End Using

            payam_msgbox("اطلاعات از بانک " & bank_az.Text & " به بانک  " & bank_to.Text & "منتقل گردید")

        Catch ex As Exception
            ' The error goes back to the click handler, which shows it and skips posting.
            Throw
        End Try

    End Sub

End Class
