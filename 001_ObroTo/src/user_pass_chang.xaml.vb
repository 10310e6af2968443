Imports System.Windows
Imports System.Windows.Input

Public Class user_pass_chang
    Dim cantera As Integer = 1
    Private Sub PasswordBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles PasswordBox1.KeyUp
        If e.Key = Key.Return Then
            PasswordBox2.Focus()
        End If
    End Sub

    Private Sub PasswordBox2_KeyUp(sender As Object, e As KeyEventArgs) Handles PasswordBox2.KeyUp
        If e.Key = Key.Return Then
            ok.Focus()
        End If
    End Sub

    Private Sub cancel_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles cancel.MouseDown

        Me.Close()
    End Sub

    Private Sub ok_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles ok.MouseDown

        Try

            If (PasswordBox1.Password = PasswordBox2.Password And PasswordBox1.Password > "") Then
                Dim d As New Class_date
                takdata_execute_table.sqlExecute("ALTER LOGIN [" & Replace(id_user.ToString, "]", "]]") & "] WITH  CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF ,PASSWORD='" & Replace(PasswordBox2.Password, "'", "''") & "'")
                ConnectionString = Replace(Replace(My.Computer.FileSystem.ReadAllText(ObroTo.serverdir.server_dir & "\DataModel\server.txt"), "userpass", "DB_PASSWORD_PLACEHOLDER"), "username", "lanvatro")
                conent_user_to_data(id_user.ToString, PasswordBox2.Password)
                Dim p1 = "YOUR_ENCRYPTION_KEY"
                Dim first_pws As New elrivel(p1)
                Dim Passwordenc As String = first_pws.EncryptData(PasswordBox2.Password)
                takdata_execute_table.sqlExecute("update Acc_User set acc_user_pass='" & Replace(Passwordenc, "'", "''") & "'   where  id ='" & Replace(id_user.ToString, "'", "''") & "'")
                MessageBox.Show("رمز شما با موفقیت  تغییر یافت")
                Me.Close()
            Else
                MessageBox.Show("کلمه عبور با هم  برابر نیست")
                PasswordBox2.Password = ""
                PasswordBox2.Focus()
                If cantera = 3 Then Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("عملیات ناموفق")
        End Try

        cantera += 1
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        Me.Close()
    End Sub
End Class
