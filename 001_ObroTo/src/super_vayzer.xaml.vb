Imports System.Windows
Imports System.Windows.Input

Public Class super_vayzer

    Dim _noe__user As Integer
    Dim _pass__user As String

    Private ReadOnly _noe As Integer

    Const VK_TAB As Byte = &H9

    Public Property noe__user As Integer
        Get
            Return _noe__user
        End Get
        Set(value As Integer)
            _noe__user = value
        End Set
    End Property

    Public Property pass__user As String
        Get
            Return _pass__user
        End Get
        Set(value As String)
            _pass__user = value
        End Set
    End Property

    Private Sub super_vayzer_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If _noe = 0 Then
            UserNameADMIN.ItemsSource = (takdata_execute_table.databasetable("select  id,acc_user_name   frOM acc_user ")).DefaultView
        End If
        If _noe = 1 Then
            UserNameADMIN.ItemsSource = (takdata_execute_table.databasetable("select  0 as id,'کاوه نیکنام'  as acc_user_name")).DefaultView
            English_read()
        End If
        PasswordTextBox.Focus()
    End Sub

    Private Sub button_cancel_Click(sender As Object, e As RoutedEventArgs) Handles button_cancel.Click
        _noe__user = 0
        _pass__user = ""
        Me.Close()
    End Sub

    Private Sub button_ok_Click(sender As Object, e As RoutedEventArgs) Handles button_ok.Click
        If _noe = 0 Then find_user_no()
        If _noe = 1 Then _pass__user = PasswordTextBox.Password.ToString
        Me.Close()
    End Sub
    Public Sub New(noe As Integer)
        ' This call is required by the designer.

        InitializeComponent()
        Me._noe = noe
        Try
            Me.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub find_user_no()

        Try
            Dim csb As New SqlClient.SqlConnectionStringBuilder(My.Computer.FileSystem.ReadAllText(ObroTo.serverdir.server_dir & "\DataModel\server.txt"))
            csb.Password = Replace(csb.Password, "userpass", PasswordTextBox.Password.ToString)
            csb.UserID = Replace(csb.UserID, "username", UserNameADMIN.SelectedValue.ToString)
            Dim cns As String = csb.ConnectionString
            Dim cn1 As New SqlClient.SqlConnection(cns)
            If cn1.State <> ConnectionState.Open Then
                cn1.Open()
            End If
            Dim olefin As New SqlClient.SqlCommand("SELECT TOP 1 user_noe  FROM acc_user where user_login=@user_login", cn1)
            olefin.Parameters.AddWithValue("@user_login", UserNameADMIN.SelectedValue.ToString)
            Dim dr1 As SqlClient.SqlDataReader = olefin.ExecuteReader(CommandBehavior.CloseConnection)
            olefin = Nothing
            If dr1.HasRows Then
                While dr1.Read
                    _noe__user = CInt(Convert.ToString(dr1.Item(0)))
                End While
            End If
            dr1.Close()
            dr1 = Nothing

        Catch ex As Exception
            _noe__user = 0
        End Try
    End Sub

    Private Sub me_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Key.Return Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub PasswordTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles PasswordTextBox.KeyDown

        If e.Key = Key.Return Then
            button_ok_Click(Nothing, Nothing)
        End If
        If e.Key = Key.Escape Then
            button_cancel_Click(Nothing, Nothing)
        End If
    End Sub

End Class
