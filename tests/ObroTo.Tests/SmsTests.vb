Imports System.Net
Imports System.Threading.Tasks

' The sms job (send_payamak) sends its text as the msg field of a GET to the gateway that
' [sms] host in datamodel\option.ini names; here a listener on this machine stands in for it.
Public Class SmsTests

    <Fact>
    Public Sub sms_text_with_ampersand_hash_and_persian_arrives_whole()
        Const matn As String = "A & B=2 #5 سلام"
        Dim old As String = CurDir()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(dir, "datamodel"))
        Dim tcp As New Sockets.TcpListener(IPAddress.Loopback, 0)
        tcp.Start()
        Dim port As Integer = CType(tcp.LocalEndpoint, IPEndPoint).Port
        tcp.Stop()
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/sms/")
        listener.Start()
        Dim got = Function(send As Action) As String
                      Dim t = Task.Run(Function()
                                           Dim c = listener.GetContext()
                                           Dim m = c.Request.QueryString("msg")
                                           c.Response.StatusCode = 200
                                           c.Response.Close()
                                           Return m
                                       End Function)
                      send()
                      Return If(t.Wait(10000), t.Result, "(none)")
                  End Function
        Try
            ChDir(dir)
            For Each kv In {"active_payamak=True", "host=http://127.0.0.1:" & port & "/sms/send", "originator=3000", "username=u", "password=p"}
                ObroTo.Module_email.read_Write_IniFile("sms", Split(kv, "=")(0), Split(kv, "=", 2)(1), True)
            Next
            Assert.Equal(matn, got(Sub() ObroTo.send_payamak.payamak_frosh("09121234567", matn)))
            Assert.Equal(matn, got(Sub() ObroTo.send_payamak.payamak_anboh("09121234567", Uri.EscapeDataString(matn))))
        Finally
            listener.Close()
            ChDir(old)
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
