' combobox_dravirix builds its list query through combobox_Module1.sql_text.
Public Class ComboQueryTests

    <Fact>
    Public Sub ashkhas_search_doubles_a_typed_quote()
        Dim sql = ObroTo.combobox_Module1.sql_text("x", "O'Neil", "ashkhas", "")
        Assert.Contains("N'%O''Neil%'", sql)
        Assert.StartsWith("SELECT top(100)", sql)
    End Sub

    <Fact>
    Public Sub empty_box_lists_every_person_but_no_item()
        Assert.Equal("SELECT  name,id FROM  ashkhas ", ObroTo.combobox_Module1.sql_text("", "", "ashkhas", ""))
        Assert.Equal("", ObroTo.combobox_Module1.sql_text("", "", "kala", ""))
    End Sub

    <Fact>
    Public Sub item_search_needs_every_word()
        Dim sql = ObroTo.combobox_Module1.sql_text("x", "gold ring", "kala", "")
        Assert.Contains("name like  N'%gold%'", sql)
        Assert.Contains("and  name like  N'%ring%'", sql)
        ' A leading space (an empty first word) still opens the condition with its first word.
        For Each name In {"kala", "javaher", "kalaonly", "kala_tala", "kala_sang", "kala_sayer"}
            Assert.Matches("where \(? \( name like  N'%gold%'", ObroTo.combobox_Module1.sql_text("x", " gold ring", name, ""))
        Next
    End Sub

End Class
