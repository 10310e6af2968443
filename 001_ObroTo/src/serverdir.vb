''' <summary>
''' Holds shared server settings; server_dir returns the value stored in forderadress.
''' </summary>
Module serverdir
    Public forderadress As String
    Public server_sql As String
    Public name_server As String
    Public Function server_dir() As String
        server_dir = forderadress
    End Function

End Module
