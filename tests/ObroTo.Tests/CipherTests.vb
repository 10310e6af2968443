Imports System.Security.Cryptography

' elrivel keeps user passwords in acc_user: sql_user_add stores EncryptData(pass), and a login
' compares the stored text with what the same key makes of the typed password.
Public Class CipherTests

    <Fact>
    Public Sub stored_password_checks_at_login()
        Dim stored = New ObroTo.elrivel("kelid-karbar").EncryptData("رمز۱۲۳ab")
        Assert.NotEqual("رمز۱۲۳ab", stored)
        Assert.Equal("رمز۱۲۳ab", New ObroTo.elrivel("kelid-karbar").DecryptData(stored))
        Assert.Equal(stored, New ObroTo.elrivel("kelid-karbar").EncryptData("رمز۱۲۳ab"))
    End Sub

    <Fact>
    Public Sub another_key_does_not_give_the_password_back()
        Dim stored = New ObroTo.elrivel("kelid-karbar").EncryptData("رمز۱۲۳ab")
        Dim back As String = Nothing
        Try
            back = New ObroTo.elrivel("kelid-digar").DecryptData(stored)
        Catch ex As CryptographicException
        End Try
        Assert.NotEqual("رمز۱۲۳ab", back)
    End Sub

End Class
