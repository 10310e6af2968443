' Hands material to the Telegram desktop program through the clipboard and then starts it, so the
' user can paste. telegram_safheh captures the primary screen to a PNG and places the image on the
' clipboard, and telegram_html exports a report to HTML and places the file itself as a file drop
' list. Both read the program location from the frosh/telegram ini setting, ask for it through
' Open_Files_telegram when it is empty, and write temporary files to Documents named 1, 2 or 3.
' Failures go to khata_telegram, which may clear the stored location.
Imports System.Drawing.Imaging
Imports System.Windows.Media.Imaging
Imports DevExpress.XtraPdfViewer
Imports DevExpress.Xpf.PivotGrid
Imports System.Security.Cryptography

Module telegram_model

    Sub telegram_safheh()
        Dim telegram As String

        ' The setting is read with False and written with True. It holds the full executable path,
        ' then ***, then the executable name.
        telegram = read_Write_IniFile("frosh", "telegram", "", False)

        If telegram = "" Then
            telegram = Open_Files_telegram()
            ' An empty answer is stored as empty too, so the Return below ends this call and the
            ' next call asks again.
            read_Write_IniFile("frosh", "telegram", telegram, True)

        End If

        If telegram = "" Then
            Return
        End If

        ' Clearing first means a failure before SetImage leaves the clipboard empty rather than
        ' holding older content.
        System.Windows.Clipboard.Clear()

        Try

            Dim areawidth As Integer = CInt(System.Windows.SystemParameters.PrimaryScreenWidth)
            Dim areaHeight As Integer = CInt(System.Windows.SystemParameters.PrimaryScreenHeight)


            Dim printscreen As System.Drawing.Bitmap
            printscreen = New System.Drawing.Bitmap(areawidth, areaHeight)
            Dim position As New System.Drawing.Size(printscreen.Width, printscreen.Height)
            Dim graphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(printscreen)
            Try
                ' Copies from the top-left corner of the primary screen at the bitmap's full size,
                ' and the Graphics is disposed even if the copy throws.
                graphics.CopyFromScreen(0, 0, 0, 0, position)
            Finally
                graphics.Dispose()
            End Try


            Dim s As String = ""

            Try

                ' Tries 1.png, then 2.png, then 3.png in Documents. A file that cannot be deleted,
                ' for example one still open, moves on to the next name. If all three fail, s
                ' stays empty, Save throws, and the outer Try shows the error without starting
                ' Telegram.
                s = String.Format(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\1.png")
                If System.IO.File.Exists(s) Then
                    Try
                        System.IO.File.Delete(s)
                    Catch ex As Exception
                        s = ""
                    End Try
                End If
                If s = "" Then
                    s = String.Format(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\2.png")
                    If System.IO.File.Exists(s) Then
                        Try
                            System.IO.File.Delete(s)
                        Catch ex As Exception
                            s = ""
                        End Try
                    End If
                End If
                If s = "" Then
                    s = String.Format(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\3.png")
                    If System.IO.File.Exists(s) Then
                        Try
                            System.IO.File.Delete(s)
                        Catch ex As Exception
                            s = ""
                        End Try
                    End If
                End If




            Catch ex As Exception

            End Try

            Try
                printscreen.Save(s)
            Finally
                printscreen.Dispose()
            End Try
            Dim img As New BitmapImage

            img.BeginInit()
            ' OnLoad makes EndInit read the whole file into memory and release it, so the PNG is
            ' not left open and a later call can delete it.
            img.CacheOption = BitmapCacheOption.OnLoad
            img.UriSource = New Uri(s)
            img.EndInit()
            System.Windows.Clipboard.SetImage(img)

            ' Example: "C:\Apps\Telegram.exe***Telegram.exe" gives str_telegram
            ' "C:\Apps\Telegram.exe" and End_telegram "Telegram.exe". Without "***", InStr returns
            ' 0 and Left throws, which the outer Try reports.
            Dim str_telegram As String = Left(telegram, InStr(telegram, "***") - 1)
            Dim End_telegram As String = Right(telegram, Len(telegram) - (Len(str_telegram) + 3))

            ' A setting that ends in *** gives an empty name, so it is cleared and the next call
            ' asks for the program again.
            If End_telegram.ToString = "" Then
                read_Write_IniFile("frosh", "telegram", "", True)
                payam_msgbox("مشکل در نام فایل اجرایی تلگرام ..دوباره اقدام شود")
                Exit Sub

            End If

            Dim P As New Process()
            P.StartInfo.UseShellExecute = True
            ' With shell execution, the working directory is where the file name is looked up, so
            ' FileName can be the bare name. Removing that name from the full path leaves the
            ' folder, for example C:\Apps\.
            P.StartInfo.WorkingDirectory = Replace(str_telegram, End_telegram, "")
            P.StartInfo.FileName = End_telegram

            P.Start()
        Catch ex As Exception
            khata_telegram(telegram, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Exports the report as HTML and puts the file itself, not its text, on the clipboard as a
    ''' file drop list. Then it starts Telegram the same way telegram_safheh does.
    ''' </summary>
    ''' <summary>
    ''' Shows why Telegram did not start; a stored setting without "***" (folder***exe) is cleared.
    ''' </summary>
    Sub khata_telegram(ByVal telegram As String, ByVal ex As Exception)
        ' Both Catch blocks end here, so a failed capture, save, export, clipboard call or launch
        ' is reported the same way. A setting that has its *** keeps its value.
        If InStr(telegram, "***") = 0 Then read_Write_IniFile("frosh", "telegram", "", True)
        payam_msgbox(ex.Message)
    End Sub

    Sub telegram_html(ByVal report As DevExpress.XtraReports.UI.XtraReport)
        ' The flag is reset on entry, before any check, so it is False even when the method
        ' returns early with no Telegram path.
        ersal_to_telegram = False
        Dim telegram As String

        telegram = read_Write_IniFile("frosh", "telegram", "", False)

        If telegram = "" Then
            telegram = Open_Files_telegram()
            read_Write_IniFile("frosh", "telegram", telegram, True)

        End If

        If telegram = "" Then
            Return
        End If

        ' This clear goes through the WPF clipboard. The file list below goes through the Windows
        ' Forms clipboard after a second clear, and both act on the same system clipboard.
        System.Windows.Clipboard.Clear()

        Try

            Dim s As String = ""

            Try

                ' Uses the same 1, 2, 3 fallback as the screenshot, with .Html names. If none can
                ' be deleted, s is empty when it reaches ExportToHtml.
                s = String.Format(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\1.Html")
                If System.IO.File.Exists(s) Then
                    Try
                        System.IO.File.Delete(s)
                    Catch ex As Exception
                        s = ""
                    End Try
                End If
                If s = "" Then
                    s = String.Format(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\2.Html")
                    If System.IO.File.Exists(s) Then
                        Try
                            System.IO.File.Delete(s)
                        Catch ex As Exception
                            s = ""
                        End Try
                    End If
                End If
                If s = "" Then
                    s = String.Format(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\3.Html")
                    If System.IO.File.Exists(s) Then
                        Try
                            System.IO.File.Delete(s)
                        Catch ex As Exception
                            s = ""
                        End Try
                    End If
                End If


            Catch ex As Exception

            End Try

            report.ExportToHtml(s)
            Dim fileList As New System.Collections.Specialized.StringCollection
            fileList.Add(s)
            System.Windows.Forms.Clipboard.Clear()
            ' Only the path goes on the clipboard, so the exported file stays in Documents after
            ' this returns until a later call deletes it to reuse the name.
            System.Windows.Forms.Clipboard.SetFileDropList(fileList)

            ' Parsed the same way as in telegram_safheh. A setting without *** throws here, and
            ' khata_telegram then clears it.
            Dim str_telegram As String = Left(telegram, InStr(telegram, "***") - 1)
            Dim End_telegram As String = Right(telegram, Len(telegram) - (Len(str_telegram) + 3))

            If End_telegram.ToString = "" Then
                read_Write_IniFile("frosh", "telegram", "", True)
                payam_msgbox("مشکل در نام فایل اجرایی تلگرام ..دوباره اقدام شود")
                Exit Sub

            End If

            Dim P As New Process()
            P.StartInfo.UseShellExecute = True
            P.StartInfo.WorkingDirectory = Replace(str_telegram, End_telegram, "")
            P.StartInfo.FileName = End_telegram

            P.Start()
        Catch ex As Exception
            khata_telegram(telegram, ex)
        End Try

    End Sub


End Module
