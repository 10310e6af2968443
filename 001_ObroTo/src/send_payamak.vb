Imports System.Net
Imports System.Text
Imports System.IO

''' <summary>
''' Sends SMS messages by building an HTTP GET URL from the "sms" settings section and reading the
''' gateway's reply, and queries the account credit through a form POST. The two send functions work
''' the same way: they trim the number to its last ten characters, build a query string with default
''' parameter names, rename those names through the fild1 to fild5 settings, and switch to a
''' different parameter set when the host contains a particular gateway marker. Only payamak_frosh
''' checks the active_payamak switch and escapes the message text itself. Every function returns a
''' display string: a confirmation, the server reply, or the caught exception's message.
''' </summary>
Module send_payamak

    ' payam comes URL-encoded (the sms screen escapes it); payamak_frosh escapes its own text.
    Public Function payamak_anboh(ByVal shomareh As String, ByVal payam As String) As String
        Dim paytakHost As String
        Dim adad1 As String
        Dim adad2 As String
        Dim pass As String
        payamak_anboh = ""
        ' An empty number returns "" without touching settings or the network, so callers cannot
        ' tell it apart from an inactive sender by the result alone.
        If shomareh = "" Then
            Exit Function
        End If
        ' Keeps the last ten characters, so "09001112233" becomes "9001112233"; a shorter number
        ' is kept whole.
        shomareh = Right(shomareh, 10)

        paytakHost = read_Write_IniFile("sms", "host", "", False)
        adad1 = read_Write_IniFile("sms", "originator", "", False)
        adad2 = read_Write_IniFile("sms", "username", "", False)
        pass = read_Write_IniFile("sms", "password", "", False)

        Dim request As HttpWebRequest
        Dim Response As HttpWebResponse = Nothing
        Dim Uri As String

        Try
            ' The message is appended unescaped here because it is expected to be encoded already;
            ' only the originator and number are trimmed.
            Uri = paytakHost + "?from=" + RTrim(LTrim(adad1)) + "&to=" + RTrim(LTrim(shomareh)) + "&msg=" + payam + "&uname=" + adad2 + "&pass=" + pass
            ' Each name defaults to the built-in one, so with no fild settings the replacements
            ' below leave the URL unchanged.
            Dim from As String = read_Write_IniFile("sms", "fild1", "from", False) + "="
            Dim to1 As String = read_Write_IniFile("sms", "fild2", "to", False) + "="
            Dim msg As String = read_Write_IniFile("sms", "fild3", "msg", False) + "="
            Dim uname As String = read_Write_IniFile("sms", "fild4", "uname", False) + "="
            Dim pass1 As String = read_Write_IniFile("sms", "fild5", "pass", False) + "="

            ' Replace acts on every occurrence anywhere in the URL, including the host and message
            ' text, not only on the parameter names.
            Uri = Replace(Uri, "from=", from)
            Uri = Replace(Uri, "to=", to1)
            Uri = Replace(Uri, "msg=", msg)
            Uri = Replace(Uri, "uname=", uname)
            Uri = Replace(Uri, "pass=", pass1)

            If InStr(paytakHost.ToLower, "//ip.sms.ir") > 0 Then
                Uri = paytakHost + "?user=" + adad2 + "&pass=" + pass + "&text=" + RTrim(LTrim(payam)) + "&to=" + RTrim(LTrim(shomareh)) + "&lineNo=" + RTrim(LTrim(adad1))
            End If

            request = WebRequest.Create(Uri) 'Adress WebService
            ' Waits 300 ms before each request is sent.
            Threading.Thread.Sleep(300)

            Response = request.GetResponse()
            Response.Close()
            ' Success only means GetResponse did not throw; the reply body is not read.
            payamak_anboh = "ارسال پیامک به شماره : " + shomareh

        Catch e As Exception
            payamak_anboh = e.Message
        End Try
    End Function


    Public Function payamak_frosh(ByVal shomareh As String, ByVal payam As String) As String
        Dim paytakHost As String
        Dim adad1 As String
        Dim adad2 As String
        Dim pass As String
        payamak_frosh = ""
        ' When the switch is missing, the default "False" applies, so sending stays off until the
        ' setting is written.
        If read_Write_IniFile("sms", "active_payamak", "False", False) = "False" Then
            Exit Function
        End If
        If shomareh = "" Then
            Exit Function
        End If
        shomareh = Right(shomareh, 10)
        paytakHost = read_Write_IniFile("sms", "host", "", False)
        adad1 = read_Write_IniFile("sms", "originator", "", False)
        adad2 = read_Write_IniFile("sms", "username", "", False)
        pass = read_Write_IniFile("sms", "password", "", False)

        Dim request As HttpWebRequest
        Dim Response As HttpWebResponse = Nothing
        Dim Uri As String

        Try
            ' Unlike payamak_anboh, the raw text is escaped here, so Persian text and "&" reach
            ' the gateway intact.
            Uri = paytakHost + "?from=" + RTrim(LTrim(adad1)) + "&to=" + RTrim(LTrim(shomareh)) + "&msg=" + System.Uri.EscapeDataString(payam) + "&uname=" + adad2 + "&pass=" + pass
            Dim from As String = read_Write_IniFile("sms", "fild1", "from", False) + "="
            Dim to1 As String = read_Write_IniFile("sms", "fild2", "to", False) + "="
            Dim msg As String = read_Write_IniFile("sms", "fild3", "msg", False) + "="
            Dim uname As String = read_Write_IniFile("sms", "fild4", "uname", False) + "="
            Dim pass1 As String = read_Write_IniFile("sms", "fild5", "pass", False) + "="

            Uri = Replace(Uri, "from=", from)
            Uri = Replace(Uri, "to=", to1)
            Uri = Replace(Uri, "msg=", msg)
            Uri = Replace(Uri, "uname=", uname)
            Uri = Replace(Uri, "pass=", pass1)

            If InStr(paytakHost.ToLower, "http://ip.sms.ir") > 0 Then
                Uri = paytakHost + "?user=" + adad2 + "&pass=" + pass + "&text=" + System.Uri.EscapeDataString(RTrim(LTrim(payam))) + "&to=" + RTrim(LTrim(shomareh)) + "&lineNo=" + RTrim(LTrim(adad1))
            End If

            request = WebRequest.Create(Uri) 'Adress WebService
            Response = request.GetResponse()
            ' StatusDescription is read before Close, because the response is released after that.
            payamak_frosh = "Response: " + Response.StatusDescription + "           ارسال پیامک به شماره : " + shomareh
            Response.Close()
        Catch e As Exception
            payamak_frosh = e.Message
        End Try
    End Function

    Public Function payamak_credit(host As String, originator As String, username As String, password As String, shomareh As String, payam As String) As String
        Dim dataStream As Stream = Nothing
        Dim response As WebResponse = Nothing
        Dim reader As StreamReader = Nothing

        Try
            ' The request always goes to this fixed address, whatever host is passed in.
            host = "http://203.0.113.10/class/sms/webservice/get_credit.php"


            ' Create a request using a URL that can receive a post.
            Dim request As WebRequest = WebRequest.Create(host)
            ' Set the Method property of the request to POST.
            request.Method = "POST"
            ' Create POST data and convert it to a byte array.
            Dim postData As String = "op=credit&uname=" + username + "&pass=" + password
            ' ContentLength below is the UTF-8 byte count, which exceeds the character count for
            ' non-ASCII credentials.
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)
            ' Set the ContentType property of the WebRequest.
            request.ContentType = "application/x-www-form-urlencoded"
            ' Set the ContentLength property of the WebRequest.
            request.ContentLength = byteArray.Length
            ' Get the request stream.
            dataStream = request.GetRequestStream()
            ' Write the data to the request stream.
            dataStream.Write(byteArray, 0, byteArray.Length)
            ' Close the Stream object.
            dataStream.Close()
            ' Get the response.
            response = request.GetResponse()
            ' Display the status.
            Console.WriteLine((CType(response, HttpWebResponse)).StatusDescription)
            ' Get the stream containing content returned by the server.
            dataStream = response.GetResponseStream()
            ' Open the stream using a StreamReader for easy access.
            reader = New StreamReader(dataStream)
            ' Read the content.
            Dim responseFromServer As String = reader.ReadToEnd()
            ' Display the content.
            Console.WriteLine(responseFromServer)
            ' Clean up the streams.
            reader.Close()
            dataStream.Close()
            response.Close()

            Debug.WriteLine(responseFromServer)
            ' The returned text is the whole reply body with a "Response: " prefix; nothing is
            ' parsed from it.
            payamak_credit = "Response: " + responseFromServer
        Catch e As Exception
            payamak_credit = e.Message
        Finally
            ' These closes run on both paths, so objects opened before an exception are still
            ' released.
            If reader IsNot Nothing Then reader.Close()
            If dataStream IsNot Nothing Then dataStream.Close()
            If response IsNot Nothing Then response.Close()
        End Try
    End Function
End Module
