' The entry screens refuse a date outside the fiscal year that Module1.taein_sal sets.
Public Class FiscalYearTests

    <Fact>
    Public Sub date_inside_and_outside_the_fiscal_year()
        ObroTo.Module_dadeha.shoroe_sal = "1402/07/01"
        ObroTo.Module_dadeha.payan_sal = "1403/06/31"
        Assert.True(ObroTo.controlha.kontrol_tarikh_salmali("1403/01/15"))
        Assert.True(ObroTo.controlha.kontrol_tarikh_salmali("1402/07/01"))
        Assert.False(ObroTo.controlha.kontrol_tarikh_salmali("1402/06/31"))
        Assert.False(ObroTo.controlha.kontrol_tarikh_salmali("1403/07/01"))
    End Sub

End Class
