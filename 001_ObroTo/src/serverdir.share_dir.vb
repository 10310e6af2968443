' Builds UNC paths from the server address in Module_conection: the sf share root and its
' kala_images folder.
Imports DevExpress.Xpo.DB
Imports DevExpress.Data.Filtering
Imports DevExpress.Xpo

Module serverdir
    Function server_dir() As String
        Return "\\" + Module_conection.ip_serverr + "\sf\"
    End Function
    Function image_dir() As String
        Return "\\" + Module_conection.ip_serverr + "\sf\kala_images\"
    End Function

End Module
