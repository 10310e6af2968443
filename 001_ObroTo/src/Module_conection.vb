''' <summary>
''' Holds one connection string property that any code in the program can read or set.
''' </summary>
Module Module_conection
    Property ConnectionString As String
End Module
