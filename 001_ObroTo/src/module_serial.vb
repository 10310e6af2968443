Imports System.Management

''' <summary>
''' The software licence beside the dongle (module_ramz.chek_system_ghofl): the serial file that
''' Sharik_MainWindows.insert_Encoding writes on registration.
''' </summary>
Module module_serial
    ''' <summary>
    ''' True when DataModel\Serial.txt under the server folder decrypts, with the key
    ''' My.Settings.elrivel, to this PC's disk serial. False when the file is missing. A file written
    ''' with another key throws CryptographicException, which the callers catch.
    ''' </summary>
    Public Function plain_Text() As Boolean
        Dim file_serial As String = serverdir.server_dir() & "\DataModel\Serial.txt"
        If Not IO.File.Exists(file_serial) Then Return False
        Dim ramz As New elrivel(My.Settings.elrivel)
        Dim serial As String = ramz.DecryptData(My.Computer.FileSystem.ReadAllText(file_serial))
        Return serial = serial_disk()
    End Function

    ''' <summary>
    ''' The serial of the last disk whose model lacks "USB", read as insert_Encoding reads it.
    ''' </summary>
    Private Function serial_disk() As String
        Dim Serial_str As String = ""
        Dim Data_obj As New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
        For Each Info_objs As ManagementObject In Data_obj.Get()
            If InStr(Info_objs("model").ToString(), "USB") = 0 Then
                Serial_str = Info_objs("SerialNumber").ToString()
            End If
        Next
        Return Serial_str
    End Function
End Module
