''' <summary>
''' Closes when the exit image is clicked or Escape is pressed. A master check box sets every
''' CheckBox in listView1 to its own state. For each box, it writes the opposite value to the "titr"
''' section, keyed by the box's Name. Items that are not CheckBoxes fail the cast and are skipped by
''' the empty Catch.
''' </summary>
Public Class Window_titl
    Private Sub image_exit_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        Me.Close()
    End Sub
    Private Sub Window_titl_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()

        End If
    End Sub

    Private Sub chek_kol_Click(sender As Object, e As RoutedEventArgs) Handles chek_kol.Click
        For I As Integer = 0 To listView1.Items.Count - 1
            Try
                DirectCast(listView1.Items(I), System.Windows.Controls.CheckBox).IsChecked = chek_kol.IsChecked
                Dim ww, vv As String
                ww = DirectCast(listView1.Items(I), System.Windows.Controls.CheckBox).Name

                If chek_kol.IsChecked = True Then
                    vv = "False"

                Else
                    vv = "True"
                End If
                Dim mm As String
                mm = read_Write_IniFile("titr", ww, vv, True)
            Catch ex As Exception

            End Try

        Next
    End Sub
End Class
