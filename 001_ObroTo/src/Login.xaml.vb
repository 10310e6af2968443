Imports System.Data.SqlClient
Imports System.Security.Cryptography

''' <summary>
''' The login window, shown modally by the main window at start and on change of user. It builds
''' the connection (test_database.testdatabase from DataModel\server.txt; the connect window
''' Login_to_data when there is no usable connection), checks the user against acc_user, sets the
''' session (id_user, noe_user, name_user) and the licence text, raises menuEvent and closes.
''' </summary>
Public Class Login

    Public Event menuEvent()

    ''' <summary>
    ''' module_ramz.chek_Decoding_dectop() of the last login: "" when the program is licensed, else
    ''' the "not fully installed" text that MainViewPage shows in label_nasb_kamel (the trial check
    ''' of Sharik_MainWindows.data_entry reads it there).
    ''' </summary>
    Public Shared payam_nasb As String = ""

    Private vorod_ok As Boolean = False

    Public Sub New()
        InitializeComponent()
        Try
            test_database.testdatabase()
        Catch ex As Exception
            ConnectionString = ""
        End Try
        If ConnectionString <> "" Then fehrest_karbaran()
    End Sub

    ''' <summary>
    ''' The connect window opens once this window is shown: opened before ShowDialog, it would be
    ''' disabled with the other windows.
    ''' </summary>
    Private Sub Login_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered
        If ConnectionString = "" Then bank_vasl()
    End Sub

    ''' <summary>
    ''' No usable connection: the connect window writes DataModel\server.txt and sets the
    ''' connection; its AnEvent brings the user list here.
    ''' </summary>
    Private Sub bank_vasl()
        text_payam.Text = "اتصال به بانک اطلاعات برقرار نیست ، ابتدا بانک را وصل کنید"
        button_ok.IsEnabled = False
        Try
            Dim win As New Login_to_data
            AddHandler win.AnEvent, AddressOf login_to_data_AnEvent
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub login_to_data_AnEvent()
        If ConnectionString = "" Then Exit Sub
        text_payam.Text = ""
        button_ok.IsEnabled = True
        fehrest_karbaran()
    End Sub

    Private Sub button_bank_Click(sender As Object, e As RoutedEventArgs) Handles button_bank.Click
        bank_vasl()
    End Sub

    ''' <summary>
    ''' The users of acc_user with their names from ashkhas (a user is a person whose id is the
    ''' user's id, see sql_user_add_form).
    ''' </summary>
    Private Sub fehrest_karbaran()
        Try
            combo_user.ItemsSource = databasetable("SELECT a.id, isnull(s.name, a.user_login) AS name FROM dbo.acc_user a LEFT JOIN dbo.ashkhas s ON s.id = a.id ORDER BY a.id").DefaultView
        Catch ex As Exception
            combo_user.ItemsSource = Nothing
        End Try
        combo_user.Focus()
    End Sub

    ''' <summary>
    ''' The user is the chosen row, or a typed user code or name.
    ''' </summary>
    Private Function kod_karbar() As String
        If combo_user.SelectedValue IsNot Nothing Then Return combo_user.SelectedValue.ToString
        Dim matn As String = LTrim(RTrim(combo_user.Text))
        If combo_user.ItemsSource IsNot Nothing Then
            For Each row As DataRowView In CType(combo_user.ItemsSource, DataView)
                If row("id").ToString = matn Or row("name").ToString = matn Then Return row("id").ToString
            Next
        End If
        Return ""
    End Function

    Private Sub button_ok_Click(sender As Object, e As RoutedEventArgs) Handles button_ok.Click
        If LTrim(RTrim(combo_user.Text)) = "" Then
            msgbox1("نام کاربر را وارد کنید", "ورود به برنامه", 1)
            combo_user.Focus()
            Exit Sub
        End If
        Dim table As DataTable
        Try
            table = jadval_karbar()
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Exit Sub
        End Try

        If table Is Nothing Then
            ' acc_user has no row yet (a new company): the first user enters as the manager and
            ' defines the users in the system screen.
            id_user = 0
            noe_user = 1
            name_user = LTrim(RTrim(combo_user.Text))
            payam_msgbox("هیچ کاربری تعریف نشده است ، از قسمت سیستم کاربران را تعریف کنید")
        Else
            If table.Rows.Count = 0 Then
                msgbox1("کاربر گرامی نام کاربر یا رمز عبور اشتباه است", "ورود به برنامه", 1)
                combo_user.Focus()
                Exit Sub
            End If
            Dim row As DataRow = table.Rows(0)
            Dim ramz As String = pass_user.Password
            If Not ramz_dorost(Convert.ToString(row("acc_user_pass")), ramz) Then
                msgbox1("کاربر گرامی نام کاربر یا رمز عبور اشتباه است", "ورود به برنامه", 1)
                pass_user.Password = ""
                pass_user.Focus()
                Exit Sub
            End If
            id_user = Convert.ToInt32(row("id"))
            noe_user = If(IsDBNull(row("user_noe")), 1, Convert.ToInt32(row("user_noe")))
            name_user = Convert.ToString(row("name"))
            ' As user_pass_chang: the user's own SQL login (made by sql_user_add) in the connection,
            ' with the password that was checked.
            conent_user_to_data(id_user.ToString, ramz)
        End If

        ' The company database, which the backups and the restore name.
        test_database.name_file = New SqlConnectionStringBuilder(ConnectionString).InitialCatalog
        payam_nasb = chek_Decoding_dectop()
        vorod_ok = True
        RaiseEvent menuEvent()
        Close()
    End Sub

    ''' <summary>
    ''' The acc_user row of the user (id, password, kind, name), or Nothing when acc_user is empty.
    ''' </summary>
    Private Function jadval_karbar() As DataTable
        Dim kod As String = kod_karbar()
        Dim table As New DataTable
        Using cn As New SqlConnection(ConnectionString)
            cn.Open()
            Using cmd As New SqlCommand("SELECT count(*) FROM dbo.acc_user", cn)
                If Convert.ToInt32(cmd.ExecuteScalar()) = 0 Then Return Nothing
            End Using
            Using cmd As New SqlCommand("SELECT a.id, a.acc_user_pass, a.user_noe, isnull(s.name, a.user_login) AS name FROM dbo.acc_user a LEFT JOIN dbo.ashkhas s ON s.id = a.id WHERE convert(nvarchar(20), a.id) = @kod", cn)
                cmd.Parameters.AddWithValue("@kod", kod)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(table)
                End Using
            End Using
        End Using
        Return table
    End Function

    Private Sub button_cancel_Click(sender As Object, e As RoutedEventArgs) Handles button_cancel.Click
        Close()
    End Sub

    Private Sub combo_user_KeyDown(sender As Object, e As KeyEventArgs) Handles combo_user.KeyDown
        If e.Key = Key.Enter Then pass_user.Focus()
    End Sub

    ''' <summary>
    ''' The main window stays hidden while this window is open: leaving without a login ends the
    ''' program.
    ''' </summary>
    Private Sub Login_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        If Not vorod_ok Then End
    End Sub

End Class
