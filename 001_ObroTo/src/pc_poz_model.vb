' Sends a tagged BTLV request built from its string arguments to a device on a serial port and
' shows the device's reply as a message. parsian_poz builds the request, writes it with a
' four-digit length prefix on the named COM port, then passes the port number through rcvPort,
' under the lock kk, to a single background thread running checkRcv. checkRcv reads a four-digit
' length, then that many bytes, decodes them, and hands the result to payam_ui, which shows it on
' the application's thread. One SerialPort per port number is created on first use and kept in
' Coms for later calls.
Option Strict Off
Option Explicit On
Imports System.Console
Imports System.Text
Imports System.IO.Ports
Imports System.Threading


Module pc_poz_model
    ''' <summary>
    ''' Both dictionaries are keyed by the number taken from the port name; ComStatus becomes True
    ''' once the port has been opened and its RTS and DTR set.
    ''' </summary>
    Private ReadOnly ComStatus As New Dictionary(Of Integer, Boolean)
    Private ReadOnly Coms As New Dictionary(Of Integer, SerialPort)
    Private _continue As Boolean
    Private ReadOnly textBox13 As String
    Private ReadOnly kk As New Object
    ''' <summary>
    ''' Zero means no port is waiting to be read; it is written and read only while kk is held.
    ''' </summary>
    Private rcvPort As Integer
    Public Sub parsian_poz(ByVal ril As String, ByVal name_port As String, ByVal payam_roz As String, ByVal kharidar_sh_factor As String)
        Dim msg As [Byte]()
        Dim data As String
        Dim st As StringComparer = StringComparer.OrdinalIgnoreCase
        ' A Static local is created once, so only the first call starts the reader thread; later
        ' calls see it already started. As a background thread it does not keep the application
        ' running.
        Static readThread As New Threading.Thread(AddressOf checkRcv)
        If (readThread.ThreadState And Threading.ThreadState.Unstarted) <> 0 Then
            readThread.IsBackground = True
            readThread.Start()
        End If
        ' Mid is 1-based, so "COM3" gives 3 and "COM12" gives 12; a name whose fifth character
        ' onward is not a number makes CInt throw before anything is sent.
        Dim port_number As Integer = CInt(Mid(name_port, 4))
        Dim vv As String = ""
        Dim ss As String = ""
        ' ril, payam_roz and kharidar_sh_factor go into AM, R1 and R2; every other tag gets a
        ' fixed value.
        Dim oMessage As New Intek.PcPosLibrary.BTLV
        oMessage.AddEntry("PR", "000000")
        oMessage.AddEntry("AM", ril)
        oMessage.AddEntry("CU", "364")
        oMessage.AddEntry("R1", payam_roz)
        oMessage.AddEntry("R2", kharidar_sh_factor)
        oMessage.AddEntry("T1", "")
        oMessage.AddEntry("T2", "")
        oMessage.AddEntry("SV", "")
        oMessage.AddEntry("SG", "")
        oMessage.AddEntry("AD", "")
        oMessage.AddEntry("PD", "1")

        If Not [String].IsNullOrEmpty(vv) Then

            Dim strs As String() = vv.Replace(vbCrLf, vbLf).Split(New Char() {vbLf})
            For Each s As String In strs

                Dim jkl As New Intek.PcPosLibrary.BTLV

                Dim strs_side2 As String() = s.Split(New Char() {"="c})
                If strs_side2.Length = 2 Then
                    jkl.AddEntry("AC", (strs_side2(0)))
                    jkl.AddEntry("AM", (strs_side2(1)))
                    oMessage.AddEntry("ST", jkl.ToString)
                End If

            Next
        End If

        If Not [String].IsNullOrEmpty(vv) Then


            Dim strs As String() = ss.Replace(vbCrLf, vbLf).Split(New Char() {vbLf})
            For Each s As String In strs

                Dim jkl As New Intek.PcPosLibrary.BTLV

                Dim strs_side2 As String() = s.Split(New Char() {"="c})
                If strs_side2.Length = 2 Then
                    jkl.AddEntry("KY", (strs_side2(0)))
                    jkl.AddEntry("VL", (strs_side2(1)))
                    oMessage.AddEntry("AV", jkl.ToString)
                    oMessage.AddEntry("PV", jkl.ToString)
                End If

            Next
        End If

        ' The whole inner message becomes the value of a single RQ entry in a new outer message.
        data = oMessage.ToString()
        oMessage = New Intek.PcPosLibrary.BTLV
        oMessage.AddEntry("RQ", data)
        Dim tosend As String = oMessage.ToString()
        ' The prefix is the character count padded to four digits: a 123-character request is sent
        ' as "0123" followed by the request.
        msg = System.Text.Encoding.GetEncoding(1256).GetBytes(tosend.Length.ToString().PadLeft(4, "0"c) + tosend)


        ' New ports use 19200 baud, 8 data bits, no parity and one stop bit.
        If Not ComStatus.ContainsKey(port_number) Then
            ComStatus(port_number) = False
            Coms(port_number) = New SerialPort(name_port, 19200, Parity.None, 8, StopBits.One)

        End If


        Try
            ' Opens when the port has never been set up or is found closed; if Open or the
            ' settings throw, the Catch returns silently and nothing is sent.
            If Not ComStatus(port_number) Or Not Coms(port_number).IsOpen Then
                Coms(port_number).Open()
                _continue = True
            End If
            Coms(port_number).RtsEnable = False
            Coms(port_number).DtrEnable = False
            ComStatus(port_number) = True
        Catch
            Exit Sub
        End Try

        Try
            msg = System.Text.Encoding.GetEncoding(1256).GetBytes(tosend.Length.ToString().PadLeft(4, "0"c) + tosend)
            ' Clears leftover bytes so the reader does not take stale data as the reply to this
            ' request.
            Coms(port_number).DiscardInBuffer()
            Coms(port_number).DiscardOutBuffer()
            ' 120000 ms: a reply read that waits longer throws a TimeoutException in checkRcv,
            ' which reports it.
            Coms(port_number).ReadTimeout = 2 * 60 * 1000
            Coms(port_number).Write(msg, 0, msg.Length)
            ' Wakes the thread waiting in checkRcv and tells it which port to read.
            SyncLock kk
                rcvPort = port_number
                Monitor.PulseAll(kk)
            End SyncLock
        Catch
            module_payamha.payam_msgbox("Com Port " & port_number & " Data Can not Be Sent.")
        End Try

    End Sub

    Private Sub checkRcv()
        Dim port_number As Integer
        While (True)
            SyncLock kk
                ' Monitor.Wait releases kk while blocked and holds it again on waking. rcvPort
                ' stays set until it is read here, so a pulse sent before this wait is not lost.
                While rcvPort = 0
                    Monitor.Wait(kk)
                End While
                port_number = rcvPort
                rcvPort = 0
            End SyncLock

            Dim tmp As Byte() = New Byte(4 - 1) {}
            Dim lengthBytes As Byte() = New Byte(500 - 1) {}
            Try
                Coms(port_number).ReceivedBytesThreshold = 4
                Dim index As Integer = 0
                ' Read can return fewer bytes than asked, so the loop keeps reading until all four
                ' prefix bytes have arrived.
                While True
                    Dim read As Integer = Coms(port_number).Read(tmp, index, 4 - index)
                    index += read
                    If index = 4 Then
                        Exit While
                    End If
                End While

                ' The prefix is ASCII decimal, so "0123" gives 123. Any parse or read failure is
                ' reported by the Catch, and the loop goes back to waiting.
                Dim length As Integer = [Int32].Parse(System.Text.Encoding.ASCII.GetString(tmp))
                Coms(port_number).ReceivedBytesThreshold = length
                lengthBytes = New Byte(length - 1) {}

                index = 0
                While True
                    Dim read As Integer = Coms(port_number).Read(lengthBytes, index, length - index)
                    index += read
                    If index = length Then
                        Exit While
                    End If
                End While
                ' The first five characters of the decoded body are dropped before BTLV parsing; a
                ' length of 0 gives an empty body, so Substring throws and the Catch reports it.
                payam_ui((New Intek.PcPosLibrary.BTLV).Open(System.Text.Encoding.GetEncoding(1256).GetString(lengthBytes).Substring(5)).Print(""))

                ' Runs only after a reply has been read in full; after a failure the port is left
                ' as it was.
                Coms(port_number).Close()
                Coms(port_number).Open()

            Catch e As Exception
                payam_ui(e.Message)
            End Try
        End While
    End Sub

    ''' <summary>
    ''' checkRcv runs on its own thread, which cannot open a window, so the message is shown on the
    ''' application's thread. If even that fails, the message is dropped and the reader goes on.
    ''' </summary>
    Private Sub payam_ui(ByVal matn As String)
        Try
            ' Invoke waits until payam_msgbox returns, so no further reply is read while the
            ' message is being shown.
            System.Windows.Application.Current.Dispatcher.Invoke(Sub() module_payamha.payam_msgbox(matn))
        Catch
        End Try
    End Sub

End Module
