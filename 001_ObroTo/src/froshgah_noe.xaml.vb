' Reads which of three radio buttons is checked, asks the user to confirm that choice, then writes
' two columns of the options table and closes the window.
Imports System.Windows
Imports System.Windows.Controls

Imports Intek.PcPosLibrary

Public Class froshgah_noe
    ''' <summary>
    ''' This is a field rather than a local, so it keeps the last choice between clicks; with
    ''' nothing checked, the previous index is reused.
    ''' </summary>
    Dim noe As Integer = 0
    Private Sub Button_Click_1(sender As Object, e As RoutedEventArgs)
        Dim noe_str = ""
        If tala.IsChecked = True Then
            noe = 0
            noe_str = tala.Content
        End If
        If not_tala.IsChecked = True Then
            noe = 1
            noe_str = not_tala.Content
        End If
        If tolidi.IsChecked = True Then
            noe = 2
            noe_str = tolidi.Content
        End If

        If MessageBox.Show("آیا مایلید سیستم  " & noe_str & " نصب شود ؟ ", "انتخاب سیستم", MessageBoxButton.YesNo) = MessageBoxResult.Yes Then
            ' kod_sayer1 becomes '1' only for the third choice and '0' for the other two.
            If noe = 2 Then
                sqlExecute("update options set kod_sayer1='1'")
            Else
                sqlExecute("update options set kod_sayer1='0'")
            End If

            Dim item_Entekhab As Integer = noe

           
            ' Choice 2 is stored as 1, so picking the third option writes kod_sayer1='1' and
            ' item='1'.
            If noe > 1 Then
                item_Entekhab = 1 ' ==>     << 1 ~> "Yourself to enter the base number" >> چون گزینه تولیدی همان گزینه میل خود هست از جهت جلوگیری از ایجاد گزینه جدید در دیتابیس
            End If

            sqlExecute("update options set item='" & item_Entekhab & "'")
           
            payam_msgbox(noe_str & " نصب شد  ")
            Me.Close()
        End If
    End Sub
End Class
