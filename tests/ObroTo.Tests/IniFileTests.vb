' Settings such as printers, sms and the telegram address live in CurDir()\datamodel\option.ini,
' read and written through Module_email.read_Write_IniFile.
Public Class IniFileTests

    Private Shared Function in_temp_dir(ByVal work As Func(Of String, String)) As String
        Dim old As String = CurDir()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(dir, "datamodel"))
        Try
            ChDir(dir)
            Return work(dir)
        Finally
            ChDir(old)
            Directory.Delete(dir, True)
        End Try
    End Function

    <Fact>
    Public Sub written_value_reads_back()
        Dim back = in_temp_dir(Function(d)
                                   ObroTo.Module_email.read_Write_IniFile("printer", "faktor", "HP LaserJet", True)
                                   ObroTo.Module_email.read_Write_IniFile("printer", "fish", "POS-80", True)
                                   Return ObroTo.Module_email.read_Write_IniFile("printer", "faktor", "", False)
                               End Function)
        Assert.Equal("HP LaserJet", back)
    End Sub

    <Fact>
    Public Sub missing_key_gives_the_default_and_keeps_it()
        Dim back = in_temp_dir(Function(d)
                                   Dim first = ObroTo.Module_email.read_Write_IniFile("sms", "host", "http://example.org/sms", False)
                                   Return first & "|" & ObroTo.Module_email.read_Write_IniFile("sms", "host", "other", False) &
                                          "|" & ObroTo.Module_email.read_Write_IniFile_2("sms", "nabood", "x", False)
                               End Function)
        Assert.Equal("http://example.org/sms|http://example.org/sms|(none)", back)
    End Sub

End Class
