' Runs SQL text against SQL Server, and each helper opens and closes its own connection from
' Module_conection.ConnectionString, so no call order and no shared open connection is needed. The
' tak_Data family returns the first column of the first row as a string, or an empty string when
' there is no row. The sqlExecute family runs statements and differs in timeout and in whether a
' failure is swallowed, shown or rethrown. The table helpers return a DataTable that is empty on
' blank SQL or failure, and the ParamArray overloads pass values as @name parameters.
Imports System.Data.SqlClient
Imports DevExpress.XtraPrinting
Imports System.IO.Ports
Module takdata_execute_table '---------------------------------یک عدد برگشت داده در یک کد
    ''' <summary>
    ''' Reads only the first column of the first row, and a NULL there becomes an empty string. Any
    ''' failure, from opening the connection to bad SQL, is caught and discarded, so the caller sees
    ''' the same empty string as for no rows.
    ''' </summary>
    Function tak_Data_shoroe(ByVal selectCommand As String) As String
        Dim emailstr As String = ""
        Dim myConnection As New SqlConnection(Module_conection.ConnectionString)
        Dim myCommand As New SqlCommand()


        With myCommand
            .CommandText = selectCommand
            .Connection = myConnection
        End With


        Try
            myConnection.Open()

            Dim reader As SqlDataReader
            reader = myCommand.ExecuteReader()

            While reader.Read
                emailstr = reader(0).ToString()
                ' Leaving after the first row makes the loop act as an If, and any further rows
                ' are ignored.
                Exit While

            End While

            reader.Close()

        Catch ex As Exception

        Finally
            myConnection.Close()


        End Try
        tak_Data_shoroe = emailstr
        Return tak_Data_shoroe
    End Function
    ''' <summary>
    ''' Behaves like tak_Data_shoroe: an empty string for no rows, NULL or any error.
    ''' </summary>
    Function tak_Data_asl(ByVal selectCommand As String) As String
        Dim emailstr As String = ""
        Dim myConnection As New SqlConnection(Module_conection.ConnectionString)
        Dim myCommand As New SqlCommand()


        With myCommand
            .CommandText = selectCommand
            .Connection = myConnection
        End With


        Try
            myConnection.Open()

            Dim reader As SqlDataReader
            reader = myCommand.ExecuteReader()

            While reader.Read
                emailstr = reader(0).ToString()
                Exit While

            End While

            reader.Close()

        Catch ex As Exception

        Finally
            myConnection.Close()


        End Try
        tak_Data_asl = emailstr
        Return tak_Data_asl
    End Function
    ''' <summary>
    ''' There is no Catch, unlike the two functions above, so a connection or SQL error reaches the
    ''' caller after the Finally has closed the reader and connection.
    ''' </summary>
    Function tak_Data(ByVal Str__Sql As String) As String
        ' textbox1 = وقتی یک چیز را بر میگردانیم
        'str__sql کامند جمله اجرا
        Dim Comando As SqlCommand
        Dim Conecto As SqlConnection
        ' Starts as Nothing so the Finally can skip Close when ExecuteReader failed before
        ' assigning it.
        Dim LectoX As SqlDataReader = Nothing

        Dim tak_Data_vali As String = ""

        Conecto = New SqlConnection(Module_conection.ConnectionString)
        Comando = New SqlCommand(Str__Sql, Conecto)
        Try

            Conecto.Open()
            LectoX = Comando.ExecuteReader()
            While LectoX.Read
                tak_Data_vali = Convert.ToString(LectoX(0))
                Exit While

            End While

        Finally

            If LectoX IsNot Nothing Then
                LectoX.Close()
            End If
            Conecto.Close()

        End Try

        Return tak_Data_vali

    End Function


    Sub sqlExecute(ByVal Str__Sql As String)

        Try
            Using Conecto As New SqlConnection(Module_conection.ConnectionString)
                Dim command As SqlCommand = New SqlCommand(Str__Sql, Conecto)
                ' CommandTimeout is in seconds, so 3000 allows fifty minutes. Any failure,
                ' including a timeout, is swallowed, and the caller cannot tell it from success.
                command.CommandTimeout = 3000
                With command
                    .Connection.Open()
                    .ExecuteNonQuery()

                End With


            End Using
        Catch ex As Exception

        End Try

    End Sub

    Sub sqlExecute_output(ByVal Str__Sql As String)

        Try
            Using Conecto As New SqlConnection(Module_conection.ConnectionString)
                Dim command As SqlCommand = New SqlCommand(Str__Sql, Conecto)
                command.CommandTimeout = 3000
                With command
                    .Connection.Open()
                    Dim shomare As String = Convert.ToString(.ExecuteScalar())
                    ' No number comes back when the procedure refuses the date or finds it unchanged.
                    If shomare <> "" Then msgbox1("فاکتور فوق با فاکتور شماره " & shomare & " جایگزین شد", "تغییر شماره فاکتور", 1)
                End With


            End Using
        Catch ex As Exception

            ' A failure is shown to the user here rather than dropped as in sqlExecute, and
            ' nothing is rethrown.
            payam_msgbox(ex.Message)


        End Try

    End Sub
    ''' <summary>
    ''' Runs a long statement (8-hour timeout). A failure is ignored, or reaches the caller when khata_bedeh is True.
    ''' </summary>
    Sub sqlExecute_time(ByVal Str__Sql As String, Optional ByVal khata_bedeh As Boolean = False)

        Try
            Using Conecto As New SqlConnection(Module_conection.ConnectionString)
                Dim command As SqlCommand = New SqlCommand(Str__Sql, Conecto)
                command.CommandTimeout = 30000
                With command
                    .Connection.Open()
                    .ExecuteNonQuery()

                End With


            End Using
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace, and the
            ' Using has already disposed the connection by then.
            If khata_bedeh Then Throw
        End Try

    End Sub


    Function data_table_shoroe(ByVal sql As String) As DataTable

        Dim dtbl As New DataTable
        ' VB's Or does not short-circuit, so str_num is called even when sql is Nothing. Comparing
        ' a string with Nothing is also True for an empty string, so both blank inputs skip the
        ' query and return an empty table.
        If str_num(sql) = "" Or sql = Nothing Then
            data_table_shoroe = dtbl
        Else
            Try
                Dim dataadapter1 As New SqlClient.SqlDataAdapter(sql, Module_conection.ConnectionString)
                ' Fill opens and closes the connection itself. The 10000-second timeout is the
                ' only difference from databasetable, whose command keeps the 30-second default.
                dataadapter1.SelectCommand.CommandTimeout = 10000
                dataadapter1.Fill(dtbl)
                data_table_shoroe = dtbl
            Catch ex As Exception
                ' On failure the table is returned as it stands, so callers cannot tell an error
                ' from a query with no rows.
                data_table_shoroe = dtbl
            End Try
        End If
        Return data_table_shoroe
    End Function ' دیتابیس تیبل

    Function databasetable(ByVal sql As String) As DataTable

        Dim dtbl As New DataTable
        If str_num(sql) = "" Or sql = Nothing Then
            databasetable = dtbl
        Else
            Try
                Dim dataadapter1 As New SqlClient.SqlDataAdapter(sql, Module_conection.ConnectionString)
                dataadapter1.Fill(dtbl)
                databasetable = dtbl
            Catch ex As Exception
                databasetable = dtbl
            End Try
        End If
        Return databasetable
    End Function ' دیتابیس تیبل

    ''' <summary>tak_Data with the values as parameters (@name in the text); errors reach the caller.</summary>
    Function tak_Data(ByVal Str__Sql As String, ByVal ParamArray parameters As SqlParameter()) As String
        ' The nested Using blocks dispose the reader, command and connection even when the Return
        ' inside exits early, and errors are not caught here.
        Using Conecto As New SqlConnection(Module_conection.ConnectionString)
            Using Comando As New SqlCommand(Str__Sql, Conecto)
                Comando.Parameters.AddRange(parameters)
                Conecto.Open()
                Using LectoX As SqlDataReader = Comando.ExecuteReader()
                    If LectoX.Read Then Return Convert.ToString(LectoX(0))
                End Using
            End Using
        End Using
        Return ""
    End Function

    ''' <summary>sqlExecute with the values as parameters; any failure is ignored silently.</summary>
    Sub sqlExecute(ByVal Str__Sql As String, ByVal ParamArray parameters As SqlParameter())
        ' Hands off to ejra_ba_parameter with the same 3000-second timeout as the text-only
        ' sqlExecute.
        ejra_ba_parameter(Str__Sql, 3000, parameters)
    End Sub

    ''' <summary>sqlExecute_time with the values as parameters (30000-second timeout); any failure is ignored silently.</summary>
    Sub sqlExecute_time(ByVal Str__Sql As String, ByVal ParamArray parameters As SqlParameter())
        ejra_ba_parameter(Str__Sql, 30000, parameters)
    End Sub

    ''' <summary>
    ''' Shared body of both parameterized runners. The timeout is in seconds, and every exception,
    ''' including a timeout, is discarded.
    ''' </summary>
    Private Sub ejra_ba_parameter(ByVal Str__Sql As String, ByVal timeout As Integer, ByVal parameters As SqlParameter())
        Try
            Using Conecto As New SqlConnection(Module_conection.ConnectionString)
                Dim command As New SqlCommand(Str__Sql, Conecto) With {.CommandTimeout = timeout}
                command.Parameters.AddRange(parameters)
                Conecto.Open()
                command.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>databasetable with the values as parameters; on error the table comes back empty.</summary>
    Function databasetable(ByVal sql As String, ByVal ParamArray parameters As SqlParameter()) As DataTable
        ' Unlike the text-only version, sql is not checked for blank or Nothing, and any exception
        ' from building or filling the adapter leaves this table to be returned.
        Dim dtbl As New DataTable
        Try
            Dim dataadapter1 As New SqlDataAdapter(sql, Module_conection.ConnectionString)
            dataadapter1.SelectCommand.Parameters.AddRange(parameters)
            dataadapter1.Fill(dtbl)
        Catch ex As Exception
        End Try
        Return dtbl
    End Function
End Module
