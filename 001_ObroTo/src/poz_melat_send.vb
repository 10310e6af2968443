' Sends a card-reader debit request over TCP and records a bank receipt for a sale. The
' constructor stores the request fields and calls send_msg at once. send_msg makes sure the
' POSPC_BPM Windows service exists and is started, builds a JSON-style string from the non-empty
' fields, connects to the given IP and port, and sends the bytes. The properties hold sale and
' bank data that daryaft_bank reads through their backing fields. daryaft_bank then inserts a
' receipt and hands over to sabt_daryaft, which marks the new rows and posts each one through a
' stored procedure.
Imports POS_PC
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.ServiceProcess
Imports System.Text

Public Class poz_melat_send
    Dim ipAdd As IPAddress
    Dim msg() As Byte
    Dim remoteEndPoint As IPEndPoint
    Dim scale As Socket
    ''' <summary>
    ''' send_msg connects and sends through this TcpClient's underlying Socket.
    ''' </summary>
    Private ReadOnly client As New TcpClient()
    Private ReadOnly txtDebitAmount As String
    Private ReadOnly txtDebitPayerId As String
    Private ReadOnly txtPort As String
    Private ReadOnly txtIP As String
    Private ReadOnly txtDebitMsg As String
    Private ReadOnly txtDebitPcID As String
    Private Delegate Sub setDisplay(Text As String)
    Private Delegate Sub EnableTrue(b As Boolean)
    Private ReadOnly ReadTimeOut As String

    ''' <summary>
    ''' Every string argument must be non-Nothing, because send_msg reads each one's Length; a
    ''' Nothing value throws inside send_msg and reaches its outer Catch, which shows the service
    ''' message.
    ''' </summary>
    Public Sub New(_txtDebitAmount As String, _txtDebitPayerId As String, _txtPort As String, _txtIP As String, _txtDebitMsg As String, _txtDebitPcID As String, _ReadTimeOut As String)
        txtDebitAmount = _txtDebitAmount
        txtDebitPayerId = _txtDebitPayerId
        txtPort = _txtPort
        txtIP = _txtIP
        txtDebitMsg = _txtDebitMsg
        txtDebitPcID = _txtDebitPcID
        ReadTimeOut = _ReadTimeOut
        send_msg()
    End Sub


    Public Sub send_msg()
        Try
            Dim POSPC_Service_Name As String = "POSPC_BPM"
            ' When no installed service has this name, the method returns without sending anything
            ' and without any message.
            Dim service_list = ServiceController.GetServices().Where(Function(f) f.ServiceName = POSPC_Service_Name).ToList()
            If service_list.Count = 0 Then
                Exit Sub
            End If
            Dim service = ServiceController.GetServices().Where(Function(svc) svc.ServiceName = POSPC_Service_Name).ToArray()(0)
            ' Start is requested only when the service is not Running; any exception from it falls
            ' to the outer Catch with the run-as-administrator message.
            If service.Status = ServiceProcess.ServiceControllerStatus.Running Then
            Else
                service.Start()
            End If
            ' Each non-empty field closes the previous quoted value and opens its own, so amount
            ' "5000" and payer "12" alone give {"ServiceCode"
            ' :"1","Amount":"5000","PayerId":"12"}; with every field empty the result is
            ' {"ServiceCode" :"1"}.
            Dim strMSG As String = "{""ServiceCode"" :" & """1"

            If txtDebitAmount.Length > 0 Then
                strMSG = strMSG & """,""Amount"":""" & txtDebitAmount
            End If
            If txtDebitPayerId.Length > 0 Then
                strMSG = strMSG & """,""PayerId"":""" & txtDebitPayerId
            End If
            If txtDebitMsg.Length > 0 Then
                strMSG = strMSG & """,""MerchantMsg"":""" & txtDebitMsg
            End If
            If txtDebitPcID.Length > 0 Then
                strMSG = strMSG & """,""PcID"":""" & txtDebitPcID
            End If

            strMSG = strMSG & """}"
            scale = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ' From here on the socket in use is client.Client, the TcpClient's own socket.
            scale = client.Client
            ipAdd = IPAddress.Parse(txtIP)
            ' IPAddress.Parse throws on a malformed address, CInt on a non-numeric port, and
            ' IPEndPoint on a port outside 0 to 65535; all of these reach the outer Catch.
            remoteEndPoint = New IPEndPoint(ipAdd, CInt(txtPort))
            scale.Connect(remoteEndPoint)
            If Not scale.Connected Then
                payam_msgbox("شبکه داخلی قطع است")
                Exit Sub

            End If

            ' The text is encoded with the platform's default encoding before sending.
            msg = Encoding.Default.GetBytes(strMSG)
            ' A send failure is caught here and shows the network message instead of the outer
            ' service message.
            Try
                scale.Send(msg)
            Catch ex As Exception
                payam_msgbox("شبکه داخلی قطع است")
            End Try
        Catch ex As Exception
            payam_msgbox("سرویس پوز پی سی  غیر فعال شده است " & vbCrLf &
                         " میتوانید این سرویس را  به صورت دستی  استارت کنید " & vbCrLf &
                         " یا برنامه  را بسته و برنامه را مجددا با استفاده از " & vbCrLf & "run as administrator" & vbCrLf & "اجرا کنید")
        End Try

    End Sub


    Private _kod_send As String
    Public Property kod_send() As String
        Get
            Return _kod_send
        End Get
        Set(ByVal value As String)
            _kod_send = value
        End Set
    End Property

    ''' <summary>
    ''' AnEvent carries no arguments and is raised only when a caller invokes CauseTheEvent.
    ''' </summary>
    Public Event AnEvent()
    Public Sub CauseTheEvent()
        RaiseEvent AnEvent()
    End Sub
    ''' <summary>
    ''' These values must be set before daryaft_bank is called, because it reads the backing fields
    ''' directly.
    ''' </summary>
    Private _kod_kharidar As String
    Public Property kod_kharidar() As String
        Get
            Return _kod_kharidar
        End Get
        Set(ByVal value As String)
            _kod_kharidar = value
        End Set
    End Property

    Private _tarikh_kharid As String
    Public Property tarikh_kharid() As String
        Get
            Return _tarikh_kharid
        End Get
        Set(ByVal value As String)
            _tarikh_kharid = value
        End Set
    End Property

    Private _shomareh_faktor As Integer
    Public Property shomareh_faktor() As Integer
        Get
            Return _shomareh_faktor
        End Get
        Set(ByVal value As Integer)
            _shomareh_faktor = value
        End Set
    End Property


    Private _bank_kod As String
    Public Property bank_kod() As String
        Get
            Return _bank_kod
        End Get
        Set(ByVal value As String)
            _bank_kod = value
        End Set
    End Property

    Private _bank_name As String
    Public Property bank_name() As String
        Get
            Return _bank_name
        End Get
        Set(ByVal value As String)
            _bank_name = value
        End Set
    End Property


    ''' <summary>
    ''' daryaft_insert needs this value to parse as an Integer, and sabt_daryaft needs it to parse
    ''' as a Long.
    ''' </summary>
    Private _shomareh_ghabz_daryaft As String
    Public Property shomareh_ghabz_daryaft() As String
        Get
            Return _shomareh_ghabz_daryaft
        End Get
        Set(ByVal value As String)
            _shomareh_ghabz_daryaft = value
        End Set
    End Property

    Private _ril_daryaft As Double
    Public Property ril_daryaft() As Double
        Get
            Return _ril_daryaft
        End Get
        Set(ByVal value As Double)
            _ril_daryaft = value
        End Set
    End Property
    ''' <summary>
    ''' Runs a permission check, settles the receipt date, inserts one receipt row and then calls
    ''' sabt_daryaft to mark and post it. Any early exit leaves the database untouched.
    ''' </summary>
    Public Sub daryaft_bank()
        Try
            ' A zero amount means there is nothing to record, so no message is shown.
            If _ril_daryaft = 0 Then Exit Sub
            ' Permission is checked against the purchase date, before any date the user may type
            ' later.
            If dasrasi_user.dasrasi_sabt_save("دریافت ها", _tarikh_kharid) = False Then
                payam_msgbox("امکان دریافت در این تاریخ برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Exit Sub
        End Try
        ' Exceptions not caught by the inner Try end the method here with no message.
        Try
            Dim tarikh = _tarikh_kharid
            Dim shomareh_factor As String = CStr(_shomareh_faktor)
            Dim kod_emza_konande_factor = _kod_kharidar
            Dim ril_daryaft = _ril_daryaft
            Dim tarikh_daryaft = tarikh


            ' When the purchase date is not tarikh_roz, the user is asked for a date with
            ' tarikh_roz as the default. The answer is then checked by ok_tarikh.
            If tarikh_daryaft <> tarikh_roz Then
                tarikh_daryaft = CStr(inputbox_payam("تاریخ دریافت را مشخص کنید", "تاریخ دریافت", tarikh_roz))
            End If
            If ok_tarikh(tarikh_daryaft) = False Then
                payam_msgbox("تاریخ صحیح نمی باشد")
                Exit Sub
            End If

            ' shomareh_factor_daryaft is declared outside this class and receives the receipt
            ' number.
            shomareh_factor_daryaft = shomareh_ghabz_daryaft
            Dim noe_card = 0
            Dim shomare_factor As String = ""
            Dim kod_khadamat = 0
            Dim tozihat = ""
            Dim bank_name = ""
            Dim shomare_seri_card As String = ""
            Dim shomare_sayad_card As String = ""
            Dim codemasul_daryaft = ""
            Dim tarikh_seri_card = ""
            Dim shomare_hesab As String = ""
            Dim maylaghe = 0.0
            Dim shomareh_peygiry_sayad = ""
            ' The slots are shifted: noe_card is fixed at 2, shomare_factor receives the purchase
            ' date, and the invoice number goes into kod_khadamat as an Integer.
            noe_card = 2
            shomare_factor = tarikh
            kod_khadamat = CInt(shomareh_factor)
            codemasul_daryaft = kod_emza_konande_factor
            ' For invoice 125 and bank name X, the description reads "* واریز وجه فاکتور فروش 125
            ' به بانک X".
            tozihat = "* واریز وجه فاکتور فروش " & shomareh_factor & " به بانک " & _bank_name
            bank_name = _bank_name
            shomare_seri_card = ""
            shomare_sayad_card = ""
            tarikh_seri_card = tarikh
            shomare_hesab = _bank_kod
            Try
                ' A 40-character name keeps only its first 30 characters and shorter names pass
                ' unchanged. The description above still holds the full name.
                bank_name = Left(bank_name, 30)
                ' If the insert throws, the method stops before sabt_daryaft.
                Dim ok = StoredProcedures.daryaft_insert(CInt(shomareh_ghabz_daryaft), tarikh_daryaft, codemasul_daryaft, noe_card, shomare_factor, kod_khadamat, tozihat, CStr(0), ril_daryaft, maylaghe, shomare_seri_card, shomare_sayad_card, tarikh_seri_card, bank_name, shomare_hesab, "", "0") 'sabt kon
            Catch ex As Exception
                payam_msgbox(ex.Message)
                Exit Sub
            End Try
            maylaghe = 0
            ' The same date and receipt number used for the insert are passed on, so sabt_daryaft
            ' finds the rows just added.
            sabt_daryaft(tarikh_daryaft, shomareh_ghabz_daryaft)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sets sabt to 'True' on every daryaft row with this date and receipt number, then reselects
    ''' those rows and runs update_asnad_daryaft once for each. Any exception shows its message and
    ''' stops the loop.
    ''' </summary>
    Private Sub sabt_daryaft(_tarikh As String, shomareh_ghabz_daryaft As String)
        Try
            ' Doubling single quotes keeps the date inside its SQL literal. CLng forces the
            ' receipt number to be numeric and throws on anything else.
            Dim tarikh_sql = Replace(_tarikh, "'", "''")
            Dim shomareh_sql = CLng(shomareh_ghabz_daryaft).ToString()
            Dim sql = "update  daryaft  set sabt ='True' where  tarikh_ghabz_daryaft ='" & tarikh_sql & "' and   shomareh_ghabz_daryaft = " & shomareh_sql
            takdata_execute_table.sqlExecute(sql)

            Dim tar = (takdata_execute_table.databasetable("select * from   daryaft  where  tarikh_ghabz_daryaft ='" & tarikh_sql & "' and   shomareh_ghabz_daryaft = " & shomareh_sql).Select).ToList()
            Dim i = 0
            For Each dr In tar
                Dim akharin As Integer = 0
                ' Only the last row gets akharin = 1, so three rows send 0, 0, 1. With no rows, no
                ' procedure call is made.
                If i = tar.Count - 1 Then
                    akharin = 1
                Else
                    akharin = 0
                End If
                ' The first column of each row is passed, together with the fixed first argument
                ' 2.
                sql = "exec dbo.update_asnad_daryaft 2," & dr.ItemArray(0).ToString & "," & akharin
                takdata_execute_table.sqlExecute(sql)
                i += 1
            Next

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub


End Class
