''' <summary>
''' Decides whether the current user may open a form or save, edit, delete or cancel a record dated
''' tarikh. It reads a permission code from table dastrasi_new for that form, in the column that
''' matches the user's type. Each public wrapper copies the global noe_user into _noe_user and asks
''' the matching _ok function. On refusal it retries once with the type from a new super_vayzer(0).
''' The _ok functions share one order: refuse dates up to the closing date ghofl_tarikh with a
''' message, clear an update flag for some forms, let an empty name_user or type 1 through, then
''' compare tarikh with today's tarikh_roz according to the code.
''' </summary>
Module dasrasi_user

    ''' <summary>
    ''' Module-wide user type read by every _ok function; the wrappers set it first, so calling an
    ''' _ok function directly uses whatever type the last wrapper left here.
    ''' </summary>
    Dim _noe_user As Integer

    Public Function dasrasi_sabt_save(ByVal name_form As String, ByVal tarikh As String) As Boolean
        ' Reset from the global type on every call, because an earlier retry may have left the
        ' super_vayzer type in this field.
        _noe_user = noe_user
        Try
            Dim test_dastrasi As Boolean = dasrasi_sabt_save_ok(name_form, tarikh)
            If test_dastrasi = True Then
                Return True
            ElseIf test_dastrasi = False Then
                ' Second attempt: the result of this retry is returned as it is, even when it also
                ' refuses.
                Dim superV As New super_vayzer(0)
                _noe_user = superV.noe__user
                Return dasrasi_sabt_save_ok(name_form, tarikh)
            End If
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function


    Public Function dasrasi_sabt_save_ok(ByVal name_form As String, ByVal tarikh As String) As Boolean

        ' Dates compare as strings, so both must use the same fixed-width layout; for example
        ' "1402/01/15" <= "1402/03/01" blocks the save. An empty tarikh skips this check.
        If tarikh > "" And tarikh <= ghofl_tarikh Then
            payam_msgbox("به علت بستن اسناد حسابداری در تاریخ مورد نظر  ، امکان ثبت یا اصلاح وجود ندارد ")
            Return False
        End If

        Try
            ' Runs before the type-1 shortcut, so the update flag is cleared even for users who
            ' skip the permission lookup.
            control_update_form(name_form)

            If name_user = "" Or _noe_user = 1 Then
                Return True
            End If

            Dim dastrasi As String


            ' The column name comes from convert_code_to_fild, so the user type decides which
            ' role's permission code is read from this form's row.
            Dim comm As String = "select " & convert_code_to_fild(_noe_user) & " from dastrasi_new where name_form =N'" & Replace(name_form, "'", "''") & "'"
            dastrasi = tak_Data(comm)

            ' Save codes: 0–1 refuse, 2–5 allow only today's date, and 6–7 allow it when
            ' characters 6–7 match today's ("1402/05/10" against "1402/05/20" gives "05" for
            ' both). Code 8 allows it when the first four characters match, and 9 always allows
            ' it. Any other value falls through to False.
            If dastrasi = "0" Or dastrasi = "1" Then
                Return False
            ElseIf dastrasi = "2" Or dastrasi = "3" Or dastrasi = "4" Or dastrasi = "5" Then
                If tarikh = tarikh_roz Then Return True
                Return False
            ElseIf dastrasi = "6" Or dastrasi = "7" Then
                If Mid(tarikh, 6, 2) = Mid(tarikh_roz, 6, 2) Then Return True
                Return False
            ElseIf dastrasi = "8" Then
                If Mid(tarikh, 1, 4) = Mid(tarikh_roz, 1, 4) Then Return True
                Return False
            ElseIf dastrasi = "9" Then
                Return True
            End If


        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    Public Function dasrasi_sabt_delete(ByVal name_form As String, ByVal tarikh As String, ByVal kod_hesabdar As String) As Boolean
        _noe_user = noe_user
        Try
            Dim test_dastrasi As Boolean = dasrasi_sabt_delete_ok(name_form, tarikh, kod_hesabdar)
            If test_dastrasi = True Then
                Return True
            ElseIf test_dastrasi = False Then
                Dim superV As New super_vayzer(0)
                _noe_user = superV.noe__user
                Return dasrasi_sabt_delete_ok(name_form, tarikh, kod_hesabdar)
            End If
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    Public Function dasrasi_sabt_delete_ok(ByVal name_form As String, ByVal tarikh As String, ByVal kod_hesabdar As String) As Boolean

        ' Same closing-date rule as the save check; a refused delete returns before any flag is
        ' cleared.
        If tarikh > "" And tarikh <= ghofl_tarikh Then
            payam_msgbox("به علت بستن اسناد حسابداری در تاریخ مورد نظر  ، امکان ثبت یا اصلاح وجود ندارد ")
            Return False
        End If

        Try
            control_update_form(name_form)

            If name_user = "" Or _noe_user = 1 Then
                Return True
            End If

            Dim dastrasi As String

            Dim comm As String = "select " & convert_code_to_fild(_noe_user) & " from dastrasi_new where name_form =N'" & Replace(name_form, "'", "''") & "'"
            dastrasi = tak_Data(comm)

            ' Delete codes add an owner test, where id_user must equal kod_hesabdar. Codes 0–3
            ' refuse, 4 needs today's date and the owner, and 5 needs today's date only. Code 6
            ' needs the same characters 6–7 and the owner, and 7 the same characters 6–7 only.
            ' Code 8 needs the same first four characters and the owner, and 9 always allows.
            If dastrasi = "0" Or dastrasi = "1" Or dastrasi = "2" Or dastrasi = "3" Then
                Return False
            ElseIf dastrasi = "4" Then
                If tarikh = tarikh_roz And id_user.ToString = kod_hesabdar Then Return True
                Return False
            ElseIf dastrasi = "3" Or dastrasi = "5" Then
                If tarikh = tarikh_roz Then Return True
                Return False
            ElseIf dastrasi = "6" Then
                If Mid(tarikh, 6, 2) = Mid(tarikh_roz, 6, 2) And id_user.ToString = kod_hesabdar Then Return True
                Return False
            ElseIf dastrasi = "7" Then
                If Mid(tarikh, 6, 2) = Mid(tarikh_roz, 6, 2) Then Return True
                Return False
            ElseIf dastrasi = "8" Then
                If Mid(tarikh, 1, 4) = Mid(tarikh_roz, 1, 4) And id_user.ToString = kod_hesabdar Then Return True
                Return False
            ElseIf dastrasi = "9" Then
                Return True
            End If


        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    Public Function dasrasi_sabt_eslah(ByVal name_form As String, ByVal tarikh As String, ByVal kod_hesabdar As String) As Boolean
        _noe_user = noe_user
        Try
            Dim test_dastrasi As Boolean = dasrasi_sabt_eslah_ok(name_form, tarikh, kod_hesabdar)
            If test_dastrasi = True Then
                Return True
            ElseIf test_dastrasi = False Then
                Dim superV As New super_vayzer(0)
                _noe_user = superV.noe__user
                Return dasrasi_sabt_eslah_ok(name_form, tarikh, kod_hesabdar)
            End If

        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Unlike the other wrappers, this one makes no retry with the super_vayzer type: a refusal
    ''' returns False at once, though the closed-date message inside the check can still appear.
    ''' </summary>
    Public Function dasrasi_sabt_eslah_not_payam(ByVal name_form As String, ByVal tarikh As String, ByVal kod_hesabdar As String) As Boolean
        _noe_user = noe_user
        Try
            Dim test_dastrasi As Boolean = dasrasi_sabt_eslah_ok(name_form, tarikh, kod_hesabdar)
            If test_dastrasi = True Then
                Return True
            End If

        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    Public Function dasrasi_cancel_sabt(ByVal name_form As String, ByVal tarikh As String, ByVal kod_hesabdar As String) As Boolean
        _noe_user = noe_user
        Try
            ' Types 1 and 2 pass without any date or permission check. Every other type skips the
            ' attempt under its own type and is checked only under the super_vayzer type, using
            ' the edit rules.
            If _noe_user = 1 Or _noe_user = 2 Then
                Return True
            Else
                Dim superV As New super_vayzer(0)
                _noe_user = superV.noe__user
                Return dasrasi_sabt_eslah_ok(name_form, tarikh, kod_hesabdar)
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function dasrasi_sabt_eslah_ok(ByVal name_form As String, ByVal tarikh As String, ByVal kod_hesabdar As String) As Boolean

        If tarikh > "" And tarikh <= ghofl_tarikh Then
            payam_msgbox("به علت بستن اسناد حسابداری در تاریخ مورد نظر  ، امکان ثبت یا اصلاح وجود ندارد ")
            Return False
        End If

        Try
            control_update_form(name_form)

            If name_user = "" Or _noe_user = 1 Then
                Return True
            End If

            Dim dastrasi As String

            Dim comm As String = "select " & convert_code_to_fild(_noe_user) & " from dastrasi_new where name_form =N'" & Replace(name_form, "'", "''") & "'"
            dastrasi = tak_Data(comm)

            ' Edit codes: 0–1 refuse, 2 and 4 need today's date and id_user equal to kod_hesabdar,
            ' and 3 and 5 need today's date only. Codes 6 and 7 need the same characters 6–7, with
            ' and without the owner test. Code 8 needs the same first four characters plus the
            ' owner, and 9 always allows.
            If dastrasi = "0" Then
                Return False
            ElseIf dastrasi = "1" Then
                Return False
            ElseIf dastrasi = "2" Or dastrasi = "4" Then
                If tarikh = tarikh_roz And id_user.ToString = kod_hesabdar Then Return True
                Return False
            ElseIf dastrasi = "3" Or dastrasi = "5" Then
                If tarikh = tarikh_roz Then Return True
                Return False
            ElseIf dastrasi = "6" Then
                If Mid(tarikh, 6, 2) = Mid(tarikh_roz, 6, 2) And id_user.ToString = kod_hesabdar Then Return True
                Return False
            ElseIf dastrasi = "7" Then
                If Mid(tarikh, 6, 2) = Mid(tarikh_roz, 6, 2) Then Return True
                Return False
            ElseIf dastrasi = "8" Then
                If Mid(tarikh, 1, 4) = Mid(tarikh_roz, 1, 4) And id_user.ToString = kod_hesabdar Then Return True
                Return False
            ElseIf dastrasi = "9" Then
                Return True
            End If


        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    Public Function dasrasi_user_form_loaded(ByVal name_form As String) As Boolean
        _noe_user = noe_user
        Try
            If name_form = "" Then
                Return True
            End If
            Dim test_dastrasi As Boolean = dasrasi_user_form_loaded_ok(name_form)
            If test_dastrasi = True Then
                Return True
            ElseIf test_dastrasi = False Then
                Dim superV As New super_vayzer(0)
                _noe_user = superV.noe__user
                Return dasrasi_user_form_loaded_ok(name_form)
            End If

        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    Public Function dasrasi_user_form_loaded_ok(ByVal name_form As String) As Boolean
        ' One fixed form name is always allowed, ahead of the user checks.
        If name_form = "منوی اصلی" Then
            Return True
        End If
        If name_user = "" Or _noe_user = 1 Then
            Return True
        End If
        Dim nam_user = name_user
        Dim dastrasi As String
        Try
            Dim comm As String = "select " & convert_code_to_fild(_noe_user) & " from dastrasi_new where name_form =N'" & Replace(name_form, "'", "''") & "'"
            dastrasi = tak_Data(comm)
            ' String comparison: any code that sorts after "0", such as "1" through "9", allows
            ' opening; "0" or an empty result refuses.
            If dastrasi > "0" Then Return True
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Maps user types 1–16 to column names of dastrasi_new; for example 4 gives "raeis_hesabdari".
    ''' Any other number, including 0, falls through to "sayer5".
    ''' </summary>
    Public Function convert_code_to_fild(ByVal kod As Integer) As String
        Try
            Select Case kod
                Case 1 : Return "modir"
                Case 2 : Return "modir_mali"
                Case 3 : Return "modir_frosh"
                Case 4 : Return "raeis_hesabdari"
                Case 5 : Return "hesabdar"
                Case 6 : Return "froshandeh1"
                Case 7 : Return "froshandeh2"
                Case 8 : Return "froshandeh3"
                Case 9 : Return "sandoghdar"
                Case 10 : Return "anbardar"
                Case 11 : Return "karpardaz"
                Case 12 : Return "sayer1"
                Case 13 : Return "sayer2"
                Case 14 : Return "sayer3"
                Case 15 : Return "sayer4"
                Case 16 : Return "sayer5"
            End Select
        Catch ex As Exception
            Return "sayer5"
        End Try
        Return "sayer5"
    End Function

    ''' <summary>
    ''' Sets one of four shared update_*_ok flags to False when name_form is one of five fixed
    ''' names, two of which share update_frosh_ok; any other name changes nothing.
    ''' </summary>
    Private Sub control_update_form(ByVal name_form As String)
        Try

            If name_form = "خرید" Then update_kharid_ok = False
            If name_form = "فروش" Or name_form = "تولید" Then update_frosh_ok = False

            If name_form = "دریافت ها" Then update_daryaft_ok = False
            If name_form = "پرداخت ها" Then update_pardakht_ok = False

        Catch ex As Exception

        End Try

    End Sub


End Module
