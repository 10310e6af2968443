''' <summary>
''' The user's session: the menu page's exit-user image logs out before it ends the program.
''' </summary>
Public Class AuthManager

    ''' <summary>
    ''' Forgets the logged-in user: the session globals that Login set, the licence text of that
    ''' login and the connection that carried the user's own SQL login.
    ''' </summary>
    Public Sub Logout()
        id_user = 0
        noe_user = 0
        name_user = ""
        Login.payam_nasb = ""
        ConnectionString = ""
    End Sub

End Class
