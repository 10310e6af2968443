' Sends plain-text mail through Gmail's SMTP server on port 587 with SSL. It also holds two
' helpers: one for an INI option file and one that finds a free image path in My Documents.
' Send_Email reads the sender address and the encrypted password from the options table, and the
' recipient from ashkhas. Send_Email_to_lanvatro mails the company details and a disk serial
' number to its fixed sender account, and Send_Email_to_karbaran_whith_ghofl mails Serial.txt to
' an address the user types in. Each sender catches its own exceptions, shows them through
' payam_msgbox and returns False, so callers see only a Boolean.
Imports System.Net.Mail
Module Module_email
    ''' <summary>
    ''' Returns True only after the SMTP send succeeds; a missing setting or any exception yields
    ''' False after a message box.
    ''' </summary>
    Function Send_Email(ByVal kod_daryaft_konandeh As String, ByVal Subject_email As String, ByVal body_text As String, ByVal attachment_file As String) As Boolean
        Try
            Dim message As MailMessage
            Dim attachment As Attachment

            ' When the attachment path contains a fixed Persian word, both the failure and the
            ' success message gain a second line about the saved image, so one function serves
            ' that caller too.
            Dim output_from_phototytre As Boolean = False
            If (InStr(attachment_file, "فاکتور") > 0) Then
                output_from_phototytre = True
            End If

            Dim address As String = tak_Data_shoroe("select email_address FROM options")
            Dim pass As String = tak_Data_shoroe("select email_password FROM options")
            Dim kod_shakhs As Long = 0
            ' A non-numeric code leaves kod_shakhs at 0, so the lookup runs with id=0; unless that
            ' row holds an email, the empty-address check below returns False.
            Long.TryParse(kod_daryaft_konandeh, kod_shakhs)
            Dim address_dariaft_konandeh As String = tak_Data_shoroe("select email FROM ashkhas where id=" & kod_shakhs)

            ' If any of the three values is empty, the function stops before the password is
            ' decrypted or any SMTP object is created.
            If (address = "" Or pass = "" Or address_dariaft_konandeh = "") Then
                If (output_from_phototytre = False) Then
                    payam_msgbox(". آدرس ایمیل شما یا آدرس گیرنده یا پسورد ایمیل مشخص نیست")
                Else
                    payam_msgbox("آدرس ایمیل شما یا آدرس گیرنده یا پسورد ایمیل مشخص نیست" & vbCrLf & "عکس فاکتورفوق در فولدر ( بایگانی فاکتور  ) در فهرست (نرم افزار شریک) ذخیره شد")
                End If

                Return False
            End If

            ' The password is stored encrypted in options and is decrypted only here, just before
            ' it goes into the network credential.
            Dim obj_Str_javaDaba As New elrivel("ENCRYPTION_KEY")
            pass = obj_Str_javaDaba.DecryptData(pass)

            Dim smtp_Client As New SmtpClient

            Dim mail_messge As New System.Net.Mail.MailMessage

            smtp_Client.UseDefaultCredentials = False
            smtp_Client.Credentials = New System.Net.NetworkCredential(address, pass)
            smtp_Client.Port = 587
            smtp_Client.EnableSsl = True
            smtp_Client.Host = "smtp.gmail.com"

            mail_messge = New System.Net.Mail.MailMessage
            mail_messge.From = New MailAddress(address)
            message = mail_messge

            message.To.Add(address_dariaft_konandeh)
            message.Subject = Subject_email
            message.IsBodyHtml = False
            message.Body = body_text

            ' For strings, > "" holds for any non-empty path, so an empty attachment_file sends
            ' the mail with no attachment.
            If (attachment_file > "") Then
                attachment = New System.Net.Mail.Attachment(attachment_file)
                message.Attachments.Add(attachment)
            End If


            ' Disposing the MailMessage in Finally also releases the attachment's file, whether or
            ' not Send throws; an exception still reaches the outer Catch.
            Try
                smtp_Client.Send(message)
            Finally
                message.Dispose()
            End Try
            If (output_from_phototytre = False) Then
                msgbox1("ایمیل ارسال شد", "", 0)
            Else
                payam_msgbox("ایمیل ارسال شد" & vbCrLf & "عکس فاکتور در فولدر ( بایگانی فاکتور  ) در فهرست (نرم افزار شریک) ذخیره شد")
            End If

            Return True
        Catch ex As Exception
            payam_msgbox(ex.ToString)
        End Try
        Return False
    End Function
    Function Send_Email_to_lanvatro() As Boolean
        Try
            Dim address_dariaft_konandeh As String = tak_Data("select isnull(name_sherkat,'')+' - ' +isnull(adres,'') + '  - ' + isnull(email_address,'')  from options")
            Dim moshakase_Disk As String
            Dim searcher As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
            moshakase_Disk = ""
            ' Each drive overwrites the previous value, so only the last serial WMI returns is
            ' sent. With no drives the body stays empty, and a drive with no SerialNumber makes
            ' ToString throw into the Catch.
            For Each wmi_HD As System.Management.ManagementObject In searcher.Get()
                moshakase_Disk = wmi_HD("SerialNumber").ToString()
            Next
            Dim address As String = "AlviNex@gmail.com"
            ' The SMTP password is the text file_dll_read returns for bazsazi_bank4 with every '5'
            ' character removed; Send_Email_to_karbaran_whith_ghofl derives it the same way.
            Dim pass As String = Replace(file_dll_read("bazsazi_bank4"), "5", "")

            Dim smtp_Client As New SmtpClient

            Dim mail_messge As New System.Net.Mail.MailMessage

            smtp_Client.UseDefaultCredentials = False
            smtp_Client.Credentials = New System.Net.NetworkCredential(address, pass)
            smtp_Client.Port = 587
            smtp_Client.EnableSsl = True
            smtp_Client.Host = "smtp.gmail.com"

            mail_messge = New System.Net.Mail.MailMessage
            mail_messge.From = New MailAddress(address)

            mail_messge.To.Add(address)
            mail_messge.Subject = address_dariaft_konandeh
            mail_messge.IsBodyHtml = False
            mail_messge.Body = moshakase_Disk


            smtp_Client.Send(mail_messge)
            msgbox1("تنظیمات سیستم جهت  تهیه قفل برنامه  به برنامه نویس ارسال گردید", "", 0)

            Return True
        Catch ex As Exception
            payam_msgbox(ex.ToString)
            payam_msgbox("ارسال ایمیل ناموفق")
        End Try
        Return False
    End Function
    Function Send_Email_to_karbaran_whith_ghofl() As Boolean
        Try
            ' If the typed text is not a valid address, To.Add throws and the Catch reports the
            ' failure.
            Dim address_dariaft_konandeh As String = inputbox_payam("ارسال قفل برنامه به ایمیل کاربر", "آدرس ایمیل را وارد کنید", "Name@gmail.com")
            Dim address As String = "AlviNex@gmail.com"
            Dim pass As String = Replace(file_dll_read("bazsazi_bank4"), "5", "")

            Dim smtp_Client As New SmtpClient

            Dim mail_messge As New System.Net.Mail.MailMessage

            smtp_Client.UseDefaultCredentials = False
            smtp_Client.Credentials = New System.Net.NetworkCredential(address, pass)
            smtp_Client.Port = 587
            smtp_Client.EnableSsl = True
            smtp_Client.Host = "smtp.gmail.com"

            mail_messge = New System.Net.Mail.MailMessage
            mail_messge.From = New MailAddress(address)

            mail_messge.To.Add(address_dariaft_konandeh)
            mail_messge.Subject = "ارسال فایل مربوط به قفل نرم افزار حسابداری (شریک) - zenvolor"
            mail_messge.IsBodyHtml = False
            mail_messge.Body = " سلام کاربر محترم - لطفا فایل ضمیمه این ایمیل را ( قفل برنامه )  در  فهرست    C:\Program Files (x86)\ObroTo\DataModel  کپی کنید و برای اطمینان بیشتر در فلش یا سی دی جداگانه نیز نگهداری شود- موفق باشید  "

            ' Serial.txt is read from the current working directory; if it is not there, the
            ' Attachment constructor throws and nothing is sent.
            Dim attachment As New Attachment(CurDir() & "\Serial.txt")
            mail_messge.Attachments.Add(attachment)

            smtp_Client.Send(mail_messge)
            msgbox1("قفل برنامه برای کاربر ارسال گردید", "", 0)
            Return True
        Catch ex As Exception
            payam_msgbox(ex.ToString)
            payam_msgbox("ارسال ایمیل ناموفق")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Reads a key from datamodel\option.ini under the current directory and writes new_string when
    ''' the key is missing or write_new is True. "(none)" is the missing marker, so a stored value
    ''' of (none) is overwritten too. For example, a missing key with new_string "1" is written and
    ''' "1" is returned.
    ''' </summary>
    Function read_Write_IniFile(ByVal table_name As String, ByVal fild_name As String, ByVal new_string As String, ByVal write_new As Boolean) As String
        Dim output As String = ""
        Dim objIniFile As New IniFile(CurDir() + "\datamodel\option.ini")
        output = objIniFile.GetString(table_name, fild_name, "(none)")
        If output = "(none)" Or write_new = True Then
            objIniFile.WriteString(table_name, fild_name, new_string)
            Return new_string
        End If
        Return output
    End Function
    ''' <summary>
    ''' Unlike read_Write_IniFile, a missing key is not created: with write_new False the caller
    ''' gets the "(none)" default back.
    ''' </summary>
    Function read_Write_IniFile_2(ByVal table_name As String, ByVal fild_name As String, ByVal new_string As String, ByVal write_new As Boolean) As String
        Dim output As String = ""
        Dim objIniFile As New IniFile(CurDir() + "\datamodel\option.ini")
        output = objIniFile.GetString(table_name, fild_name, "(none)")

        If write_new = True Then
            objIniFile.WriteString(table_name, fild_name, new_string)
            Return new_string
        End If
        Return output
    End Function
    ''' <summary>
    ''' Returns 1.png, 2.png or 3.png in My Documents, deleting any existing file so the name is
    ''' free. The next name is tried only when a delete fails; for example, if 1.png is locked and
    ''' 2.png does not exist, 2.png is returned. If all three deletes fail, the result is an empty
    ''' string; 4.png comes back only when an exception reaches the outer Catch.
    ''' </summary>
    Public Function get_strJPGFile() As String
        Try
            Dim file As String = ""
            file = (String.Format(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\1.png"))
            If IO.File.Exists(file) Then

                Try
                    System.IO.File.Delete(file)
                Catch ex As Exception
                    file = ""
                End Try

            End If

            If file = "" Then
                file = (String.Format(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\2.png"))
                If IO.File.Exists(file) Then

                    Try
                        System.IO.File.Delete(file)
                    Catch ex As Exception
                        file = ""
                    End Try

                End If
            End If
            If file = "" Then
                file = (String.Format(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\3.png"))

                If IO.File.Exists(file) Then

                    Try
                        System.IO.File.Delete(file)
                    Catch ex As Exception
                        file = ""
                    End Try

                End If
            End If

            Return file
        Catch ex As Exception
        End Try
        Return (String.Format(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\4.png"))
    End Function
End Module
