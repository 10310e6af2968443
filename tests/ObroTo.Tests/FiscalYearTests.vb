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

    ' Changing the fiscal year (F7, the system screen) runs taein_sal again: after a common year
    ' narrowed the year end to Esfand 29, a leap year ends on Esfand 30 again.
    <Fact>
    Public Sub leap_year_ends_on_esfand_30_after_a_common_year()
        ObroTo.Module_dadeha.sal_shoroe = "01/01"
        ObroTo.Module_dadeha.sal_payan = "12/30"
        ObroTo.Module_dadeha.sal_mali = 1402
        ObroTo.Module1.taein_sal()
        Assert.Equal("1402/12/29", ObroTo.Module_dadeha.payan_sal)
        ObroTo.Module_dadeha.sal_mali = 1403
        ObroTo.Module1.taein_sal()
        Assert.Equal("1403/12/30", ObroTo.Module_dadeha.payan_sal)
    End Sub

    ' A receipt's date is checked by ok_tarikh before it is saved (frosh_form, frosh_restoran.daryaft).
    <Fact>
    Public Sub date_check_follows_the_solar_calendar()
        Assert.True(ObroTo.Module_dataclass.ok_tarikh("1408/12/30"))
        Assert.False(ObroTo.Module_dataclass.ok_tarikh("1407/12/30"))
        Assert.False(ObroTo.Module_dataclass.ok_tarikh("1403/13/01"))
        Assert.False(ObroTo.Module_dataclass.ok_tarikh("14a3/01/01"))
    End Sub

    ' The cold-store rent counts days between two dates turned Gregorian by ENGDATE.
    <Fact>
    Public Sub wrapped_day_stays_inside_the_month()
        Assert.Equal(New Date(2024, 4, 30), ObroTo.module_payamha.ENGDATE("1403/02/11"))
    End Sub

End Class
