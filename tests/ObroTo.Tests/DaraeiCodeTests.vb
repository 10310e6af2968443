' Module_daraei.cotrol_daraei checks the national id and economic code that the person and tax
' screens store: "True" when they hold, otherwise the message the screen shows.
Public Class DaraeiCodeTests

    <Fact>
    Public Sub valid_national_code_of_a_person_passes()
        Assert.Equal("True", ObroTo.Module_daraei.cotrol_daraei(1, "0013542419", ""))
    End Sub

    <Fact>
    Public Sub national_code_with_a_wrong_check_digit_is_refused()
        Assert.Equal("کد ملی معتبر نیست", ObroTo.Module_daraei.cotrol_daraei(1, "0013542418", ""))
    End Sub

    <Fact>
    Public Sub valid_legal_id_and_economic_code_pass()
        Assert.Equal("True", ObroTo.Module_daraei.cotrol_daraei(2, "10100456787", "10100456787"))
    End Sub

    <Fact>
    Public Sub economic_code_with_a_wrong_check_digit_is_refused()
        Assert.Equal("کد اقتصادی معتبر نیست", ObroTo.Module_daraei.cotrol_daraei(2, "10100456787", "10100456788"))
    End Sub

End Class
