''' <summary>
''' Builds the SQL text behind a searchable combo box, and checks strings for a set of digit
''' characters. sql_text picks a table or view by the name key. It returns either an unfiltered list
''' query or, once the combo box holds text, a LIKE-filtered query over name and id, plus mobile_1
''' or code and barcode where those exist. Each query the function builds itself puts name and id as
''' its first two columns. The item branches split the search text into space-separated words that
''' must all occur in name. fasi scans a string character by character and reports whether any digit
''' from its literal set appears.
''' </summary>
Module combobox_Module1
    Public setup_barnameh As Boolean

    ''' <summary>
    ''' combobox_text only decides between the two forms: empty gives the full list, anything else
    ''' gives the filtered one built from text_serche, so the two arguments may differ. The name
    ''' argument picks the branch, and only the sql branch reads str_sql. The item branches (kala
    ''' through kala_sayer) set nothing when combobox_text is empty, so they return the empty string
    ''' that sql starts with.
    ''' </summary>
    Public Function sql_text(combobox_text As String, text_serche As String, name As String, str_sql As String) As String

        Dim s As String
        ' Doubling each single quote keeps an apostrophe from the search text inside the N'...'
        ' literals below instead of ending them; for example ab'c becomes ab''c.
        text_serche = Replace(text_serche, "'", "''")
        Dim sql As String = ""
        Select Case name
            Case "ashkhas"
                sql = "SELECT  name,id FROM  ashkhas "
                ' The filtered form caps the rows at 100 with top(100), while the unfiltered form
                ' returns every row. The search matches name, id or mobile_1, each as a substring,
                ' with id compared as text.
                If combobox_text <> "" Then
                    sql = "SELECT top(100) name,id  FROM  ashkhas  where name like  N'%" & text_serche & "%'     or   id  like  N'%" & text_serche & "%' or    mobile_1  like  N'%" & text_serche & "%'   "
                End If

            Case "ashkhas_hazineh"
                ' Unions three sources into one list so a single box offers all of them: people,
                ' one fixed row with id 99, and the tafzil_hesab rows whose tepe is 4 or 5, each
                ' of those given a label prefix.
                sql = "select name,id  from ( select  name,id FROM ashkhas union all  select 'کسری و افت و مفقودی کالا و طلا' as name,99 as id  union all  SELECT ' هزینه : '+name as name ,id FROM tafzil_hesab  where tepe in(4,5) ) a  "
                If combobox_text <> "" Then
                    ' The filter reads mobile_1, so every union branch must supply a third column.
                    ' The non-person rows fill it with a constant string, which keeps the column
                    ' counts equal and lets the outer where clause test mobile_1 on all rows.
                    sql = "select name,id,a.mobile_1  from ( select  name,id,mobile_1 FROM ashkhas union all  select 'کسری و افت و مفقودی کالا و طلا' as name,99 as id,'99999999'  union all  SELECT ' هزینه : '+name as name ,id,'99999999' FROM tafzil_hesab  where tepe in(4,5) ) a   where name like  N'%" & text_serche & "%'     or   id  like  N'%" & text_serche & "%' or    mobile_1  like  N'%" & text_serche & "%'    "
                End If

            Case "ashkhas_tankhah"
                ' Rows of ashkhas with noe 3 or 4 appear twice, once plain and once with a label
                ' prefix, both with the same id, so only the name tells the two entries apart.
                sql = "select name,id  from ( select  name,id FROM ashkhas  union all  SELECT ' تنخواه : '+name as name ,id FROM ashkhas  where noe in (3,4) ) a  "
                If combobox_text <> "" Then
                    ' Same union as above, with mobile_1 carried through both branches so the
                    ' outer filter can test it.
                    sql = "select name,id,a.mobile_1  from ( select  name,id,mobile_1 FROM ashkhas  union all SELECT ' تنخواه : '+name as name ,id,mobile_1 FROM ashkhas  where noe in (3,4)  ) a   where name like  N'%" & text_serche & "%'     or   id  like  N'%" & text_serche & "%' or    mobile_1  like  N'%" & text_serche & "%'   "
                End If

            Case "kala"
                ' Every word of text_serche must occur in name, and the word tests are ANDed
                ' inside one bracket. Tracing ab cd: the loop scans ab cd plus a trailing space.
                ' It flushes ab at the first space as ( name like N'%ab%' and flushes cd at the
                ' last space, appending and name like N'%cd%'. The closing bracket is added after
                ' the loop.
                If combobox_text <> "" Then
                    Dim s_input As String = "" : Dim where As String = ""
                    Dim count_tekrar As Integer = 0
                    ' A space is appended so the last word is always followed by a space and
                    ' flushed inside the loop like the others. Mid is 1-based, hence i runs from 1
                    ' to the length.
                    For i As Integer = 1 To Len(text_serche & " ")
                        s = Mid(text_serche & " ", i, 1)
                        s_input += s
                        If s = " " Then
                            ' Removing spaces from the collected chunk drops the delimiter and any
                            ' extra spaces, so two spaces in a row give an empty chunk that the
                            ' next test skips.
                            s_input = Replace(s_input, " ", "")
                            ' count_tekrar counts spaces seen, runs of spaces included, not words
                            ' found. The opening bracket is written with the first word found.
                            count_tekrar += 1
                            ' Only non-empty chunks add a condition; the first opens the bracket
                            ' and later ones are joined with and.
                            If s_input > "" And Len(s_input) > 0 Then
                                If where = "" Then
                                    where = " ( name like  N'%" & s_input & "%'  "
                                Else
                                    where = where & "   and  name like  N'%" & s_input & "%'   "
                                End If
                                s_input = ""
                            End If
                        End If
                    Next
                    If s_input > "" And count_tekrar > 1 Then
                        where = where & "   and  name like  N'%" & s_input & "%'   "
                    End If
                    ' where stays empty only when the search text has no non-space character.
                    ' s_input is then empty, so the name test becomes like N'%%', which matches
                    ' every non-null name.
                    If where = "" Then
                        where = "  name like  N'%" & s_input & "%'  "
                    Else
                        ' Closes the bracket opened with the first word.
                        where = where & " )"
                    End If
                    ' The whole untrimmed text is also matched against full_kod and barcode with
                    ' or. With no outer bracket here, a row qualifies either by having all words
                    ' in name or by a code or barcode match alone. Rows come from
                    ' dbo.kala_search(), capped at 100.
                    sql = "SELECT top(100)  name,full_kod as id FROM  dbo.kala_search()  where " & where & "  or   full_kod  like  N'%" & text_serche & "%' or    barcode  like  N'%" & text_serche & "%'    "
                End If


            ' Same word splitting as kala, but this branch reads the kala table directly with no
            ' row cap.
            Case "javaher"
                If combobox_text <> "" Then
                    Dim s_input As String = "" : Dim where As String = ""
                    Dim count_tekrar As Integer = 0
                    For i As Integer = 1 To Len(text_serche & " ")
                        s = Mid(text_serche & " ", i, 1)
                        s_input += s
                        If s = " " Then
                            s_input = Replace(s_input, " ", "")
                            count_tekrar += 1
                            If s_input > "" And Len(s_input) > 0 Then
                                If where = "" Then
                                    where = " ( name like  N'%" & s_input & "%'  "
                                Else
                                    where = where & "   and  name like  N'%" & s_input & "%'   "
                                End If
                                s_input = ""
                            End If
                        End If
                    Next
                    If s_input > "" And count_tekrar > 0 Then
                        where = where & "   and  name like  N'%" & s_input & "%'   "
                    End If
                    If where = "" Then
                        where = "  name like  N'%" & s_input & "%'  "
                    Else
                        where = where & " )"
                    End If
                    ' As in kala, the word bracket is ORed with the full_kod and barcode tests
                    ' without an outer bracket.
                    sql = "SELECT  name,full_kod as id FROM  kala  where " & where & "  or   full_kod  like  N'%" & text_serche & "%' or    barcode  like  N'%" & text_serche & "%'  "
                End If


            Case "kalaonly"
                If combobox_text <> "" Then
                    Dim s_input As String = "" : Dim where As String = ""
                    Dim count_tekrar As Integer = 0
                    For i As Integer = 1 To Len(text_serche & " ")
                        s = Mid(text_serche & " ", i, 1)
                        s_input += s
                        If s = " " Then
                            s_input = Replace(s_input, " ", "")
                            count_tekrar += 1
                            If s_input > "" And Len(s_input) > 0 Then
                                If where = "" Then
                                    where = " ( name like  N'%" & s_input & "%'  "
                                Else
                                    where = where & "   and  name like  N'%" & s_input & "%'   "
                                End If
                                s_input = ""
                            End If
                        End If
                    Next
                    If s_input > "" And count_tekrar > 0 Then
                        where = where & "   and  name like  N'%" & s_input & "%'   "
                    End If
                    If where = "" Then
                        where = "  name like  N'%" & s_input & "%'  "
                    Else
                        where = where & " )"
                    End If
                    ' The outer bracket around the name, code and barcode tests makes the
                    ' left(full_kod,3)<>'999' condition apply to every match. Without it, AND
                    ' would bind only to the barcode test, because AND takes precedence over OR.
                    sql = "SELECT  name,full_kod as id FROM  kala  where (" & where & "  or   full_kod  like  N'%" & text_serche & "%' or    barcode  like  N'%" & text_serche & "%' )  and left(full_kod,3)<>'999'  "
                End If

            Case "kala_tala"
                If combobox_text <> "" Then
                    Dim s_input As String = "" : Dim where As String = ""
                    Dim count_tekrar As Integer = 0
                    For i As Integer = 1 To Len(text_serche & " ")
                        s = Mid(text_serche & " ", i, 1)
                        s_input += s
                        If s = " " Then
                            s_input = Replace(s_input, " ", "")
                            count_tekrar += 1
                            If s_input > "" And Len(s_input) > 0 Then
                                If where = "" Then
                                    where = " ( name like  N'%" & s_input & "%'  "
                                Else
                                    where = where & "   and  name like  N'%" & s_input & "%'   "
                                End If
                                s_input = ""
                            End If
                        End If
                    Next
                    If s_input > "" And count_tekrar > 0 Then
                        where = where & "   and  name like  N'%" & s_input & "%'   "
                    End If
                    If where = "" Then
                        where = "  name like  N'%" & s_input & "%'  "
                    Else
                        where = where & " )"
                    End If
                    ' Keeps only items whose groh_kala_id is a tafzil row with noe_tala 0 or 1;
                    ' isnull counts a null noe_tala as 0. The two cases below differ only in the
                    ' second allowed value.
                    sql = "SELECT  name,full_kod as id FROM  kala  where (" & where & "  or   full_kod  like  N'%" & text_serche & "%' or    barcode  like  N'%" & text_serche & "%' )  and groh_kala_id in (select  id from tafzil where isnull(noe_tala,0)  in (0,1) )  "
                End If

            Case "kala_sang"
                If combobox_text <> "" Then
                    Dim s_input As String = "" : Dim where As String = ""
                    Dim count_tekrar As Integer = 0
                    For i As Integer = 1 To Len(text_serche & " ")
                        s = Mid(text_serche & " ", i, 1)
                        s_input += s
                        If s = " " Then
                            s_input = Replace(s_input, " ", "")
                            count_tekrar += 1
                            If s_input > "" And Len(s_input) > 0 Then
                                If where = "" Then
                                    where = " ( name like  N'%" & s_input & "%'  "
                                Else
                                    where = where & "   and  name like  N'%" & s_input & "%'   "
                                End If
                                s_input = ""
                            End If
                        End If
                    Next
                    If s_input > "" And count_tekrar > 0 Then
                        where = where & "   and  name like  N'%" & s_input & "%'   "
                    End If
                    If where = "" Then
                        where = "  name like  N'%" & s_input & "%'  "
                    Else
                        where = where & " )"
                    End If
                    ' Same group filter, with noe_tala 0 or 2 allowed.
                    sql = "SELECT  name,full_kod as id FROM  kala  where (" & where & "  or   full_kod  like  N'%" & text_serche & "%' or    barcode  like  N'%" & text_serche & "%' )  and groh_kala_id in (select  id from tafzil where isnull(noe_tala,0)  in (0,2) )  "
                End If
            Case "kala_sayer"
                If combobox_text <> "" Then
                    Dim s_input As String = "" : Dim where As String = ""
                    Dim count_tekrar As Integer = 0
                    For i As Integer = 1 To Len(text_serche & " ")
                        s = Mid(text_serche & " ", i, 1)
                        s_input += s
                        If s = " " Then
                            s_input = Replace(s_input, " ", "")
                            count_tekrar += 1
                            If s_input > "" And Len(s_input) > 0 Then
                                If where = "" Then
                                    where = " ( name like  N'%" & s_input & "%'  "
                                Else
                                    where = where & "   and  name like  N'%" & s_input & "%'   "
                                End If
                                s_input = ""
                            End If
                        End If
                    Next
                    If s_input > "" And count_tekrar > 0 Then
                        where = where & "   and  name like  N'%" & s_input & "%'   "
                    End If
                    If where = "" Then
                        where = "  name like  N'%" & s_input & "%'  "
                    Else
                        where = where & " )"
                    End If
                    ' Same group filter with noe_tala 0 or 3, so items in groups whose noe_tala is
                    ' 0 or null appear in all three lists.
                    sql = "SELECT  name,full_kod as id FROM  kala  where (" & where & "  or   full_kod  like  N'%" & text_serche & "%' or    barcode  like  N'%" & text_serche & "%' )  and groh_kala_id in (select  id from tafzil where isnull(noe_tala,0)  in (0,3) )  "
                End If

            Case "moein"
                ' moi_title is aliased to name so callers read name and id as with the other
                ' cases.
                sql = "SELECT moi_title as name,id FROM hesab_moi"
                If combobox_text <> "" Then
                    sql = "SELECT  moi_title as name ,id  FROM  hesab_moi  where moi_title like  N'%" & text_serche & "%'     or   id  like  N'%" & text_serche & "%'   "
                End If

            Case "tafzil"
                sql = "SELECT name,id FROM tafzil_hesab"
                If combobox_text <> "" Then
                    sql = "SELECT   name ,id  FROM  tafzil_hesab  where name like  N'%" & text_serche & "%'     or   id  like  N'%" & text_serche & "%'   "
                End If
            Case "tafzil_not_arz"
                ' Rows whose tepe is 60 are excluded in both forms. In the filtered form the
                ' brackets keep that exclusion on both the name and id matches.
                sql = "SELECT name,id FROM tafzil_hesab where tepe<>60"
                If combobox_text <> "" Then
                    sql = "SELECT   name ,id  FROM  tafzil_hesab  where tepe<>60 and ( name like  N'%" & text_serche & "%'     or   id  like  N'%" & text_serche & "%' )  "
                End If
            Case "anbar"
                sql = "SELECT name,id FROM View_anbarha"
                If combobox_text <> "" Then
                    sql = "SELECT   name ,id  FROM  View_anbarha  where name like  N'%" & text_serche & "%'     or   id  like  N'%" & text_serche & "%'   "
                End If
            Case "vahed"
                sql = "SELECT name,id FROM vahed_meghdari"
                If combobox_text <> "" Then
                    sql = "SELECT   name ,id  FROM  vahed_meghdari  where name like  N'%" & text_serche & "%'     or   id  like  N'%" & text_serche & "%'   "
                End If

            ' Unfiltered, str_sql is returned unchanged.
            Case "sql"
                sql = str_sql
                If combobox_text <> "" Then
                    ' str_sql is wrapped as a derived table named a, so it must be valid as a
                    ' subquery and return columns named name and id.
                    sql = "SELECT  a.name,a.id  FROM  (" & str_sql & ") a  where  ( a.name like  N'%" & text_serche & "%'     or   a.id  like  N'%" & text_serche & "%' )   "
                End If

            Case "bank"
                sql = "SELECT name,id  FROM tafzil_hesab  where tepe =1"
                If combobox_text <> "" Then
                    ' Only tafzil_hesab rows with tepe 1 are listed, and the brackets keep that
                    ' restriction on both alternatives.
                    sql = "SELECT  name,id  FROM  tafzil_hesab  where tepe=1 and ( name like  N'%" & text_serche & "%'     or   id  like  N'%" & text_serche & "%'  )   "
                End If
            Case "sandogh"
                ' The same REPLACE appears in the select list and in the filter, so the search
                ' runs against the name exactly as it is shown. user_login serves as the id.
                sql = "SELECT REPLACE(acc_user_name,N'ي',N'ی')  as name, user_login as id FROM acc_user "
                If combobox_text <> "" Then
                    sql = "SELECT REPLACE(acc_user_name,N'ي',N'ی') as name, user_login as id FROM acc_user  where  ( REPLACE(acc_user_name,N'ي',N'ی') like  N'%" & text_serche & "%'     or   user_login  like  N'%" & text_serche & "%'  )   "
                End If

            Case "sharh"
                sql = "SELECT name,id FROM sharh_pishfarz"
                If combobox_text <> "" Then
                    sql = "SELECT   name ,id  FROM  sharh_pishfarz  where name like  N'%" & text_serche & "%'     or   id  like  N'%" & text_serche & "%'    "
                End If
            Case Else
                ' Unknown keys yield a one-row query with an empty name and id 0, so the caller
                ' still gets a runnable two-column query.
                sql = "SELECT  '',0 "
        End Select
        Return sql
    End Function

    ''' <summary>
    ''' Walks the string with Mid and returns True at the first character found in the ten-character
    ''' digit literal; InStr gives 0 when the character is absent. An empty or digit-free string
    ''' runs the loop to its end, or skips it, and returns False.
    ''' </summary>
    Public Function fasi(input As String) As Boolean
        For i As Integer = 1 To Len(input)
            Dim k As String = Mid(input, i, 1)
            If InStr("۰۱۲۳۴۵۶۷۸۹", k) > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

End Module
