' Shared connection string each query helper builds its own SqlConnection from.
Imports System.Data.SqlClient

Module Module_conection
    Public Connection As SqlConnection
    Public ConnectionString As String


End Module
