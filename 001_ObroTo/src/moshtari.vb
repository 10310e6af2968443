Imports System.Net

''' <summary>
''' Notices to the program's support (telegram form, and oprator when the shop's name or mobile
''' changes).
''' </summary>
Module moshtari
    ''' <summary>
    ''' Sends msg over HTTP, as send_payamak does, to the address in option.ini [sms] telegram_host
    ''' (a page taking the text as msg). With no address set nothing is sent and "" comes back;
    ''' otherwise the server's answer or the error text.
    ''' </summary>
    Public Function send_sms_tlegram_php(ByVal msg As String) As String
        send_sms_tlegram_php = ""
        Dim host As String = Trim(read_Write_IniFile("sms", "telegram_host", "", False))
        If host = "" Then Exit Function
        Try
            Dim request As HttpWebRequest = WebRequest.Create(host & "?msg=" & Uri.EscapeDataString(If(msg, "")))
            Dim Response As HttpWebResponse = request.GetResponse()
            send_sms_tlegram_php = Response.StatusDescription
            Response.Close()
        Catch e As Exception
            send_sms_tlegram_php = e.Message
        End Try
    End Function
End Module
