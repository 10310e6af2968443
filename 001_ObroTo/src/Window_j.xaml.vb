Imports System.Net
Imports System.Timers
Imports TINYLib

Public Class Window_j
    Dim p1 As String
    Dim p2 As String
    Dim p3 As String
    Dim tedad As Integer = 0
    ''' <summary>
    ''' Copies three values from the stak2 element into fields. The ToolTip becomes the download
    ''' address, and Width and Uid become parts of the expected SpecialID. This runs on Loaded,
    ''' before any key or button handler reads them.
    ''' </summary>
    Private Sub stak_2()
        ' اخزاربه متغیرهای محلی 
        p1 = stak2.ToolTip
        p2 = stak2.Width
        p3 = stak2.Uid


    End Sub
    Private Sub but1_Click(sender As Object, e As RoutedEventArgs) Handles but1.Click
        but1.ToolTip = ""

        ' An empty count box is treated as 1, so the window closes after one successful write.
        If pass_tedad.Password.ToString = "" Then
            pass_tedad.Password = "1"
        End If
        ' tedad counts successful writes in this session. Once it equals the typed count, the
        ' window closes instead of writing again. A non-numeric entry throws here, outside the
        ' Try.
        If tedad = pass_tedad.Password Then
            payam_msgbox("پایان ساخت قفل - موفق باشید - برنامه  بسته میشود")
            Me.Close()
            Exit Sub


        End If
        Try

            Dim regTinyPtr As New Guid("0CA5A93D-F6BD-4398-809A-9F767276EF77")
            Dim MyTiny As Tiny
            ' The device object is created from its registered COM class ID. Initialize is set
            ' before any field is read and cleared at the end of the With block.
            MyTiny = Activator.CreateInstance(Type.GetTypeFromCLSID(regTinyPtr))
            MyTiny.Initialize = True


            Dim SerNum As String
            Dim sabet, mosayar As String
            With MyTiny
                If .TinyErrCode = 0 Then
                    .ShowTinyInfo = True
                    SerNum = .SerialNumber
                    sabet = .SpecialID
                    mosayar = .DataPartition

                    ' The device is written only if its SpecialID is p3 & p2 repeated twice. For
                    ' example, Uid "AB" and Width 12 give "AB12AB12". Any other device only gets
                    ' the "not" tooltip.
                    If sabet = p3 & p2 & p3 & p2 Then


                        ' The new partition data is the serial number run through
                        ' elrivel.EncryptData, keyed by the SpecialID. The label then shows the
                        ' value read back.
                        .DataPartition = DecryptData2(SerNum, sabet)
                        lab1.Content = .DataPartition
                        payam_msgbox("قفل فعال شد")
                        tedad += 1
                    Else
                        but1.ToolTip = "not"
                    End If
                End If
                .Initialize = False
            End With


        Catch ex As Exception
            payam_msgbox("مشکل دارد")
        End Try

    End Sub
    ''' <summary>
    ''' The first argument is the data and the second is the elrivel key. The result is the output
    ''' of EncryptData.
    ''' </summary>
    Function DecryptData2(ByVal encryptedtext As String, ByVal encryptedtext2 As String) As String

        Dim Input, input2 As String
        Dim Output As String
        Input = encryptedtext.ToString
        input2 = encryptedtext2.ToString

        Dim dada As New elrivel(input2)
        Output = dada.EncryptData(Input)
        Return Output

    End Function
    ''' <summary>
    ''' Reads the device's data partition and shows it without changing anything.
    ''' </summary>
    Private Sub but0_Click(sender As Object, e As RoutedEventArgs) Handles but0.Click

        Dim regTinyPtr As New Guid("0CA5A93D-F6BD-4398-809A-9F767276EF77")

        Dim MyTiny As Tiny
        MyTiny = Activator.CreateInstance(Type.GetTypeFromCLSID(regTinyPtr))
        MyTiny.Initialize = True

        With MyTiny
            If .TinyErrCode = 0 Then
                .ShowTinyInfo = True

                lab1.Content = .DataPartition


            End If
            .Initialize = False
        End With
    End Sub
    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The lock panel stays hidden until the Enter-key password check succeeds.
        stac_ghofl.Visibility = Windows.Visibility.Collapsed

        stak_2()
    End Sub
    Private Sub pass_box_KeyDown(sender As Object, e As Input.KeyEventArgs) Handles pass_box.KeyDown, pass_tedad.KeyDown
        If e.Key = Key.Enter Then

            ' بررسی و امنیت 
            Dim a, a1, a2 As String
            a = p1
            Dim Form1 As Net.WebClient = New Net.WebClient

            a2 = ""
            ' بخش اول
            Try
                ' Any download failure is swallowed, leaving a2 empty so the Else branch reports
                ' it.
                a2 = (Form1.DownloadString(a))
            Catch ex As Exception
            End Try

            If a2 > "" Then
                Dim a3 As String
                Dim c As Integer
                a1 = ""
                c = 0
                ' Rejects text that has seven identical characters in a row. c resets on every
                ' change and first exceeds 5 at the seventh repeat.
                For I As Integer = 1 To Len(a2)
                    a3 = Mid(a2, I, 1)
                    If a1 = a3 Then
                        c = c + 1
                    Else
                        c = 0
                    End If
                    If c > 5 Then

                        payam_msgbox("مشکل در ارتباط")
                        Exit Sub
                    End If

                    a1 = a3
                Next


                ' بررسی امنیتی
                If pass_box.Password = Mid(a2, 4, 3) & Mid(a2, 10, 1) & Mid(a2, Len(a2) - 5, 3) Then
                    ' The expected password is characters 4 to 6, character 10, and three
                    ' characters starting at length minus 5. For "ABCDEFGHIJKLMNOP" this gives
                    ' "DEFJKLM". On a match, the password panel is swapped for the lock panel.
                    stac_ghofl.Visibility = Windows.Visibility.Visible
                    stac_pass.Visibility = Windows.Visibility.Collapsed

                    Exit Sub
                End If
            Else
                payam_msgbox(" مشکل در دریافت اطلاعات از فایل")

            End If


        End If
    End Sub
End Class
