' Invoices print their total in words (jam_horof) through Class_date.GetNumber, which reads each
' group of three digits with readnumber and its number tables.
Public Class AmountWordsTests

    <Fact>
    Public Sub invoice_total_in_words()
        Dim d As New ObroTo.Class_date
        Assert.Equal("یک هزار دویست و پنجاه", d.GetNumber("1250"))
        Assert.Equal("دویست و پنجاه", d.readnumber("250"))
    End Sub

    <Fact>
    Public Sub empty_amount_gives_no_words()
        Assert.Equal("", New ObroTo.Class_date().GetNumber(""))
    End Sub

End Class
