' Stand-in for POS_PC (Transaction): the bank's PC-POS library that sends an amount to a card
' reader over a serial port or TCP/IP. No card reader is reached from here, so every transaction
' answers te_POSPC_DeviceNotReady.

Namespace Global.POS_PC

    Public Class Transaction

        ''' <summary>What a transaction answers; to_POSPC_Complete is the only success.</summary>
        Public Enum return_codes
            to_POSPC_Complete = 0
            te_POSPC_DeviceNotReady = 1
            te_POSPC_SerialResponseTimeOut = 2
            te_POSPC_TCPCOMMU_SocketResponseTimeOut = 3
            te_CRDSP_CardBalanceInsufficient = 4
            tw_POSPC_PrinterError = 5
            te_POSPC_CardMerchantPinNotEnterd = 6
        End Enum

        ''' <summary>Serial port of the card reader, e.g. "COM3" (serial communication).</summary>
        Public Property PC_PORT_Name As String = ""
        Public Property PC_PORT_BaudRate As Integer = 115200
        ''' <summary>Milliseconds to wait for the card reader's answer.</summary>
        Public Property PC_PORT_ReadTimeout As Integer

        ''' <summary>
        ''' Asks the card reader to debit the amount for goods and services. There is no card reader
        ''' here, so the answer is te_POSPC_DeviceNotReady and nothing is debited.
        ''' </summary>
        Public Function Debits_Goods_And_Service(ByVal amount As String, ByVal payerId As String, ByVal merchantMessage As String) As return_codes
            Return return_codes.te_POSPC_DeviceNotReady
        End Function

    End Class

    ''' <summary>Settings shared by every Transaction: the link type and the TCP/IP settings.</summary>
    Public NotInheritable Class Globals
        ''' <summary>"serial" or "tcp/ip".</summary>
        Public Shared POSPC_CommunicationType As String = "serial"
        Public Shared POSPC_TCPCOMMU_SocketPortNumebr As String = ""
        ''' <summary>Milliseconds to wait for the answer over TCP/IP.</summary>
        Public Shared POSPC_TCPCOMMU_SocketRecTimeout As Integer

        Private Sub New()
        End Sub
    End Class

End Namespace
