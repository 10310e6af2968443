''' <summary>
''' Handles Persian (Solar Hijri) dates and spells numbers as Persian words. Date values become
''' Persian strings through the shared PersianCalendar instance. Persian "yyyy/mm/dd" strings are
''' turned back into Gregorian mostly by the SQL functions dbo.engdate and dbo.Fardate, reached
''' through takdata_execute_table.tak_Data. Number words come from GetNumber, which uses SplitL to
''' cut the digits into three-digit groups, reads each group with readnumber and
''' number1/number2/number3, then adds the thousand, million or billion suffixes. The fields fary,
''' farm and fard are shared scratch state, rewritten by both far_now and date_farci. Many methods
''' catch every exception and return a blank placeholder of the expected shape, and the class also
''' validates yymmdd numbers, evaluates simple arithmetic strings, runs single-value SQL queries and
''' plays a sound file.
''' </summary>
Public Class Class_date
    ''' <summary>
    ''' Scratch fields for the last Persian year, month and day computed; far_now and date_farci
    ''' overwrite them on every call, and only far_now sets fardw.
    ''' </summary>
    Dim fary As String
    Dim farm As String
    Dim fard As String
    Dim fardw As String
    ''' <summary>
    ''' One PersianCalendar serves every conversion; its Get* methods read the Solar Hijri parts of
    ''' a Gregorian Date, and the hour, minute and second equal the Date's own.
    ''' </summary>
    Private ReadOnly far30 As New System.Globalization.PersianCalendar

    Public Function zarb(ByVal t As Integer) As Integer
        Return t * 2
    End Function
    Public Function t_f_shanbeh(ByVal dat As Date) As String
        Try
            Dim t() As String = {"یکشنبه", "دوشنبه", "سه شنبه", "چهارشنبه", "پنجشنبه", "جمعه", "شنبه"}
            ' DayOfWeek runs from Sunday = 0 to Saturday = 6, so the array begins with Sunday's
            ' name and ends with Saturday's; for example, a Saturday gives index 6.
            Return t(dat.DayOfWeek)
        Catch ex As Exception
            Return "    "
        End Try
    End Function
    Public Function t_f_farvardin(ByVal dat As Date) As String
        Try
            Dim t() As String = {"فروردین", "اردیبهشت", "خرداد", "تیر", "مرداد", "شهریور", "مهر", "آبان", "آذر", "دی", "بهمن", "اسفند", ""}
            ' GetMonth returns 1 to 12, so subtracting 1 lines it up with the zero-based array;
            ' for example, month 7 picks index 6, the seventh name.
            Return t(far30.GetMonth(dat) - 1)
        Catch ex As Exception
            Return "    "
        End Try
    End Function
    Public Function t_f_tarikh(ByVal dat As Date) As String
        Try
            t_tarikh_baz()
            ' The "00" format pads the day and month to two digits, while a four-digit year passes
            ' through unchanged; for example, 1402, 7 and 5 give "1402/07/05".
            Dim rooz = Format(far30.GetDayOfMonth(dat), "00")
            Dim mah = Format(far30.GetMonth(dat), "00")
            Dim sal = Format(far30.GetYear(dat), "00")
            Return sal & "/" & mah & "/" & rooz
        Catch ex As Exception
            Return "    /  /  "
        End Try
    End Function
    Public Function t_E_tarikh(ByVal dat As Date) As String
        Try

            ' Uses the Gregorian parts of the Date directly, with no calendar conversion, in the
            ' same year/month/day layout as t_f_tarikh.
            Dim rooz = Format(dat.Day, "00")
            Dim mah = Format(dat.Month, "00")
            Dim sal = Format(dat.Year, "00")

            Return sal & "/" & mah & "/" & rooz
        Catch ex As Exception
            Return "    /  /  "
        End Try
    End Function

    Public Function t_f_tarikh_max(ByVal dat As Date) As String
        Try
            Dim rooz = Format(far30.GetDayOfMonth(dat), "00")
            Dim mah = Format(far30.GetMonth(dat), "00")
            Dim sal = Format(far30.GetYear(dat), "00")
            Dim h As String = Format(far30.GetHour(dat), "00")
            Dim min As String = Format(far30.GetMinute(dat), "00")
            Dim s As String = Format(far30.GetSecond(dat), "00")
            ' The time comes first and then the date, for example "14:05:09 1402/07/05".
            Return h & ":" & min & ":" & s & " " & sal & "/" & mah & "/" & rooz
        Catch ex As Exception
            Return "    /  /                     "
        End Try
    End Function

    Public Function t_f_tarikh_max_M(ByVal dat As Date) As String
        Try
            Dim t() As String = {"یکشنبه", "دوشنبه", "سه شنبه", "چهارشنبه", "پنجشنبه", "جمعه", "شنبه"}
            Dim rooz = Format(far30.GetDayOfMonth(dat), "00")
            Dim mah = Format(far30.GetMonth(dat), "00")
            Dim sal = Format(far30.GetYear(dat), "00")
            Dim dw = t(dat.DayOfWeek)
            ' Each zero-padded part is spelled out, for example "05" gives the word for five,
            ' because readnumber drops the leading zero.
            Dim ro = GetNumber(rooz)
            Dim mh = GetNumber(mah)
            Dim sl = GetNumber(sal)
            Return dw & " " & ro & " " & mh & " ماه سال " & sl
        Catch ex As Exception
            Return "                          "
        End Try
    End Function

    Public Function t_f_tarikh_max_sh(ByVal dat As String) As String
        Try
            Dim daya() As String = {"یکشنبه", "دوشنبه", "سه شنبه", "چهارشنبه", "پنجشنبه", "جمعه", "شنبه"}
            Dim rooz As String
            Dim mah As String
            Dim sal As String
            ' Expects a fixed "yyyy/mm/dd" layout: the year is read from characters 1 to 4, the
            ' month from 6 to 7 and the day from 9 to 10, so a string without zero padding is read
            ' at the wrong positions.
            rooz = Mid(dat, 9, 2)
            mah = Mid(dat, 6, 2)
            sal = Mid(dat, 1, 4)
            ' The weekday has to come from the Gregorian date, so the Persian string is converted
            ' through the database by ENGDATE and then implicitly converted to Date.
            Dim dat1 As Date = ENGDATE(dat)
            Dim dw = daya(dat1.DayOfWeek)
            Dim ro = GetNumber(rooz)
            Dim mh = GetNumber(mah)
            Dim sl = GetNumber(sal)
            Return dw & " " & ro & " " & mh & " ماه سال " & sl
        Catch ex As Exception
            Return "                          "
        End Try
    End Function

    Public Function t_f_tarikh_time(ByVal dat As Date) As String
        Try
            Dim h As String = Format(far30.GetHour(dat), "00")
            Dim min As String = Format(far30.GetMinute(dat), "00")
            Dim s As String = Format(far30.GetSecond(dat), "00")
            Return h & ":" & min & ":" & s
        Catch ex As Exception
            Return "  :  :  "
        End Try
    End Function
    ''' <summary>
    ''' Turns a Persian date string into a Gregorian Date by counting days: it finds the day gap
    ''' between the given date and today's Persian date, then moves today back by that gap. For
    ''' example, a date three days before today gives rooz = 3 and returns Today.AddDays(-3). Any
    ''' failure returns today.
    ''' </summary>
    Public Function PersianDateTimePicker(ByVal dat As String) As Date
        Try
            Dim dat1 As String
            Dim dat2 As String
            Dim rooz As Integer
            dat1 = dat
            dat2 = date_farci(Date.Today)
            rooz = date_dif(dat1, dat2)
            Return (Date.Today).AddDays((-1) * rooz)
        Catch ex As Exception
            Return Date.Today
        End Try
    End Function
    Public Function far_now()
        Try
            Dim nowDate As Date = Now()
            fary = far30.GetYear(nowDate)
            farm = Format(far30.GetMonth(nowDate), "00")
            fard = Format(far30.GetDayOfMonth(nowDate), "00")
            ' Sets fardw, which date_farci never touches.
            fardw = far30.GetDayOfWeek(nowDate)
            Return (fary & "/" & farm & "/" & fard)
        Catch ex As Exception
            Return "    /  /  "
        End Try
    End Function
    Public Function date_add(ByVal dat As String, ByVal roz As Integer) As String
        Try
            ' The conversion is done in SQL: the Persian string goes to Gregorian through
            ' dbo.ENGDATE, dateadd shifts it by roz days (a negative roz moves it back), and
            ' dbo.Fardate turns it back into Persian. Single quotes in dat are doubled so the
            ' value stays inside one SQL string literal.
            Return takdata_execute_table.tak_Data("select dbo.Fardate(dateadd(day," & roz & ",dbo.ENGDATE('" & Replace(dat, "'", "''") & "')))")
        Catch ex As Exception
            Return "    /  /  "
        End Try
    End Function
    Public Function date_dif(ByVal dat1 As String, ByVal dat2 As String)
        Try

            dat1 = ENGDATE(dat1)
            dat2 = ENGDATE(dat2)
            ' Both strings are first turned into Gregorian dates by the database. The "y" (day of
            ' year) interval makes DateDiff count whole days, positive when dat2 is later, and any
            ' failure counts as 0 days.
            Return DateDiff("y", dat1, dat2)
        Catch ex As Exception

            Return (0)
        End Try

    End Function
    Public Function date_farci(ByVal dat_eng As Date) As String
        Try

            ' Writes the shared fary, farm and fard fields, the same fields far_now writes.
            fary = far30.GetYear(dat_eng)
            farm = Format(far30.GetMonth(dat_eng), "00")
            fard = Format(far30.GetDayOfMonth(dat_eng), "00")
            Return (fary & "/" & farm & "/" & fard)
        Catch ex As Exception
            Return "    /  /  "
        End Try
    End Function
    Public Function datnow() As String
        ' Gives today's Gregorian date as yyyy/MM/dd, not the Persian date.
        Return Format(Now(), "yyyy/MM/dd")
    End Function


    Public Function ENGDATE_old(ByVal fardate As String) As Date
        Try


            ' Converts in code, with no database. It splits "sal/mah/rooz" at the first two
            ' slashes and rejects impossible days. Then, for each Persian month, it sets a day
            ' offset that leads to the Gregorian day (m), month (sal_m) and year (date_m).
            Dim count As Integer = 0
            Dim i As Integer
            Dim rooz As Integer
            Dim mah As Integer
            Dim sal As Integer
            Dim k As Integer
            Dim m As Integer
            Dim sal_m As Integer
            Dim date_m As Integer
            ' k counts the characters scanned. At the first slash the year is everything before
            ' it; at the second slash the month is the text between the two slashes, and the loop
            ' stops so that i points at the second slash.
            For i = 1 To Len(fardate)
                k = k + 1
                If Mid(fardate, i, 1) = "/" Then
                    count = count + 1
                    If count = 1 Then
                        sal = Val(Mid(fardate, 1, k - 1))
                    End If
                    If count = 2 Then
                        mah = Val(Mid(fardate, Len(CStr(sal)) + 2, k - 2 - Len(CStr(sal))))
                        Exit For
                    End If
                End If
            Next
            rooz = Val(Mid(fardate, i + 1, Len(fardate) - i))
            If rooz > 31 Or rooz = 0 Then
                Return "    /  /  "
            End If
            If rooz > 30 And mah > 6 Then
                Return "    /  /  "
            End If
            If mah = 0 Then
                Return "    /  /  "
            End If
            ' Rejects day 30 of month 12 unless (sal - 1 + 622) is a multiple of 4, the same leap
            ' rule applied further down.
            If rooz > 29 And mah = 12 And (sal - 1 + 622) / 4 <> Int((sal - 1 + 622) / 4) Then
                Return "    /  /  "
            End If
            ' A two-digit year is taken as 13xx; for example, 79 becomes 1379.
            If Len(CStr(sal)) = 2 Then
                sal = sal + 1300
            End If

            ' Each month is split at the day that falls on the start of a Gregorian month. For
            ' example, 1402/1/1 gives m = 21, sal_m = 3 and date_m = 2023, which is 2023/03/21.
            If mah = 1 And (rooz > 0 And rooz < 12) Then
                m = rooz + 20
                sal_m = mah + 2
                date_m = sal + 621
            ElseIf mah = 1 And (rooz > 11 And rooz < 32) Then
                m = rooz - 11
                sal_m = mah + 3
                date_m = sal + 621
            ElseIf mah = 2 And (rooz > 0 And rooz < 11) Then
                m = rooz + 20
                sal_m = mah + 2
                date_m = sal + 621
            ElseIf mah = 2 And (rooz > 10 And rooz < 32) Then
                m = rooz - 10
                sal_m = mah + 3
                date_m = sal + 621
            ElseIf mah = 3 And (rooz > 0 And rooz < 11) Then
                m = rooz + 21
                sal_m = mah + 2
                date_m = sal + 621
            ElseIf mah = 3 And (rooz > 10 And rooz < 32) Then
                m = rooz - 10
                sal_m = mah + 3
                date_m = sal + 621
            ElseIf mah = 4 And (rooz > 0 And rooz < 10) Then
                m = rooz + 21
                sal_m = mah + 2
                date_m = sal + 621
            ElseIf mah = 4 And (rooz > 9 And rooz < 32) Then
                m = rooz - 9
                sal_m = mah + 3
                date_m = sal + 621
            ElseIf mah = 5 And (rooz > 0 And rooz < 10) Then
                m = rooz + 22
                sal_m = mah + 2
                date_m = sal + 621
            ElseIf mah = 5 And (rooz > 9 And rooz < 32) Then
                m = rooz - 9
                sal_m = mah + 3
                date_m = sal + 621
            ElseIf mah = 6 And (rooz > 0 And rooz < 10) Then
                m = rooz + 22
                sal_m = mah + 2
                date_m = sal + 621
            ElseIf mah = 6 And (rooz > 9 And rooz < 32) Then
                m = rooz - 9
                sal_m = mah + 3
                date_m = sal + 621
            ElseIf mah = 7 And (rooz > 0 And rooz < 9) Then
                m = rooz + 22
                sal_m = mah + 2
                date_m = sal + 621
            ElseIf mah = 7 And (rooz > 8 And rooz < 31) Then
                m = rooz - 8
                sal_m = mah + 3
                date_m = sal + 621
            ElseIf mah = 8 And (rooz > 0 And rooz < 10) Then
                m = rooz + 22
                sal_m = mah + 2
                date_m = sal + 621
            ElseIf mah = 8 And (rooz > 9 And rooz < 31) Then
                m = rooz - 9
                sal_m = mah + 3
                date_m = sal + 621
            ElseIf mah = 9 And (rooz > 0 And rooz < 10) Then
                m = rooz + 21
                sal_m = mah + 2
                date_m = sal + 621
            ElseIf mah = 9 And (rooz > 9 And rooz < 31) Then
                m = rooz - 9
                sal_m = mah + 3
                date_m = sal + 621
            ElseIf mah = 10 And (rooz > 0 And rooz < 11) Then
                m = rooz + 21
                sal_m = mah + 2
                date_m = sal + 621
            ElseIf mah = 10 And (rooz > 10 And rooz < 31) Then
                ' From the middle of month 10 onward the Gregorian year is one higher, so 622 is
                ' added instead of 621 and the month wraps back to 1 or 2.
                m = rooz - 10
                sal_m = mah - 9
                date_m = sal + 622
            ElseIf mah = 11 And (rooz > 0 And rooz < 12) Then
                m = rooz + 20
                sal_m = mah - 10
                date_m = sal + 622
            ElseIf mah = 11 And (rooz > 11 And rooz < 31) Then
                m = rooz - 11
                sal_m = mah - 9
                date_m = sal + 622
            ElseIf mah = 12 And (rooz > 0 And rooz < 10) Then
                m = rooz + 19
                sal_m = mah - 10
                date_m = sal + 622
            ElseIf mah = 12 And (rooz > 9 And rooz < 31) Then

                If (sal + 622) / 4 = Int((sal + 622) / 4) Then
                    m = m - 1
                    If rooz = 10 Then
                        m = rooz + 19
                        sal_m = mah - 10
                        date_m = sal + 622

                    Else
                        m = rooz - 10
                        sal_m = mah - 9
                        date_m = sal + 622
                    End If
                Else
                    m = rooz - 9
                    sal_m = mah - 9
                    date_m = sal + 622
                End If

            End If
            ' In a year where (sal - 1 + 622) is a multiple of 4, every result moves one day
            ' earlier, with borrowing across the month and year. For example, 1403/1/1 gives 2024
            ' as a multiple of 4, so day 21 becomes 20, which is 2024/03/20.
            If (sal - 1 + 622) / 4 = Int((sal - 1 + 622) / 4) Then
                m = m - 1
                If m = 0 Then
                    m = 31
                    sal_m = sal_m - 1
                End If
                If sal_m = 0 Then
                    sal_m = 12
                    date_m = date_m - 1
                End If
            End If
            Dim engdate As String
            engdate = date_m & "/" & Format(sal_m, "0#") & "/" & Format(m, "0#")
            ' Steps the day back until the string forms a real date; for example, a computed day
            ' 31 in a 30-day month becomes 30.
            While IsDate(engdate) = False
                If m = 0 Then
                    Return "    /  /  "
                Else
                    m = m - 1
                    engdate = date_m & "/" & Format(sal_m, "0#") & "/" & Format(m, "0#")
                End If
            End While
            Return (engdate)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function ENGDATE(ByVal fardate As String) As String

        Try

            Dim result As String = "1999/01/01"
            ' The conversion is done by the database function dbo.engdate, with single quotes
            ' doubled so the value stays inside one SQL literal. If the call throws, today's
            ' Gregorian date is returned.
            result = takdata_execute_table.tak_Data("select dbo.engdate('" & Replace(fardate, "'", "''") & "') ")
            Return (result)
        Catch ex As Exception
            Return Format(Now(), "yyyy/MM/dd")

        End Try
    End Function
    Public Function number1(ByRef x1 As String) As String
        Dim x As String = ""
        ' Words for 0 to 19, accepting both the padded and the plain form of one digit; any other
        ' input gives an empty string.
        Select Case x1
            Case "00", "0"
                x = "صفر"
            Case "01", "1"
                x = "یک"
            Case "02", "2"
                x = "دو"
            Case "03", "3"
                x = "سه"
            Case "04", "4"
                x = "چهار"
            Case "05", "5"
                x = "پنج"
            Case "06", "6"
                x = "شش"
            Case "07", "7"
                x = "هفت"
            Case "08", "8"
                x = "هشت"
            Case "09", "9"
                x = "نه"
            Case "10"
                x = "ده"
            Case "11"
                x = "یازده"
            Case "12"
                x = "دوازده"
            Case "13"
                x = "سیزده"
            Case "14"
                x = "چهارده"
            Case "15"
                x = "پانزده"
            Case "16"
                x = "شانزده"
            Case "17"
                x = "هفده"
            Case "18"
                x = "هجده"
            Case "19"
                x = "نوزده"
        End Select
        Return (x)
    End Function
    Private Function number2(ByRef x2 As String) As String
        Dim x As String = ""
        ' Words for the tens digits 2 to 9; readnumber uses it only for values of 20 and above.
        Select Case x2
            Case "2"
                x = "بیست"
            Case "3"
                x = "سی"
            Case "4"
                x = "چهل"
            Case "5"
                x = "پنجاه"
            Case "6"
                x = "شصت"
            Case "7"
                x = "هفتاد"
            Case "8"
                x = "هشتاد"
            Case "9"
                x = "نود"
        End Select
        Return (x)
    End Function
    Private Function number3(ByRef x3 As String) As String
        Dim x As String = ""
        ' Words for the hundreds digit; "0" gives an empty string so that missing hundreds add
        ' nothing.
        Select Case x3
            Case "0"
                x = ""
            Case "1"
                x = "صد"
            Case "2"
                x = "دویست"
            Case "3"
                x = "سیصد"
            Case "4"
                x = "چهارصد"
            Case "5"
                x = "پانصد"
            Case "6"
                x = "ششصد"
            Case "7"
                x = "هفتصد"
            Case "8"
                x = "هشتصد"
            Case "9"
                x = "نهصد"
        End Select
        Return (x)
    End Function
    Private Sub t_tarikh_baz()

        ' Reads the value returned by file_dll_read into a user setting; t_f_tarikh calls this
        ' before each formatting.
        Settings.Default.javadabasalti = file_dll_read("bazsazi_bank3")


    End Sub
    Public Function num_mah(ByRef x3 As String) As String
        ' An empty string or "0" gives an empty month name.
        If x3 = "" Or x3 = "0" Then
            num_mah = ""
            Exit Function
        End If
        num_mah = ""
        ' Takes the month from characters 6 to 7 of a "yyyy/mm/dd" string. Because x3 is passed
        ' ByRef, a variable passed in is overwritten with the month number; for example,
        ' "1402/07/15" becomes "7".
        x3 = Int(Mid(x3, 6, 2))
        Select Case x3
            Case "0"
                num_mah = ""
            Case "1"
                num_mah = "فروردین ماه "
            Case "2"
                num_mah = "اردیبهشت ماه"
            Case "3"
                num_mah = "خرداد ماه"
            Case "4"
                num_mah = "تیر ماه"
            Case "5"
                num_mah = "مرداد ماه"
            Case "6"
                num_mah = "شهریور ماه"
            Case "7"
                num_mah = "مهر ماه"
            Case "8"
                num_mah = "آبان ماه"
            Case "9"
                num_mah = "آذر ماه"
            Case "10"
                num_mah = "دی ماه"
            Case "11"
                num_mah = "بهمن ماه"
            Case "12"
                num_mah = "اسفند ماه"
        End Select
    End Function
    Public Function readnumber(ByVal valuestr As String) As String
        Dim value As String
        Dim h As String
        Dim d As String
        Dim s As String
        Dim temp As String
        temp = valuestr
        ' Drops one leading zero, so "05" is read as "5". The comparisons below rely on implicit
        ' string-to-number conversion.
        If Len(temp) <> 1 Then
            If temp.Remove(1) = 0 Then
                temp = temp.Remove(0, 1)
            End If
        End If
        If temp < 20 Then
            value = number1(temp)
        ElseIf temp >= 20 And temp < 100 Then
            ' For 20 to 99 the first digit gives the tens word and the second the ones word, and a
            ' ones word of zero is left out; for example, "34" becomes the words for 30 and 4
            ' joined by " و ".
            d = number2(temp.Remove(1))
            s = number1(temp.Remove(0, 1))
            If s = "صفر" Then
                value = d
            Else
                value = d + " و " + s
            End If
        Else
            ' For three digits, the first digit gives the hundreds word. Below 20, the last two
            ' digits are read as one word; otherwise they are read as tens and ones. For example,
            ' "402" gives the words for 400 and 2, and "234" gives the words for 200, 30 and 4.
            h = number3(temp.Remove(1))
            d = temp.Remove(0, 1)
            If d < 20 Then
                d = number1(d)
                s = "صفر"
            Else
                d = (temp.Remove(2, 1))
                d = number2(d.Remove(0, 1))
                s = number1(temp.Remove(0, 2))
            End If
            If s = "صفر" Then
                If d = "صفر" Then
                    value = h
                Else
                    value = h + " و " + d
                End If
            Else
                value = h & " و " & d & " و " & s
            End If
        End If

        Return (value)
    End Function
    Private Function SplitL(ByRef t As String, ByVal L As Int16) As String()

        Dim n As Int16, nL As Int16, i As Int16
        Dim s() As String

        ' n is the highest index: one less than the number of groups when the length divides
        ' evenly, otherwise one more group for the leftover digits.
        If Len(t) Mod L = 0 Then
            n = (Len(t) \ L) - 1
        Else
            n = Len(t) \ L
        End If

        ReDim s(n)

        ' Cuts L characters from the right end on each pass, so s(0) holds the lowest group.
        ' Because t is ByRef, the caller's string is used up. For example, "1234" gives s(0) =
        ' "234" and s(1) = "1".
        While Len(t) >= L
            nL = Len(t) - L
            s(i) = t.Remove(0, nL)
            t = t.Remove(nL, L)
            i += 1
        End While

        If Len(t) > 0 Then
            s(i) = t
        End If

        Return s

    End Function

    ' Return number as string (Persian letters)
    Public Function GetNumber(ByVal YourString As String) As String
        ' Splits the digits into groups of three from the right and spells each group. It adds the
        ' thousand, million or billion word to any group at index 1 to 3 that is not "000", then
        ' joins the groups from highest to lowest. For example, "1234" gives the word for 1, then
        ' the thousand word, then 234. A group that reads as zero adds nothing, not even its
        ' suffix.
        Dim x As String = ""
        Dim n As String = ""
        Dim result As String = ""
        Dim t As String = YourString

        ' A local copy is passed because SplitL consumes the string it receives.
        Dim s() As String = SplitL(t, 3)

        For i As Int16 = LBound(s) To UBound(s)
            Select Case i
                Case 0
                    x = ""
                Case 1
                    If s(i) <> "000" Then x = " هزار "
                Case 2
                    If s(i) <> "000" Then x = " میلیون "
                Case 3
                    If s(i) <> "000" Then x = " میلیارد "
            End Select

            n = readnumber(s(i))
            If n = "صفر" Then
                n = ""
                x = ""
            End If

            s(i) = n & x
        Next

        For i As Int16 = UBound(s) To LBound(s) Step -1
            result &= s(i)
        Next

        Return result

    End Function

    ''' <summary>
    ''' Checks a six-digit yymmdd number such as 790230. Values below 100101 (year under 10) are
    ''' rejected, as are months outside 1 to 12, day 0 and days beyond MahDays for that year and
    ''' month.
    ''' </summary>
    Public Function ValidDate(ByVal F_Date As Long) As Boolean
        Dim s As Byte, m As Byte, r As Byte
        ValidDate = True

        s = Sal(F_Date)
        m = Mah(F_Date)
        r = Rooz(F_Date)
        If F_Date < 100101 Then
            '  Sal "0000"
            ValidDate = False
        ElseIf ((m > 12) Or (m = 0) Or (r = 0)) Then
            '   Mah "13"
            ValidDate = False
        ElseIf r > MahDays(s, m) Then
            '   Rooz "32"
            ValidDate = False
        End If
    End Function

    Public Function Rooz(ByVal F_Date As Long) As Byte
        ' The last two digits are the day; for example, 790230 gives 30.
        Return F_Date Mod 100
    End Function

    Public Function Mah(ByVal F_Date As Long) As Byte
        ' The middle two digits are the month; for example, 790230 Mod 10000 = 230, and 230 / 100
        ' = 2.3 truncates to 2.
        Return Int((F_Date Mod 10000) / 100)
    End Function

    Public Function Sal(ByVal F_Date As Long) As Byte
        ' The digits above the last four are the year, so a six-digit value gives a two-digit
        ' year.
        Return Int(F_Date / 10000)
    End Function

    Public Function MahDays(ByVal Sal As Byte, ByVal Mah As Byte) As Byte
        ' Months 1 to 6 have 31 days, 7 to 11 have 30, and month 12 has 30 in a leap year and 29
        ' otherwise.
        MahDays = 30
        Select Case Mah
            Case 1, 2, 3, 4, 5, 6
                MahDays = 31
            Case 7, 8, 9, 10, 11
                MahDays = 30
            Case 12
                If Kabiseh(Sal) = 1 Then MahDays = 30 Else MahDays = 29
        End Select
    End Function

    Public Function Kabiseh(ByVal OnlySal) As Byte
        Kabiseh = 0
        ' Two-digit years at 75 or above are leap every fourth year from 75 (79 gives 1), and
        ' years at 70 or below every fourth year back from 70 (66 gives 1). Years 71 to 74 always
        ' return 0.
        If OnlySal >= 75 Then
            If (OnlySal - 75) Mod 4 = 0 Then
                Kabiseh = 1
            End If
        ElseIf OnlySal <= 70 Then
            If (70 - OnlySal) Mod 4 = 0 Then 'هجری کابیسه بود
                Kabiseh = 1
            End If
        Else
            ' سال در مقیاس  " 70 <Sal< 75 " پس هر چه باشد ، ما با آن کاری نداریم
        End If
    End Function

    Public Function num(ByVal adad As Object) As Double
        On Error GoTo Err
        ' A DBNull value, or any value that makes Val fail, gives 0; anything else goes through
        ' Val, so text gives its leading number.
        If Not System.DBNull.Value.Equals(adad) Then Return (Val(adad))
Err:
        Return 0
    End Function
    ''  دقت کنید 0- يا *0 به شکل4-0 يا5*0 نباشد
    Public Function moadeleh(ByVal _string As String) As Integer
        ' Evaluates strictly from left to right with no operator precedence, and each number is
        ' applied only when a non-digit character follows it. For example, "2+3=" gives 5,
        ' "2+3*4=" gives 20, and in "2+3" the trailing 3 is never applied. Any exception gives 0.
        Try
            Dim _dastoor, c_amoodi_2, shomarandeh_1, k As String
            Dim joma, menha, zarb, taghsim As Boolean
            Dim y, jd As Integer

            moadeleh = 0


            shomarandeh_1 = "0"
            c_amoodi_2 = "0"
            _dastoor = _string





            ' For each pair of adjacent characters that both sort above "9", one character is
            ' removed from the end of the working copy _dastoor, not from the position of the
            ' pair.
            For y = 1 To Len(_string)
                c_amoodi_2 = Mid(_string, y, 1)
                If c_amoodi_2 > "9" And shomarandeh_1 > "9" Then
                    _dastoor = Left(_dastoor, Len(_dastoor) - 1)
                End If
                shomarandeh_1 = c_amoodi_2
            Next
            joma = False
            menha = False
            zarb = False : taghsim = False
            shomarandeh_1 = ""
            c_amoodi_2 = ""
            k = ""
            jd = 0
            For y = 1 To Len(_dastoor)
                c_amoodi_2 = Mid(_dastoor, y, 1)
                ' Digits build up in k until an operator or other symbol ends the number.
                If c_amoodi_2 >= "0" And c_amoodi_2 <= "9" Then
                    k = k + c_amoodi_2
                Else
                    ' Before any operator is set, the first number becomes the running total.
                    If jd = 0 And Not (joma Or menha Or zarb Or taghsim) Then
                        jd = Val(k)
                        k = ""
                    Else
                        If joma Then
                            jd = jd + Val(k)
                            k = ""
                        End If
                        If menha Then
                            jd = jd - Val(k)
                            k = ""
                        End If
                        If zarb Then
                            jd = jd * Val(k)
                            k = ""
                        End If
                        If taghsim Then
                            ' Val returns a Double, so the quotient is rounded when stored in the
                            ' Integer jd (7/2 gives 4). Division by zero gives infinity, which
                            ' overflows the conversion and ends in the Catch with 0.
                            jd = jd / Val(k)
                            k = ""
                        End If
                    End If
                    ' Only + - * / change the pending operator; any other symbol, such as "=",
                    ' just applies the current one.
                    If c_amoodi_2 = "+" Then
                        joma = True
                        menha = False
                        zarb = False : taghsim = False
                    End If
                    If c_amoodi_2 = "-" Then
                        joma = False
                        menha = True
                        zarb = False : taghsim = False

                    End If
                    If c_amoodi_2 = "*" Then
                        joma = False
                        menha = False
                        zarb = True : taghsim = False

                    End If
                    If c_amoodi_2 = "/" Then
                        joma = False
                        menha = False
                        zarb = False : taghsim = True

                    End If
                End If
            Next
            moadeleh = jd
        Catch ex As Exception
            moadeleh = 0
        End Try
        Return moadeleh
    End Function
    ''' <summary>
    ''' Opens its own connection from the given string and returns column 0 of the last row read, or
    ''' 0 when there are no rows or a SqlException occurs. The Finally block disposes the connection
    ''' on every path.
    ''' </summary>
    Public Function tak_Data_server(ByVal selectCommand As String, ByVal connection_String As String)
        Dim d As Object = 0
        Dim Connection2 As New SqlClient.SqlConnection(connection_String)
        Try
            If Connection2.State <> ConnectionState.Open Then Connection2.Open()
            '---[ بازیابی اطلاعات ]---------------------------------
            Dim Command2 As New SqlClient.SqlCommand(selectCommand, Connection2)

            ' CloseConnection ties the connection's life to the reader, so closing the reader also
            ' closes the connection.
            Dim DataReader As SqlClient.SqlDataReader = Command2.ExecuteReader(CommandBehavior.CloseConnection)

            Command2 = Nothing

            If DataReader.HasRows Then
                While DataReader.Read
                    d = DataReader.Item(0)
                End While
            End If

            DataReader.Close()
            DataReader = Nothing
        Catch myerror As SqlClient.SqlException
            d = 0
        Finally
            Connection2.Dispose()
        End Try
        Return d
    End Function
    Public Sub music()
        Dim filename As String
        ' The wave file path is built from server_dir() and the fixed DataModel\1.wav file.
        filename = server_dir() & "\DataModel\1.wav"
        Try
            ' My.Computer.Audio.Play starts playback in the background and returns at once; a
            ' missing or unreadable file is silently ignored by the empty Catch.
            My.Computer.Audio.Play(filename)

        Catch ex As Exception
        End Try
    End Sub

    ' Stops playing the sound file.
    Public Sub not_music()
        Try
            ' Stops whatever My.Computer.Audio is playing, including the sound started by music;
            ' any error is ignored.
            My.Computer.Audio.Stop()
        Catch ex As Exception
        End Try
    End Sub


End Class
