''' <summary>
''' Finds and prepares the program's SQL Server database at startup. testdatabase reads a connection
''' string from DataModel\server.txt and decides whether this machine hosts the server or is a
''' client. It then tries that connection, and if the query returns a value it stops there.
''' Otherwise it lists the databases matched by a sysdatabases query over a Windows-authenticated
''' master connection and sets them to multi-user. On the hosting machine it starts the local SQL
''' service, then creates the program login and sets the file's database to multi-user. The
''' Connection_String field is shared state that test_data and sql_Execute read, so it must be set
''' before each call.
''' </summary>
Module test_database
    ''' <summary>
    ''' testdatabase reassigns this between steps, so test_data and sql_Execute always use the value
    ''' assigned last.
    ''' </summary>
    Private Connection_String As String

    ''' <summary>
    ''' Holds the Initial Catalog from server.txt. sql_NO_WAIT targets it, and bank_NO_WAIT uses it
    ''' as the text to replace in its command.
    ''' </summary>
    Public name_file As String
    ''' <summary>
    ''' Number of obroto databases found. It stays 0 when the listing fails, which skips
    ''' bank_NO_WAIT.
    ''' </summary>
    Private data_count As Integer
    ''' <summary>
    ''' On return, ConnectionString holds the file's connection with credentials filled in, or is
    ''' empty when the final master probe returns nothing.
    ''' </summary>
    Public Sub testdatabase()

        Dim myip As String = "127.0.0.1"
        server_sql = ".\SQLEXPRESS"
        forderadress = CurDir()
        Try
            If IO.File.Exists(server_dir() & "\DataModel\server.txt") = True Then
                myip = GetIPv4Address()
                Dim sc As New SqlClient.SqlConnection
                sc.ConnectionString = My.Computer.FileSystem.ReadAllText(CurDir() & "\DataModel\server.txt")
                With sc
                    ' The server counts as local when DataSource starts with ".", with
                    ' WorkstationId (case-insensitive), or with this machine's IPv4. For example,
                    ' ".\SQLEXPRESS" gives a local server, while "PC2\SQLEXPRESS" gives a client
                    ' with name_server "PC2".
                    If Microsoft.VisualBasic.Left(.DataSource, 1) = "." Or LCase(Microsoft.VisualBasic.Left(.DataSource, Len(.WorkstationId))) = LCase(.WorkstationId) Or Microsoft.VisualBasic.Left(.DataSource, Len(myip)) = myip Then
                        user_client = False
                        name_server = .WorkstationId
                    Else
                        name_server = .DataSource
                        If InStr(name_server, "\") > 0 Then name_server = Mid(name_server, 1, InStr(name_server, "\") - 1)
                        user_client = True
                    End If
                    server_sql = .DataSource
                    ' The userpass and username tokens in the file text are replaced with the
                    ' program login's credentials.
                    Connection_String = Replace(Replace(My.Computer.FileSystem.ReadAllText(server_dir() & "\DataModel\server.txt"), "userpass", "DB_PASSWORD_PLACEHOLDER"), "username", "lanvatro")
                    ' A non-empty first cell means the stored connection works and tafzil has a
                    ' row, so no further setup runs. A NULL id reads as "" and does not count.
                    If test_data("select top(1) id from tafzil") > "" Then ConnectionString = Connection_String : Exit Sub
                End With

            Else
                ' Without server.txt, nothing else in this sub runs.
                Exit Sub
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        Try
            ' This local variable shadows the field, so test_data and sql_Execute are unaffected.
            Dim Connection_String As String = "Data Source=" & server_sql & ";Initial Catalog=master;Integrated Security=True"
            ' dbid > 4 skips the system databases. Only names beginning with the 10 characters
            ' "obroto" are counted.
            Dim dt = data_table_master(" Select [Name]   FROM master.dbo.sysdatabases WHERE dbid > 4 and left(name,10)='obroto'", Connection_String)

            ' Select() with no filter returns every row. data_table_master returns an empty table
            ' on failure, so this count is then 0.
            Dim listrow = dt.Select.ToList()
            data_count = listrow.Count
        Catch ex As Exception
            data_count = 0
        End Try
        Try
            ConnectionString = Replace(Replace(My.Computer.FileSystem.ReadAllText(server_dir() & "\DataModel\server.txt"), "userpass", "DB_PASSWORD_PLACEHOLDER"), "username", "lanvatro")
            Dim sc As New SqlClient.SqlConnection
            sc.ConnectionString = ConnectionString
            With sc
                ' This name is later used by sql_NO_WAIT.
                name_file = .Database
                If server_sql <> .DataSource And server_sql > "" Then
                    server_sql = .DataSource
                    ' Only a literal ".\SQLEXPRESS" in the text is swapped for the file's data
                    ' source. Any other spelling is left as it is.
                    ConnectionString = Replace(ConnectionString, ".\SQLEXPRESS", server_sql)

                End If
                If data_count > 0 Then

                    bank_NO_WAIT()
                End If
            End With

        Catch ex As Exception
        End Try
        Try
            ' Must be set before Start_sql, test_data and sakht_login_lanvatro. All of them rely on
            ' this Windows-authenticated master connection.
            Connection_String = "Data Source=" & server_sql & ";Integrated Security=True;User Instance=False;initial catalog=master"
            ' Services are only started on the hosting machine. A client never touches the local
            ' service.
            If Not user_client Then Start_sql()
        Catch ex As Exception
        End Try


        ' An empty result means the connection or the query failed. ConnectionString is then left
        ' empty. Over a working connection the program's login is made.
        If test_data("select 'ok'") = "" Then
            ConnectionString = ""
        Else
            ' The login is created before the multi-user switch. Both use Windows authentication,
            ' not the new login.
            sakht_login_lanvatro()
            sql_NO_WAIT()
        End If
    End Sub
    Private Function GetIPv4Address() As String
        GetIPv4Address = String.Empty
        Dim strHostName As String = System.Net.Dns.GetHostName()
        Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(strHostName)

        For Each ipheal As System.Net.IPAddress In iphe.AddressList
            If ipheal.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                GetIPv4Address = ipheal.ToString()
            End If

        Next

    End Function
    Private Sub sakht_login_lanvatro()
        ' This is reset here so sql_Execute runs as the current Windows user against master,
        ' whatever was assigned before.
        Connection_String = "Data Source=" & server_sql & ";Integrated Security=True;User Instance=False;initial catalog=master"
        Dim user As String = "lanvatro"
        Dim commandText As String = "USE [master] " & _
            " CREATE LOGIN [" & user & "] WITH PASSWORD=N'DB_PASSWORD_PLACEHOLDER' , " & _
            "DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF " & _
            " " & _
            "ALTER SERVER ROLE [bulkadmin] ADD MEMBER [" & user & "] " & _
            " ALTER SERVER ROLE [dbcreator] ADD MEMBER [" & user & "] " & _
            " ALTER SERVER ROLE [diskadmin] ADD MEMBER [" & user & "] " & _
            " ALTER SERVER ROLE [processadmin] ADD MEMBER [" & user & "] " & _
            " ALTER SERVER ROLE [securityadmin] ADD MEMBER [" & user & "] " & _
            " ALTER SERVER ROLE [serveradmin] ADD MEMBER [" & user & "] " & _
            "ALTER SERVER ROLE [setupadmin] ADD MEMBER [" & user & "] " & _
            "ALTER SERVER ROLE [sysadmin] ADD MEMBER [" & user & "]"
        Dim setpass As String = "ALTER LOGIN [lanvatro] WITH PASSWORD='DB_PASSWORD_PLACEHOLDER'"
        Try

            sql_Execute(commandText)
        Catch ex As Exception

        End Try
        Try


            ' This runs as its own command, so the password is set even when the creation batch
            ' fails, for example because the login already exists.
            sql_Execute(setpass)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as text. It returns "" for no rows, a NULL value,
    ''' a failed open or any error, and callers use that "" as their failure signal.
    ''' </summary>
    Private Function test_data(ByVal selectCommand As String) As String
        test_data = ""
        Dim mySqlConnection As SqlClient.SqlConnection
        Dim mySqlCommand As SqlClient.SqlCommand
        Dim mySqlDataReader As SqlClient.SqlDataReader
        Try
            ' Every "10000" in the string becomes "30". For example, Connect Timeout=10000 turns
            ' into Connect Timeout=30, so a dead server fails quickly.
            mySqlConnection = New SqlClient.SqlConnection(Replace(Connection_String, "10000", "30"))
            If Not mySqlConnection.State = ConnectionState.Open Then
                Try
                    mySqlConnection.Open()

                Catch ex As Exception
                    Return ""
                End Try
            End If
            mySqlCommand = New SqlClient.SqlCommand(selectCommand, mySqlConnection)
            mySqlDataReader = mySqlCommand.ExecuteReader(CommandBehavior.CloseConnection)
            mySqlCommand = Nothing
            If mySqlDataReader.HasRows Then
                While mySqlDataReader.Read
                    ' برای ستون اول خواندیم و نه ستون صفر اما مقدارد ها 0 
                    ' تا مقدار نهایی 1 می باشد برای ستون اول
                    test_data = Convert.ToString(mySqlDataReader(0))
                    Exit While
                End While
            End If
            mySqlDataReader.Close()
            mySqlDataReader = Nothing
            Return test_data

        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Any failure is swallowed, so callers cannot tell whether the statement ran.
    ''' </summary>
    Private Sub sql_Execute(ByVal Str__Sql As String)
        Try

            Dim mySqlConnection As SqlClient.SqlConnection
            Dim mySqlCommand As SqlClient.SqlCommand

            mySqlConnection = New SqlClient.SqlConnection(Connection_String)
            mySqlConnection.Open()
            mySqlCommand = New SqlClient.SqlCommand(Str__Sql, mySqlConnection)
            mySqlCommand.ExecuteNonQuery()
            mySqlConnection.Close()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub sql_NO_WAIT()

        Try

            Dim mySqlConnection As SqlClient.SqlConnection
            Dim mySqlCommand As SqlClient.SqlCommand


            ' This uses a master connection with Windows authentication, because a database cannot
            ' be altered while connected to it.
            mySqlConnection = New SqlClient.SqlConnection("Data Source=" & server_sql & " ;Initial Catalog=master;Integrated Security=True")
            mySqlConnection.Open()
            Dim command As String = "ALTER DATABASE [" & name_file & "] SET MULTI_USER WITH NO_WAIT"
            mySqlCommand = New SqlClient.SqlCommand(command, mySqlConnection)
            mySqlCommand.ExecuteNonQuery()
            mySqlConnection.Close()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets every obroto database to multi-user. get_Data swallows its own errors, so one
    ''' failing database does not stop the others.
    ''' </summary>
    Private Sub bank_NO_WAIT()
        Try
            Dim Connection_String As String = "Data Source=" & server_sql & ";Initial Catalog=master;Integrated Security=True"
            Dim command As String = "ALTER DATABASE " & name_file & " SET MULTI_USER WITH NO_WAIT"
            Dim dt = data_table_master(" Select [Name]   FROM master.dbo.sysdatabases WHERE dbid > 4 and left(name,10)='obroto'", Connection_String)

            Dim listrow = dt.Select.ToList()
            ' The count is refreshed from this second listing.
            data_count = listrow.Count
            For Each row As DataRow In listrow
                Dim name As String = row.ItemArray(0).ToString
                Dim rowCommand As String = Replace(command, name_file, name)

                Dim s = get_Data(rowCommand, Connection_String)
            Next


        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Never returns Nothing. On failure it gives back the table it created, so callers can call
    ''' Select on the result without a null check.
    ''' </summary>
    Private Function data_table_master(sql As String, __ConnectionString As String) As DataTable
        Dim dt As New DataTable
        Try
            Dim DA As New SqlClient.SqlDataAdapter(sql, __ConnectionString)
            DA.Fill(dt)
            Return dt

        Catch ex As Exception
            Return dt
        End Try
    End Function

    ''' <summary>
    ''' Same reading as test_data, except the connection string is passed in unchanged and a failed
    ''' open falls through to the outer Catch. Here it executes ALTER statements, so the result is
    ''' normally "".
    ''' </summary>
    Private Function get_Data(selectCommand As String, Connection_String As String) As String
        get_Data = ""
        Dim mySqlConnection As SqlClient.SqlConnection
        Dim mySqlCommand As SqlClient.SqlCommand
        Dim mySqlDataReader As SqlClient.SqlDataReader
        Try
            mySqlConnection = New SqlClient.SqlConnection(Connection_String)
            If Not mySqlConnection.State = ConnectionState.Open Then
                mySqlConnection.Open()
            End If
            mySqlCommand = New SqlClient.SqlCommand(selectCommand, mySqlConnection)
            mySqlDataReader = mySqlCommand.ExecuteReader(CommandBehavior.CloseConnection)
            mySqlCommand = Nothing
            If mySqlDataReader.HasRows Then
                While mySqlDataReader.Read
                    ' برای ستون اول خواندیم و نه ستون صفر اما مقدارد ها 0 
                    ' تا مقدار نهایی 1 می باشد برای ستون اول
                    get_Data = Convert.ToString(mySqlDataReader(0))
                    Exit While
                End While
            End If
            mySqlDataReader.Close()
            mySqlDataReader = Nothing

        Catch ex As Exception

            get_Data = ""
        End Try
    End Function
    ''' <summary>
    ''' The service name comes from the instance part of server_sql. For example, ".\SQLEXPRESS"
    ''' gives e = 2 and "MSSQL$SQLEXPRESS". Without a backslash, or with one in position 1, the
    ''' whole string is used.
    ''' </summary>
    Private Sub Start_sql()
        Try
            Dim s As String = server_sql
            Dim e As Integer = InStr(server_sql, "\")
            If e > 1 Then
                s = Mid(server_sql, e + 1)
            End If
            Dim sc As New System.ServiceProcess.ServiceController("MSSQL$" & s)
            ' Reading Status for a service that does not exist throws and lands in the outer
            ' Catch.
            If sc.Status = ServiceProcess.ServiceControllerStatus.Running Then
                Exit Sub
            End If
            Try
                Dim identiti As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
                Dim principal As System.Security.Principal.WindowsPrincipal = New System.Security.Principal.WindowsPrincipal(identiti)
                Dim isElevated As Boolean = principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)

                ' Starting a service needs administrator rights. A non-admin user sees the
                ' message, and End terminates the process.
                If Not isElevated Then
                    payam_msgbox("با توجه به وصل نشدن به سرویس اس کیو ال  احتمال غیر فعال شدن آن سرویس در ویندوز می باشد . لطفا از برنامه خارج شود و مجددا برنامه را با انتخاب RUN AS Administrator  اجرا کنید تا برنامه بتواند این سرویس را استارت کند")
                    End

                End If
            Catch ex As Exception

            End Try

            sc.Start()
            ' Waits up to 30 s for the service to run; a timeout lands in the Catch below.
            sc.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
            payam_msgbox(s & "  سرویس اس کیو ال  فعال شد  ")
        Catch ex As Exception
            ' This is reached on any failure: an unknown service, a refused start, or the
            ' 30-second wait running out.
            payam_msgbox("اس کیو ال سرور غیر فعال شده (در کنترل پنل نسبت به فعال کردن آن اقدام کنید ) و در غیر اینصورت نرم افزار اس کیو ال سرور 2012 نصب نیست ,  ابتدا نرم افزار را نصب  سپس  نرم افزار حسابداری را اجرا کنید")
        End Try
    End Sub

End Module
