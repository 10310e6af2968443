Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.Principal
''' <summary>
''' A WPF window that picks a SQL Server instance and a database file, sets up two SQL logins, and
''' can attach, restore, detach or drop that database. When Connect is clicked it writes a masked
''' connection string to DataModel\server.txt, fills ConnectionString, raises AnEvent and closes.
''' </summary>
Public Class Login_to_data
    ''' <summary>
    ''' Raised through CauseTheEvent just before the window closes after Connect, once
    ''' ConnectionString has been assigned.
    ''' </summary>
    Event AnEvent()
    Sub CauseTheEvent()
        RaiseEvent AnEvent()
    End Sub
    ''' <summary>
    ''' Picks the first .mdf found under server_dir()\DataModel, searching subfolders too. If there
    ''' is none, it proposes a default path, shows the new and delete buttons and disables Connect.
    ''' It shows the window itself at the end.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        forderadress = CurDir()
        name_server = "127.0.0.1"
        Dim value As String = ""


        ' Exit For keeps only the first match, so with several .mdf files the enumeration order
        ' decides which one is used.
        For Each file As String In My.Computer.FileSystem.GetFiles( _
    server_dir() & "\DataModel\", FileIO.SearchOption.SearchAllSubDirectories, "*.mdf")
            value = file
            textBox_file.Text = value
            Exit For
        Next
        ' An empty box here means the search found no .mdf file.
        If Me.textBox_file.Text = "" Then
            Me.textBox_file.Text = server_dir() & "\DataModel\ObroTo.mdf"
            Me.button_new_database.Visibility = System.Windows.Visibility.Visible
            Me.button_delete_database.Visibility = System.Windows.Visibility.Visible
            payam_msgbox(" بانک در فهرست دیتا مدل وجود ندارد - اگر مایلید بانک جدید  ایجاد کنید ابتدا نام بانک را مشخص کنید و سپس گزینه نیو دیتابیس را کلیک کنید  - و اگر  بانک قبلی حذف شده و مایلید از بک آپ های موجود بانک جدید را ایجاد کنید ابتدا حذف بانک و سپس گزینه نیو دیتابیس را کلیک کنید ..توجه داشته باشید که تمامی این عملیات بایستی در سرور انجام شود ..   ")
            ' Connect stays disabled until a backup restore succeeds, because
            ' button_new_database_Click turns it back on.
            Me.button_Connect.IsEnabled = False

        End If
        Me.Show()

    End Sub

    ''' <summary>
    ''' Repeats the constructor's folder and server defaults, then fills the combo. Making it
    ''' editable lets the user type an instance that is not in the list.
    ''' </summary>
    Private Sub Login_to_data_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        forderadress = CurDir()
        name_server = "127.0.0.1"
        Get_ServerList()
        comboBox_servername.IsEditable = True
    End Sub
    Private Sub Get_ServerList()

        ' These credentials are later placed into the SQL-authentication connection string that is
        ' built on Connect or after a restore.
        textBox_login.Text = "lanvatro"
        textBox_password.Password = "DB_PASSWORD_PLACEHOLDER"
        Dim ds As String = ""
        Try
            ' Reads the instance name that Login_to_data_Unloaded stores under the same section
            ' and key. If the read throws, the local SQL Express instance is used.
            ds = read_Write_IniFile("sqlservername", "name", ".\SQLEXPRESS", False)
        Catch ex As Exception
            ds = ".\SQLEXPRESS"
        End Try

        Me.comboBox_servername.Items.Add(ds)

        ' Selecting the only item puts it into the combo Text, which the other handlers read.
        Me.comboBox_servername.SelectedIndex = 0


    End Sub

    ''' <summary>
    ''' Counts the databases on the given instance whose name contains the file's base name, using
    ''' Windows authentication. It returns the count as text, or "" if the connection fails. Because
    ''' of the LIKE match, C:\x\ObroTo.mdf gives '%ObroTo%', which also matches ObroTo2.
    ''' </summary>
    Function chek_instance(ByVal instance_name As String) As String

        Dim name_file As String = System.IO.Path.GetFileNameWithoutExtension(Me.textBox_file.Text)

        Dim Connection_String As String = "Data Source=" & instance_name & ";Initial Catalog=master;Integrated Security=True"
        Dim t As Object
        Dim qu As String
        qu = "SELECT count(*) FROM master.dbo.sysdatabases where name like '%'+'" & sql_text(name_file) & "'+'%' "
        t = takData(qu, Connection_String)

        Return t

    End Function

    ''' <summary>
    ''' Sets server_sql, name_server and name_file from the form, checks that the server answers,
    ''' creates two SQL logins with their server roles, and then resets their passwords. Each stage
    ''' has its own Try, so the password reset still runs when creating a login fails.
    ''' </summary>
    Private Sub login_lanvatro()


        server_sql = Me.comboBox_servername.Text
        ' Keeps the host part only when the backslash comes after the third character. For
        ' example, "MYPC\SQLEXPRESS" gives 5, so name_server becomes "MYPC", while ".\SQLEXPRESS"
        ' gives 2 and leaves name_server unchanged.
        Dim aa As Integer = InStr(comboBox_servername.Text, "\")
        If aa > 3 Then
            name_server = Mid(comboBox_servername.Text, 1, aa - 1)
        End If
        Dim Connection_String As String = "Data Source=" & comboBox_servername.Text & ";Initial Catalog=master;Integrated Security=True"

        ' GetFileNameWithoutExtension can throw on a path with invalid characters. In that case
        ' the fixed name is used.
        Try
            name_file = System.IO.Path.GetFileNameWithoutExtension(Me.textBox_file.Text)
        Catch ex As Exception

            name_file = "obroto"
        End Try


        Dim user As String = "lanvatro"
        ' One batch creates the login with password policy and expiration checks turned off, then
        ' adds it to eight fixed server roles.
        Dim qu As String = "USE [master] " & " CREATE LOGIN [" & user & "] WITH PASSWORD=N'DB_PASSWORD_PLACEHOLDER'" & _
       " , DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF " & _
" ALTER SERVER ROLE [bulkadmin] ADD MEMBER [" & user & "] " & _
 " ALTER SERVER ROLE [dbcreator] ADD MEMBER [" & user & "] " & _
" ALTER SERVER ROLE [diskadmin] ADD MEMBER [" & user & "] " & _
" ALTER SERVER ROLE [processadmin] ADD MEMBER [" & user & "] " & _
" ALTER SERVER ROLE [securityadmin] ADD MEMBER [" & user & "] " & _
 " ALTER SERVER ROLE [serveradmin] ADD MEMBER [" & user & "]" & _
" ALTER SERVER ROLE [setupadmin] ADD MEMBER [" & user & "]" & _
" ALTER SERVER ROLE [sysadmin] ADD MEMBER [" & user & "]"

        ' The user variable is reused so that the same batch text is built for the second login.
        user = "1002"
        Dim qu1 As String = "USE [master] " & " CREATE LOGIN [" & user & "] WITH PASSWORD=N'1'" & _
       " , DEFAULT_DATABASE=[master], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF " & _
" ALTER SERVER ROLE [bulkadmin] ADD MEMBER [" & user & "] " & _
 " ALTER SERVER ROLE [dbcreator] ADD MEMBER [" & user & "] " & _
" ALTER SERVER ROLE [diskadmin] ADD MEMBER [" & user & "] " & _
" ALTER SERVER ROLE [processadmin] ADD MEMBER [" & user & "] " & _
" ALTER SERVER ROLE [securityadmin] ADD MEMBER [" & user & "] " & _
 " ALTER SERVER ROLE [serveradmin] ADD MEMBER [" & user & "]" & _
" ALTER SERVER ROLE [setupadmin] ADD MEMBER [" & user & "]" & _
" ALTER SERVER ROLE [sysadmin] ADD MEMBER [" & user & "]"
        Dim t As String
        Try
            ' get_Data returns "ok" when the query runs and "" on a SqlException, so an empty
            ' result means the server could not be reached.
            t = get_Data("select 'dravirix' as name ", Connection_String)
            If t = "" Then
                payam_msgbox("لطفا نام سرور را تغییر دهید")
                Exit Sub
            End If

            Me.text_payam.Text = "با بانک مستر ارتباط برقرار شد  -1"

        Catch ex As Exception
            payam_msgbox("لطفا نام سرور را تغییر دهید")
            Exit Sub
        End Try
        Try
            Dim t1 As String
            ' The results are ignored. get_Data swallows SQL errors, such as a login that already
            ' exists, so the status text moves on either way.
            t1 = get_Data(qu, Connection_String)
            t1 = get_Data(qu1, Connection_String)

            Me.text_payam.Text = " - 2 یوزر اصلی تعریف شد "

        Catch ex As Exception
            Me.text_payam.Text = ex.Message
        End Try
        Try
            ' Resetting the passwords also covers logins that existed before with a different
            ' password.
            qu = "ALTER LOGIN [lanvatro] WITH PASSWORD='DB_PASSWORD_PLACEHOLDER'"
            qu1 = "ALTER LOGIN [1002] WITH PASSWORD='1'"
            Dim t1 As String
            t1 = get_Data(qu, Connection_String)
            t1 = get_Data(qu1, Connection_String)

            Me.text_payam.Text = " - 2-2 پسورد یوزر وارد شد "

        Catch ex As Exception
            Me.text_payam.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' login_lanvatro runs first because it sets name_file, which the attach, the connection string
    ''' and the file path below all depend on.
    ''' </summary>
    Private Sub button_Connect_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_Connect.Click
        Try
            login_lanvatro()
        Catch ex As Exception

        End Try

        Dim ds As String = ""
        Dim Connection_String As String = "Data Source=" & comboBox_servername.Text & ";Initial Catalog=master;Integrated Security=True"
        Dim t1 As String
        Try

            ' The replacement is case-sensitive. For example, D:\DataModel\ObroTo.mdf becomes
            ' D:\DataModel\ObroTo_log.ldf, but a name ending in ".MDF" is left unchanged.
            Dim log As String = Replace(Me.textBox_file.Text, ".mdf", "_log.ldf")

            ' The statement is wrapped in exec('...'), so the whole text sits inside a string
            ' literal. The name is bracket-escaped first and quote-escaped second: O'B]x becomes
            ' O'B]]x and then O''B]]x.
            ds = "exec(' CREATE DATABASE [" & sql_text(sql_name(name_file)) & "] ON  " & _
            "( FILENAME = " & """" & sql_text(Me.textBox_file.Text) & """" & " ), " & _
            " ( FILENAME = " & """" & sql_text(log) & """" & " ) " & _
             " FOR ATTACH ')"

            t1 = get_Data(ds, Connection_String)
            ' "ok" means the attach worked. Any SQL error, for example a database that is already
            ' attached, leads to the MULTI_USER attempt on the same name instead.
            If t1 > "" Then
                Me.text_payam.Text = " - 3 بانک  تعریف شد "
            Else
                Dim dts As String = "ALTER DATABASE [" & sql_name(name_file) & "] SET MULTI_USER WITH NO_WAIT"
                t1 = get_Data(dts, Connection_String)
                If t1 > "" Then
                    Me.text_payam.Text = "بانک از حالت خواندنی خارج و به حالت نوشتنی و خواندنی تغییر داده شد"
                End If
            End If

        Catch ex As Exception
            Me.text_payam.Text = ex.Message & "بانک وصل نشده است . دستور  =  " & ds
        End Try

        ' Uses SQL authentication against the chosen database. Connect Timeout is given in
        ' seconds.
        Connection_String = "Data Source=" & comboBox_servername.Text & ";Initial Catalog=" & name_file & ";User Id=" & textBox_login.Text & ";Password=" & textBox_password.Password & ";Connect Timeout=10000"
        ' Replaces the real password and user id with the placeholders userpass and username
        ' before the text is written to disk. The exact "Password=" and "User Id=" text must match
        ' for the replacement to apply.
        Dim str As String = Replace(Connection_String, "Password=" & textBox_password.Password, "Password=userpass")
        str = Replace(str, "User Id=" & textBox_login.Text, "User Id=username")
        Try
            ' The file is deleted first because WriteAllText is called with append set to True and
            ' would otherwise add to the old contents.
            My.Computer.FileSystem.DeleteFile( _
    server_dir() & "\DataModel\" & "server" & ".txt")
        Catch ex As Exception
        End Try
        Try
            My.Computer.FileSystem.WriteAllText(server_dir() & "\DataModel\server.txt", str, True)

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        Try
            ' Swaps the placeholders for the fixed login literals, not the text box values. It
            ' also replaces those words wherever else they appear in the file.
            ConnectionString = Replace(Replace(My.Computer.FileSystem.ReadAllText(server_dir() & "\DataModel\server.txt"), "userpass", "DB_PASSWORD_PLACEHOLDER"), "username", "lanvatro")

            sa_pass_active()
        Catch ex As Exception
            ' If reading the file or sa_pass_active throws, the code falls back to Windows
            ' authentication on master.
            ConnectionString = "Data Source=" & comboBox_servername.Text & ";Initial Catalog=master;Integrated Security=True"
        End Try

        ' The event is raised before Close, so handlers run while the window still exists and
        ' ConnectionString is already set.
        CauseTheEvent()
        Me.Close()


    End Sub


    ''' <summary>
    ''' Runs a command and returns "ok" if no SqlException occurs, even when no rows come back, and
    ''' "" on a SqlException. Callers treat a non-empty result as success. Other exceptions
    ''' propagate after Finally disposes the connection.
    ''' </summary>
    Function get_Data(ByVal selectCommand As String, ByVal Connection_String As String) As String
        Dim MyDataReader As SqlDataReader
        Dim myConnection As SqlConnection = Nothing
        get_Data = ""
        Try

            myConnection = New SqlConnection(Connection_String)
            If myConnection.State <> ConnectionState.Open Then
                myConnection.Open()
            End If

            Dim myCommand As New SqlCommand(selectCommand, myConnection)

            ' Ejecutar el comando SQL
            MyDataReader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)

            myCommand = Nothing

            ' mostrar los valores
            If MyDataReader.HasRows Then
                While MyDataReader.Read
                    ' This value is overwritten with "ok" once the reader is closed.
                    get_Data = Convert.ToString(MyDataReader.Item(0))
                    Exit While
                End While

            End If
            MyDataReader.Close()

            MyDataReader = Nothing
            get_Data = "ok"
        Catch err As SqlException

            get_Data = ""

        Finally
            If myConnection IsNot Nothing Then
                myConnection.Dispose()
            End If
        End Try

    End Function

    Private Sub button_Cancel_Click(ByVal sender As System.Object, _
    ByVal e As System.Windows.RoutedEventArgs) _
    Handles button_Cancel.Click
        End

    End Sub
    ''' <summary>
    ''' The dialog opens in DataModel and accepts paths that do not exist yet, so a new file name
    ''' can be typed. name_file is set from the chosen name. A cancel leaves FileName as "", so both
    ''' the return value and name_file become empty.
    ''' </summary>
    Public Function Open_Files_mdf() As String
        Dim fileData As Stream = Nothing
        ' Create a new instance of the OpenFileDialog

        Dim dlg As New System.Windows.Forms.OpenFileDialog()
        dlg.InitialDirectory = server_dir() & "\DataModel"
        dlg.FileName = ""
        dlg.DefaultExt = ".mdf"
        dlg.Filter = "Databases (.mdf)|*.mdf|All Files|*.*"
        dlg.CheckFileExists = False
        dlg.CheckPathExists = False
        Dim fileDialog As System.Windows.Forms.OpenFileDialog = dlg
        If (fileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then

            Try
                If Not (fileData Is Nothing) Then
                End If
            Catch ex As Exception
                ' Error message if the file has issues.
                System.Windows.MessageBox.Show("Cannot read file from disk. Original error: " & ex.Message)
            Finally
                'Force file to close, so user can re-open it.
                If Not (fileData Is Nothing) Then
                    fileData.Close()
                End If
            End Try
        End If

        ' This runs whether or not OK was pressed. For example, "ObroTo.mdf" gives "ObroTo", but
        ' "x.MDF" keeps its extension.
        name_file = fileDialog.SafeFileName
        name_file = Replace(name_file, ".mdf", "")
        name_file = Replace(name_file, ".Mdf", "")

        Return fileDialog.FileName
    End Function

    ''' <summary>
    ''' Cancelling the dialog clears the path box, because the dialog then returns "".
    ''' </summary>
    Private Sub Image_MouseDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Me.textBox_file.Text = Open_Files_mdf()

    End Sub

    ''' <summary>
    ''' login_lanvatro runs first so that the setup logins exist. name_file is then taken from the
    ''' path box, and the database is detached only after the confirmation returns 6.
    ''' </summary>
    Private Sub button_detach_database_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_detach_database.Click
        Try
            login_lanvatro()
        Catch ex As Exception

        End Try

        Try
            name_file = System.IO.Path.GetFileNameWithoutExtension(Me.textBox_file.Text)
        Catch ex As Exception

            name_file = ""
        End Try
        Dim Connection_String As String = "Data Source=" & comboBox_servername.Text & ";Initial Catalog=master;Integrated Security=True"
        ' The database name sits in an N'' literal, so single quotes are doubled.
        Dim qu As String = "EXEC master.dbo.sp_detach_db @dbname = N'" & sql_text(name_file) & "'"
        Dim t As String
        Try
            If msgbox_hazf("آیا مایلید بانک از سیستم اس کیو ال  جدا شود", 4, "حذف بانک از  سیستم اس کیو ال " & name_file) <> 6 Then Exit Sub
            t = get_Data(qu, Connection_String)
            ' get_Data returns "ok" only when the detach ran without a SQL error.
            If t > "" Then
                payam_msgbox("بانک از سیستم جدا شد")
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same sequence as detach, but drops the database by its bracket-quoted name after a
    ''' confirmation that returns 6.
    ''' </summary>
    Private Sub button_delete_database_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_delete_database.Click
        Try
            login_lanvatro()
        Catch ex As Exception

        End Try

        Try
            name_file = System.IO.Path.GetFileNameWithoutExtension(Me.textBox_file.Text)
        Catch ex As Exception

            name_file = ""
        End Try
        Dim Connection_String As String = "Data Source=" & comboBox_servername.Text & ";Initial Catalog=master;Integrated Security=True"
        Dim qu As String = "DROP DATABASE [" & sql_name(name_file) & "]"
        Dim t As String
        Try
            If msgbox_hazf("آیا مایلید بانک حذف  شود", 4, "حذف بانک " & name_file) <> 6 Then Exit Sub
            t = get_Data(qu, Connection_String)
            If t > "" Then
                payam_msgbox("بانک حذف شد")
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Flags set by three text-block clicks. The delete button appears only after all three have
    ''' been clicked, in any order. They are never reset. The locals named aa and cc in other
    ''' methods are separate variables.
    ''' </summary>
    Dim aa, bb, cc As Boolean '-->Declaring flags
    Private Sub TextBlock_MouseDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        aa = True 'Triggering the respective event flags
        If (aa = True And bb = True And cc = True) Then
            Me.button_delete_database.Visibility = System.Windows.Visibility.Visible
        End If
    End Sub

    Private Sub TextBlock_MouseDown_2(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        bb = True 'Triggering the respective event flags
        If (aa = True And bb = True And cc = True) Then
            Me.button_delete_database.Visibility = System.Windows.Visibility.Visible
        End If
    End Sub

    Private Sub TextBlock_MouseDown_3(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        cc = True 'Triggering the respective event flags
        If (aa = True And bb = True And cc = True) Then
            Me.button_delete_database.Visibility = System.Windows.Visibility.Visible
        End If
    End Sub


    ''' <summary>
    ''' Restores a backup over the database named after the path box. It asks two confirmations
    ''' (each must return 6), then the backup file. On success it enables Connect and writes the
    ''' masked connection string to server.txt, just as Connect does.
    ''' </summary>
    Private Sub button_new_database_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_new_database.Click
        Try
            login_lanvatro()
        Catch ex As Exception

        End Try
        Dim Connection_String As String = "Data Source=" & comboBox_servername.Text & ";Initial Catalog=master;Integrated Security=True"
        Try
            name_file = System.IO.Path.GetFileNameWithoutExtension(Me.textBox_file.Text)
        Catch ex As Exception

            name_file = ""
        End Try
        Dim scrom As Integer = msgbox_eslah("آیا مایلید اطلاعات بک آپ جایگزین اطلاعات گردد ؟ ", 4, "برگشت اطلاعات از فایل بک آپ ")
        If scrom <> 6 Then Exit Sub
        scrom = msgbox_eslah("آیا مطمئن هستید که در سرور اصلی هستید ؟ ", 4, "برای برگشت بک آپ بایستی در سرور اصلی باشید ")
        If scrom <> 6 Then Exit Sub
        Dim file_backup As String = Open_Files_backup_k()
        ' Stops when the backup picker returns "" or "backup".
        If file_backup = "" Or file_backup = "backup" Then Exit Sub
        Dim cn As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim updatestr As String

        Try

            ' Restores the logical file 'obroto' and moves it and 'obroto_log' into
            ' CurDir()\DataModel, not server_dir(). For example, with C:\App and ObroTo this gives
            ' C:\App\DataModel\ObroTo.mdf and C:\App\DataModel\ObroTo_log.ldf.
            updatestr = "USE [master] RESTORE DATABASE [" & sql_name(name_file) & "] FILE = N'obroto' FROM  " & _
            "DISK = N'" & sql_text(file_backup) & "' WITH  FILE = 1, " & _
            " MOVE N'obroto' TO " & "N'" & sql_text(CurDir() & "\DataModel\" & name_file) & ".mdf', " & _
            " MOVE N'obroto_log' TO N'" & sql_text(CurDir() & "\DataModel\" & name_file) & "_log.ldf', " & _
            " NOUNLOAD,  STATS = 10"
            cn = New SqlConnection(Connection_String)
            cmd = New SqlCommand(updatestr, cn)
            ' The timeout is in seconds, which leaves room for a long restore.
            cmd.CommandTimeout = 10000
            Dim cm1 As SqlCommand = cmd
            cn.Open()
            ' Any failure here goes to the outer Catch, which disposes the command and connection
            ' and shows the message.
            cm1.ExecuteReader()
            cn.Close()

            msgbox1("بازيابي اطلاعات از نسخه پشتيبان با موفقيت انجام شد.", "", 0)

            button_Connect.IsEnabled = True
            Connection_String = "Data Source=" & comboBox_servername.Text & ";Initial Catalog=" & name_file & ";User Id=" & textBox_login.Text & ";Password=" & textBox_password.Password & ";Connect Timeout=10000"



            Dim str As String = Replace(Connection_String, "Password=" & textBox_password.Password, "Password=userpass")
            str = Replace(str, "User Id=" & textBox_login.Text, "User Id=username")
            Try
                My.Computer.FileSystem.DeleteFile( _
        server_dir() & "\DataModel\" & "server" & ".txt")
            Catch ex As Exception
            End Try
            Try
                My.Computer.FileSystem.WriteAllText(server_dir() & "\DataModel\server.txt", str, True)

            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        Catch ex As Exception
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
            If cn IsNot Nothing Then
                cn.Dispose()
            End If
            payam_msgbox(ex.Message)
            Try
            Catch ex1 As Exception
                msgbox1("مشکل در برگشت اطلاعات از فایل بک آپ", "", 1)
            End Try

        End Try

    End Sub
    ''' <summary>
    ''' Returns the first column of the first row as text. It returns "" when there are no rows or a
    ''' SqlException occurs. Unlike get_Data, it returns the value that was actually read.
    ''' </summary>
    Function takData(ByVal selectCommand As String, ByVal Conn As String) As Object

        Dim MyDataReader As SqlDataReader
        Dim myConnection As SqlConnection = Nothing

        Try

            'Creando el objeto de conexión
            myConnection = New SqlConnection(Conn)
            If myConnection.State <> ConnectionState.Open Then
                myConnection.Open()
            End If
            'Creando el objeto SqlCommand
            Dim myCommand As New SqlCommand(selectCommand, myConnection)
            ' Ejecutar el comando SQL
            MyDataReader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)

            myCommand = Nothing
            'mostrar los valores
            If MyDataReader.HasRows Then
                While MyDataReader.Read

                    Dim value As String = Convert.ToString(MyDataReader.Item(0))
                    MyDataReader.Close()
                    Return value
                End While

            End If
            MyDataReader.Close()
            MyDataReader = Nothing

        Catch err As SqlException

        Finally
            If myConnection IsNot Nothing Then
                myConnection.Dispose()
            End If
        End Try

        Return ""

    End Function

    Private Sub button_test_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_test.Click
        Dim name_instance As String = System.IO.Path.GetFileNameWithoutExtension(Me.textBox_file.Text)

        ' Reads SelectedValue, the selected list item, whereas the other handlers use the combo
        ' Text.
        Dim Connection_String As String = "Data Source=" & Me.comboBox_servername.SelectedValue & ";Initial Catalog=master;Integrated Security=True"
        Dim t As Object
        Dim t1 As Object
        Dim qu As String
        qu = "SELECT count(*) FROM master.dbo.sysdatabases where name like '%'+'" & sql_text(name_instance) & "'+'%'  "
        t1 = takData("select 'dravirix' as name", Connection_String)
        ' The probe returns text starting with a letter, which sorts after "0". A failed
        ' connection returns "", which does not.
        If t1 > "0" Then
        Else
            payam_msgbox(" SERVER NOT Found ")
            Exit Sub
        End If
        t = takData(qu, Connection_String)

        ' The count is compared as a string. "0" is not greater than "0", while "1" or "10" is,
        ' because every positive count starts with a digit from 1 to 9.
        If t > "0" Then
            payam_msgbox("SERVER OK AND DataBase " & name_instance & " OK ")
        Else
            payam_msgbox("SERVER OK AND DataBase " & name_instance & " NOT Found ")
        End If
    End Sub

    ''' <summary>
    ''' Adds the instances found on the network to the combo and makes sure a SQL Express entry
    ''' exists. It then selects each item in turn and stops at the first one that holds a matching
    ''' database.
    ''' </summary>
    Private Sub image_refresh_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        Dim Exists = False

        Try
            'Retrieve the enumerator instance and then the data.
            Dim serverName As String = String.Empty

            Dim instance As Sql.SqlDataSourceEnumerator = Sql.SqlDataSourceEnumerator.Instance
            Dim table As DataTable = instance.GetDataSources()

            For Each row As DataRow In table.Rows
                serverName = String.Empty
                serverName = row("ServerName")
                If row("InstanceName").ToString.Length > 0 Then
                    serverName &= "\" & row("InstanceName")
                End If
                ' For example, "PC1\SQLEXPRESS" gives "sqlexpress", so the default entry is not
                ' added again.
                Dim ddddd As String = LCase(Right(serverName, 10))
                If ddddd = "sqlexpress" Then
                    Exists = True
                End If
                Me.comboBox_servername.Items.Add(serverName)
            Next
        Catch ex As Exception
        End Try
        If Not Exists Then
            Me.comboBox_servername.Items.Add(".\SQLEXPRESS")
            ' Selects the default entry that was just appended.
            Me.comboBox_servername.SelectedIndex = Me.comboBox_servername.Items.Count - 1

        Else
            Me.comboBox_servername.SelectedIndex = 0

        End If
        Try

            For i As Integer = 0 To Me.comboBox_servername.Items.Count - 1
                ' If no instance matches, the last item stays selected.
                Me.comboBox_servername.SelectedIndex = i
                Dim ss As String
                ss = chek_instance(Me.comboBox_servername.SelectedValue)
                If ss > "0" Then
                    Exit Sub
                End If

            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns at once if the SQL-authentication ConnectionString already works. Otherwise it warns
    ''' when the process is not running as administrator, switches the instance to mixed
    ''' authentication, and restarts its service.
    ''' </summary>
    Private Sub sa_pass_active()

        Dim t2 As String = get_Data("select 'dravirix' ", ConnectionString)
        If t2 > "" Then
            Exit Sub
        End If
        Try
            Dim identity As WindowsIdentity
            Dim principal As WindowsPrincipal
            identity = WindowsIdentity.GetCurrent
            principal = New WindowsPrincipal(identity)

            Dim getAdministratorRole As Boolean = principal.IsInRole(WindowsBuiltInRole.Administrator)
            If getAdministratorRole = False Then
                payam_msgbox("با توجه به وصل نشدن به سرویس اس کیو ال  احتمال غیر فعال شدن آن سرویس در ویندوز می باشد . لطفا از برنامه خارج شود فایل سرور را از فولدر دیتامدل حذف کنید و مجددا برنامه را با انتخاب RUN AS Administrator  اجرا کنید تا برنامه بتواند این سرویس را استارت کند")
            End If
        Catch ex As Exception

        End Try


        ' LoginMode 2 in the instance's registry key selects Windows plus SQL Server
        ' authentication. It takes effect only after the service restarts, which is done below.
        Dim strm1 As String = "EXEC xp_instance_regwrite N'HKEY_LOCAL_MACHINE', N'Software\Microsoft\MSSQLServer\MSSQLServer',N'LoginMode', REG_DWORD, 2"

        Dim Connection_String As String = "Data Source=" & comboBox_servername.Text & ";Initial Catalog=master;Integrated Security=True"
        Dim t As String
        Try
            t = get_Data(strm1, Connection_String)
            If t > "" Then
                text_payam.Text = " - 4   (Windows + SQL) تغییر سیستم به   "
                Dim cc As Integer
                Dim names As String = comboBox_servername.Text
                ' For example, "PC1\SQLEXPRESS" gives a backslash at 4, so the service name is
                ' MSSQL$SQLEXPRESS. Without a backslash, the whole text is used.
                cc = InStr(comboBox_servername.Text, "\")
                If cc > 1 Then
                    names = Mid(comboBox_servername.Text, cc + 1)
                End If
                Dim svc As New ServiceProcess.ServiceController("MSSQL$" & names)
                ' Stopping waits with no time limit, while starting waits up to 30 seconds. A
                ' timeout or a missing right to control the service ends up in the empty Catch.
                svc.Stop()
                svc.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped)
                svc.Start()
                svc.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
                payam_msgbox("سرویس اس کیو ال فعال گردید . لطفا چند لحظه صبر کنید ")

            Else
                ' Clears the status text when the registry write did not succeed.
                text_payam.Text = ""
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Stores the current instance name, so that Get_ServerList offers it the next time the window
    ''' opens.
    ''' </summary>
    Private Sub Login_to_data_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        Try
            Dim file_ini As String = read_Write_IniFile("sqlservername", "name", comboBox_servername.Text, True)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Doubles single quotes for use inside a SQL string literal. For example, O'Brien becomes
    ''' O''Brien. LIKE wildcards are left untouched.
    ''' </summary>
    Private Function sql_text(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Doubles closing brackets for use inside a [ ] identifier. For example, a]b becomes a]]b.
    ''' </summary>
    Private Function sql_name(ByVal value As String) As String
        Return Replace(value, "]", "]]")
    End Function
End Class
