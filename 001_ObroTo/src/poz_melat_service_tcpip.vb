' Both functions drive a card-reader debit through the POS_PC library and turn its return code
' into True or False. One sets up a serial port on a given port name and the other uses TCP/IP
' settings held in POS_PC.Globals. Only a completed transaction returns True. A timeout lets the
' user resend, which jumps back to the start and builds a fresh Transaction; every other code
' shows a message and returns False.
Imports POS_PC

Module poz_melat_service_tcpip
    Public Function send_poz_melat_com(ril As Double, shomareh_factor As String, payam As String, port As String) As Boolean
port_begin:
        ' The communication type is a shared global, so it is reset on each attempt, including
        ' retries.
        POS_PC.Globals.POSPC_CommunicationType = "serial"
        Dim trn As New POS_PC.Transaction
        Dim retValue As POS_PC.Transaction.return_codes = Transaction.return_codes.te_POSPC_DeviceNotReady

        trn.PC_PORT_Name = port
        trn.PC_PORT_BaudRate = 115200
        trn.PC_PORT_ReadTimeout = 180000

        ' Convert.ToInt64 rounds halves to even, so 1500.5 becomes 1500 and 1501.5 becomes 1502.
        ' The Long value is then sent on as text, with no narrowing to Integer.
        Dim doll_cent = CStr(Convert.ToInt64(ril))
        retValue = trn.Debits_Goods_And_Service(doll_cent, "", "")
        ' Each branch tests one return code; anything not matched falls to the final Else.
        If retValue = Transaction.return_codes.to_POSPC_Complete Then
            Return True
        ElseIf retValue = Transaction.return_codes.te_POSPC_SerialResponseTimeOut Or retValue = Transaction.return_codes.te_POSPC_TCPCOMMU_SocketResponseTimeOut Then
            payam_msgbox("106 - زمان انتظار نامعتبر برای انتظار برای دریافت اطلاعات از پوز پایان یافت")
            If msgbox_eslah("زمان به پایان رسیده . آیا مجددا مبلغ به کارت خوان ارسال شود ؟ ", 4, "ارسال مجدد به کارت خوان") = MsgBoxResult.Yes Then
                GoTo port_begin
            Else
                Return False
            End If
        ElseIf retValue = Transaction.return_codes.te_CRDSP_CardBalanceInsufficient Then
            payam_msgbox("اعتبار کافی نیست")
            Return False
        ElseIf retValue = Transaction.return_codes.tw_POSPC_PrinterError Then
            payam_msgbox("تراکنش به دلیل خطای چاپگر شکست خورد")
            Return False
        ElseIf retValue = Transaction.return_codes.te_POSPC_CardMerchantPinNotEnterd Then
            payam_msgbox("تراکنش به دلیل لغو کاربر یا عدم ورود رمز انجام نشد")
            Return False
 
        ElseIf retValue = 168 Then
            payam_msgbox("تراکنش به دلیل لغو کاربر یا عدم کشیدن کارت انجام نشد")
            Return False
        Else
            ' An unmatched return code is shown by concatenating it into the message text.
            payam_msgbox("خطای کد " & retValue)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same flow as send_poz_melat_com, except that it sets the socket port number and receive
    ''' timeout in POS_PC.Globals instead of configuring a port on the Transaction.
    ''' </summary>
    Public Function send_poz_melat_tcpip(ril As Double, shomareh_factor As String, payam As String) As Boolean
pos_begin:
        POS_PC.Globals.POSPC_CommunicationType = "tcp/ip"
        POS_PC.Globals.POSPC_TCPCOMMU_SocketPortNumebr = CStr(1024)
        POS_PC.Globals.POSPC_TCPCOMMU_SocketRecTimeout = 180000

        Dim trn As New POS_PC.Transaction
        Dim retValue As POS_PC.Transaction.return_codes = Transaction.return_codes.te_POSPC_DeviceNotReady

        ' The amount is converted the same way as in send_poz_melat_com.
        Dim doll_cent = CStr(Convert.ToInt64(ril))
        retValue = trn.Debits_Goods_And_Service(doll_cent, "", "")
        If retValue = Transaction.return_codes.to_POSPC_Complete Then
            Return True
        ElseIf retValue = Transaction.return_codes.te_POSPC_SerialResponseTimeOut Or retValue = Transaction.return_codes.te_POSPC_TCPCOMMU_SocketResponseTimeOut Then
            payam_msgbox("106 - زمان انتظار نامعتبر برای انتظار برای دریافت اطلاعات از پوز پایان یافت")
            If msgbox_eslah("زمان به پایان رسیده . آیا مجددا مبلغ به کارت خوان ارسال شود ؟ ", 4, "ارسال مجدد به کارت خوان") = MsgBoxResult.Yes Then
                GoTo pos_begin
            Else
                Return False
            End If
        ElseIf retValue = Transaction.return_codes.te_CRDSP_CardBalanceInsufficient Then
            payam_msgbox("اعتبار کافی نیست")
            Return False
        ElseIf retValue = Transaction.return_codes.tw_POSPC_PrinterError Then
            payam_msgbox("تراکنش به دلیل خطای چاپگر شکست خورد")
            Return False
        ElseIf retValue = Transaction.return_codes.te_POSPC_CardMerchantPinNotEnterd Then
            payam_msgbox("تراکنش به دلیل لغو کاربر یا عدم ورود رمز انجام نشد")
            Return False

        ElseIf retValue = 168 Then
            payam_msgbox("تراکنش به دلیل لغو کاربر یا عدم کشیدن کارت انجام نشد")
            Return False
        Else
            payam_msgbox("خطای کد " & retValue)
            Return False
        End If
    End Function

End Module
