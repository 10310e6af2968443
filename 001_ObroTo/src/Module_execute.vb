' Runs SQL in four ways: it queues statements as text in namayandehgi_update, executes under a
' login read from server.txt, executes while ignoring every error, and writes a query's rows to a
' comma-separated text file. Every method except sqlExecute_super uses the shared
' ConnectionString.
Imports System.Data.SqlClient
Module Module_execute
    Public Sub namayandegi_update(ByVal Str__Sql As String)
        ' Nothing is queued unless both sherkat_sh_froshgah and sherkat_sh_namayandeh are
        ' non-zero.
        If sherkat_sh_froshgah = 0 Or sherkat_sh_namayandeh = 0 Then Return
        Try
            ' Single quotes become #Q# so the statement fits inside the N'...' literal; for
            ' example, a='x' is stored as a=#Q#x#Q#.
            Str__Sql = Replace(Str__Sql, "'", "#Q#")
            Str__Sql = "INSERT INTO namayandehgi_update  (dastor) VALUES (N'" & Str__Sql & "')"
            Using con As New SqlConnection(ConnectionString)
                Dim cmd As New SqlCommand(Str__Sql, con)
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub
    Public Sub sqlExecute_super(ByVal Str__Sql As String)
        Dim cn As SqlConnection
        ' The connection string is read from server.txt, with its username and userpass markers
        ' replaced by the shared login that test_database and login_to_data use.
        Dim ConnectionString_left As String = Replace(Replace(My.Computer.FileSystem.ReadAllText(server_dir() + "\DataModel\server.txt"), "userpass", "DB_PASSWORD_PLACEHOLDER"), "username", "lanvatro")
        cn = New SqlConnection(ConnectionString_left)
        cn.Open()
        ' Open sits outside the Try, so a failed connection propagates directly; a failed command
        ' closes the connection first and then rethrows.
        Try
            Dim cm As New SqlCommand(Str__Sql, cn)
            cm.ExecuteNonQuery()
        Catch ex As Exception
            cn.Close()
            Throw
        End Try
        cn.Close()
    End Sub
    Public Sub sqlExecute_not_error(ByVal Str__Sql As String)
        ' Every exception is swallowed, a failed connection included, so callers get no sign of
        ' failure.
        Try
            Using cn As New SqlConnection(ConnectionString)
            cn.Open()
            Dim cm As New SqlCommand(Str__Sql, cn)
            cm.ExecuteNonQuery()
            cn.Close()
            End Using

        Catch ex As Exception


        End Try
    End Sub
    Public Sub insert_file_text_daraei(ByVal Str_Sql As String, ByVal path_file As String)
        Try
            Dim strLine1 As String
            Dim str_table As String
            Dim i As Integer = 0
            Using myFile As New System.IO.StreamWriter(path_file)
            Dim Rowtahsilkonandegan As List(Of DataRow) = databasetable(Str_Sql).Select.ToList
            Dim count As Integer = Rowtahsilkonandegan.Count
            For Each Row In Rowtahsilkonandegan
                str_table = ""
                ' A comma follows each column except the last, so a row of a, b, c is written as
                ' a,b,c.
                For l As Integer = 0 To Row.ItemArray.Count - 1
                    If l + 1 = Row.ItemArray.Count Then
                        strLine1 = ""
                    Else
                        strLine1 = ","
                    End If
                    str_table += string_null_ltrim(Row.ItemArray(l).ToString) + strLine1
                Next

                myFile.Write(str_table)
                ' i stays below count on every pass, so each row, the last included, is followed
                ' by a newline.
                If i < count Then
                    myFile.Write(Environment.NewLine)
                End If
                i = i + 1

            Next
            myFile.Close()
            End Using
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try


    End Sub


End Module
