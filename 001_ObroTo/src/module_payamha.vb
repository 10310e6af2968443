' Shared helpers used across the program: wrappers that open dialog forms and return the value
' each form leaves in msg, Persian-calendar date text and number-to-words conversion, a
' Persian-to-Gregorian date parser, a local IPv4 lookup and short sound cues. Number words pass
' from GetNumber to SplitL, then readnumber, then number1, number2 and number3, and
' t_f_tarikh_max_M sends the Persian day, month and year of a Date through GetNumber and num_mah.
' The modal wrappers block until their form closes, so msg is read only after the user has
' answered. The module's own state is the PersianCalendar instance, while the sound methods and
' the two debtor-list wrappers read or set global flags such as sedaie_klid and update_frosh_ok.
Imports System.Net

Module module_payamha

    ''' <summary>
    ''' Used by t_f_tarikh_max_M to turn a Gregorian Date into Persian day, month and year numbers.
    ''' </summary>
    Private ReadOnly far30 As New System.Globalization.PersianCalendar

    ''' <summary>
    ''' Opens payam_hazf modally with the message, a type code and a title. ShowDialog blocks until
    ''' the form closes, and then the integer the form stored in msg is returned. msgbox_eslah,
    ''' msgbox_3_item and payam3_box follow the same open, wait and read pattern with their own
    ''' forms.
    ''' </summary>
    Function msgbox_hazf(ByVal payam As String, ByVal noe As Integer, ByVal titl As String) As Integer
        Dim win As New payam_hazf(payam, noe, titl)
        win.ShowDialog()
        Return win.msg
    End Function

    Function msgbox_eslah(ByVal payam As String, ByVal noe As Integer, ByVal titl As String) As Integer
        Dim win As New payam_eslah(payam, noe, titl)
        win.ShowDialog()
        Return win.msg
    End Function

    Function msgbox_3_item(ByVal payam As String, ByVal item1 As String, ByVal item2 As String) As Integer
        Dim win As New payam_3_item(payam, item1, item2)
        win.ShowDialog()
        Return win.msg
    End Function

    ''' <summary>
    ''' Same modal pattern, but noe is text and meghdar is a starting value handed to input_payam.
    ''' The result is the ToString text of msg, returned typed as Object.
    ''' </summary>
    Function inputbox_payam(ByVal payam As String, ByVal noe As String, ByVal meghdar As Object) As Object
        Dim win As New input_payam(payam, noe, meghdar)
        win.ShowDialog()
        Return win.msg.ToString
    End Function

    ''' <summary>
    ''' Modal notice with no result. It returns only once the payam_ok form has been closed.
    ''' </summary>
    Sub payam_msgbox(ByVal payam As String)
        Dim win As New payam_ok(payam)
        win.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds a msgbox_wait form from the message, the number 100 and the header. It returns True
    ''' in every case, because any exception from the constructor is caught and dropped.
    ''' </summary>
    Function msgbox1(ByVal payam_msg As String, Optional ByVal header_msg As String = "", Optional ByVal rang As Integer = 0) As Boolean

        Try
            Dim x As New msgbox_wait(payam_msg, 100, header_msg)
        Catch ex As Exception
        End Try

        Return True
    End Function

    ''' <summary>
    ''' rang picks the form: 0 gives msgbox_windows, 1 gives msgbox_windows_hoshdar, and any other
    ''' value shows nothing. Show is non-modal, so True comes back at once while the form stays
    ''' open.
    ''' </summary>
    Function msgbox1_old(ByVal payam_msg As String, ByVal header_msg As String, ByVal rang As Integer) As Boolean

        Try
            If rang = 0 Then
                Dim win As New msgbox_windows(payam_msg, header_msg, rang)
                win.Show()
            End If
            If rang = 1 Then
                Dim win As New msgbox_windows_hoshdar(payam_msg, header_msg, rang)
                win.Show()
            End If
        Catch ex As Exception
        End Try

        Return True

    End Function

    Function payam3_box(ByVal payam As String, ByVal noe As Integer, ByVal titl As String, ByVal butl As String, ByVal but2 As String _
                        , ByVal but3 As String) As Integer
        Dim win As New payam3(payam, noe, titl, butl, but2, but3)
        win.ShowDialog()
        Return win.msg
    End Function

    ''' <summary>
    ''' Unlike the Integer wrappers above, the value read from msg comes back as a String. The
    ''' returned-sale box below works the same way.
    ''' </summary>
    Function payam_kharid_bargashti_box(ByVal name_kala As String) As String
        Dim win As New payam_kharid_bargashti(name_kala)
        win.ShowDialog()
        Return win.msg
    End Function

    Function payam_frosh_bargashti_box(ByVal name_kala As String) As String
        Dim win As New payam_frosh_bargashti(name_kala)
        win.ShowDialog()
        Return win.msg
    End Function

    ''' <summary>
    ''' All four update flags are set to False before sabt_asnad_kharid_frosh_daryaft_pardakht runs.
    ''' The motalebat_tala dialog opens only after that call returns, so the order of these steps
    ''' must be kept.
    ''' </summary>
    Function payam_kod_bedehkaran_tala() As String
        update_frosh_ok = False
        update_kharid_ok = False
        update_daryaft_ok = False
        update_pardakht_ok = False
        sabt_asnad_kharid_frosh_daryaft_pardakht()

        Dim win As New motalebat_tala
        win.ShowDialog()
        Return win.msg
    End Function

    ''' <summary>
    ''' Same sequence as payam_kod_bedehkaran_tala. The object initializer sets noe on motalebat_ril
    ''' before ShowDialog, so the form already holds it when it is shown.
    ''' </summary>
    Function payam_kod_bedehkaran_ril(ByVal noe As Integer) As String
        update_frosh_ok = False
        update_kharid_ok = False
        update_daryaft_ok = False
        update_pardakht_ok = False
        sabt_asnad_kharid_frosh_daryaft_pardakht()

        Dim win As New motalebat_ril() With {.noe = noe}
        win.ShowDialog()
        Return win.msg
    End Function

    ''' <summary>
    ''' Walks every address the DNS lookup returns for this host name and overwrites the result with
    ''' each InterNetwork (IPv4) entry, so the last IPv4 address in AddressList wins. IPv6 entries
    ''' are skipped, and if there is no IPv4 address the result stays String.Empty.
    ''' </summary>
    Public Function GetIPv4Address() As String
        GetIPv4Address = String.Empty
        Dim strHostName As String = System.Net.Dns.GetHostName()
        Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(strHostName)

        For Each ipheal As System.Net.IPAddress In iphe.AddressList
            If ipheal.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                GetIPv4Address = ipheal.ToString()
            End If
        Next

    End Function

#Region "t_f_tarikh_max_M"

    ''' <summary>
    ''' far30 gives the Persian day, month and year. The day and year go through GetNumber and the
    ''' month through num_mah, and they are joined as day, month name, the word for year, then year.
    ''' For a Persian date of 1403/02/05 the day becomes five, the month becomes the second month's
    ''' name, and 1403 becomes one thousand four hundred and three. Any exception returns a fixed
    ''' run of spaces.
    ''' </summary>
    Function t_f_tarikh_max_M(ByVal dat As Date) As String
        Try

            Dim tarikh_h As String
            Dim rooz As String() = New String() {"یکشنبه", "دوشنبه", "سه شنبه", "چهارشنبه", "پنجشنبه", "جمعه", "شنبه"}
            Dim h_rooz As String
            Dim m_0, m_1, y_0, h_2, h_3, h_4 As String

            ' The 00 format yields text such as 05. GetNumber's Double conversion turns it back
            ' into 5 before any words are built.
            m_0 = Format(far30.GetDayOfMonth(dat), "00")
            m_1 = Format(far30.GetMonth(dat), "00")
            y_0 = Format(far30.GetYear(dat), "00")
            h_rooz = rooz(dat.DayOfWeek)
            h_2 = GetNumber((m_0))
            h_3 = num_mah(m_1)
            h_4 = GetNumber((y_0))

            tarikh_h = h_2 & " " & h_3 & " سال " & h_4
            Return tarikh_h

        Catch ex As Exception
            Return "                          "
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Maps the text of 0 to 19 to its Persian word. Values 0 to 9 match with or without a leading
    ''' zero, 10 to 19 match only as two digits, and any other text gives an empty string.
    ''' readnumber tests for the zero word to spot an empty tens or units part.
    ''' </summary>
    Public Function number1(ByRef x1 As String) As String
        Dim x As String = ""
        Select Case x1
            Case "00", "0" : x = "صفر"
            Case "01", "1" : x = "یک" : Case "02", "2" : x = "دو"
            Case "03", "3" : x = "سه" : Case "04", "4" : x = "چهار"
            Case "05", "5" : x = "پنج" : Case "06", "6" : x = "شش"
            Case "07", "7" : x = "هفت" : Case "08", "8" : x = "هشت"
            Case "09", "9" : x = "نه"
            Case "10" : x = "ده" : Case "11" : x = "یازده"
            Case "12" : x = "دوازده" : Case "13" : x = "سیزده"
            Case "14" : x = "چهارده" : Case "15" : x = "پانزده"
            Case "16" : x = "شانزده" : Case "17" : x = "هفده"
            Case "18" : x = "هجده" : Case "19" : x = "نوزده"
        End Select
        Return x
    End Function

    ''' <summary>
    ''' Word for a single tens digit from 2 to 9. Digits 0 and 1 give an empty string, since
    ''' readnumber sends values under 20 to number1 instead.
    ''' </summary>
    Private Function number2(ByRef x2 As String) As String
        Dim x As String = ""
        Select Case x2
            Case "2" : x = "بیست" : Case "3" : x = "سی"
            Case "4" : x = "چهل" : Case "5" : x = "پنجاه"
            Case "6" : x = "شصت" : Case "7" : x = "هفتاد"
            Case "8" : x = "هشتاد" : Case "9" : x = "نود"
        End Select
        Return x
    End Function

    ''' <summary>
    ''' Word for a single hundreds digit. 0 maps to an empty string, so a group under 100 gets no
    ''' hundreds word.
    ''' </summary>
    Private Function number3(ByRef x3 As String) As String
        Dim x As String = ""
        Select Case x3
            Case "0" : x = ""
            Case "1" : x = "صد" : Case "2" : x = "دویست"
            Case "3" : x = "سیصد" : Case "4" : x = "چهارصد"
            Case "5" : x = "پانصد" : Case "6" : x = "ششصد"
            Case "7" : x = "هفتصد" : Case "8" : x = "هشتصد"
            Case "9" : x = "نهصد"
        End Select
        Return x
    End Function

    ''' <summary>
    ''' Month name for 1 to 12. x3 is ByRef and is overwritten with the Int result, so a caller that
    ''' passes 02 has its variable changed to 2. Empty text and 0 give an empty name, and a value
    ''' above 12 matches no case and also gives an empty name.
    ''' </summary>
    Function num_mah(ByRef x3 As String) As String
        Dim x As String = ""
        If x3 = "" Or x3 = "0" Then
            x = ""
            Return x
        Else
            x = ""
            x3 = Int(x3)
            Select Case x3
                Case "0" : x = ""
                Case "1" : x = "فروردین ماه " : Case "2" : x = "اردیبهشت ماه"
                Case "3" : x = "خرداد ماه" : Case "4" : x = "تیر ماه"
                Case "5" : x = "مرداد ماه" : Case "6" : x = "شهریور ماه"
                Case "7" : x = "مهر ماه" : Case "8" : x = "آبان ماه"
                Case "9" : x = "آذر ماه" : Case "10" : x = "دی ماه"
                Case "11" : x = "بهمن ماه" : Case "12" : x = "اسفند ماه"
            End Select
            Return x
        End If

    End Function

    ''' <summary>
    ''' Reads one group of up to three digits into words, as GetNumber supplies them. Comparisons
    ''' such as valuestr &lt; 20 convert the text to a number, so 045 and 45 land in the same
    ''' branch.
    ''' </summary>
    Public Function readnumber(ByVal valuestr As String) As String
        Dim h As String = ""
        If Len(valuestr) <> 1 Then
            ' One leading zero is dropped, so 05 and 045 reach the branches as 5 and 45. A group
            ' of 000 becomes 00, which number1 maps to the zero word and GetNumber then clears.
            If valuestr.Remove(1) = 0 Then valuestr = valuestr.Remove(0, 1)
        End If
        If valuestr < 20 Then
            h = number1(valuestr)
        ElseIf valuestr >= 20 And valuestr < 100 Then
            Dim ss As String
            ss = valuestr.Remove(1)
            Dim s As String = number2(ss)
            ss = valuestr.Remove(0, 1)
            Dim c As String = number1(ss)
            If c = "صفر" Then
                h = s
            Else
                h = s + " و " + c
            End If
        Else
            ' Three digits: the first gives the hundreds word and the other two are read as a
            ' tail. A tail under 20 becomes one word, with c set to the zero word. For 345 the
            ' tail becomes forty and five, for 340 just forty, and for 300 the tail 00 is the zero
            ' word, so only the hundreds word is kept.
            Dim ss As String
            ss = valuestr.Remove(1)
            Dim a As String = number3(ss)
            ss = valuestr.Remove(0, 1)
            Dim s As String
            Dim c As String
            If CDbl(ss) < 20 Then
                ss = number1(ss) : c = "صفر"
            Else
                ' Remove(2,1) keeps the first two characters, 34 for 345, and removing the first
                ' of those leaves the tens digit 4.
                ss = valuestr.Remove(2, 1)
                s = ss.Remove(0, 1)
                ss = number2(s)
                s = valuestr.Remove(0, 2)
                c = number1(s)
            End If
            If c = "صفر" Then
                If ss = "صفر" Then
                    h = a
                Else
                    h = a + " و " + ss
                End If
            Else
                h = a + " و " + ss + " و " + c
            End If
        End If
        Return h

    End Function

    ''' <summary>
    ''' Splits t into chunks of L characters taken from the right, with the lowest chunk at index 0
    ''' and any shorter leading part last. For 1403 and L=3, 4 Mod 3 is 1, so the array gets two
    ''' slots: the loop stores 403 and cuts t to 1, and the tail line stores 1. t is ByRef, so the
    ''' caller's variable is left holding that leading part, or empty text if none remains.
    ''' </summary>
    Private Function SplitL(ByRef t As String, ByVal L As Short) As String()
        Dim S() As String, i As Short
        If Len(t) Mod L = 0 Then
            i = (Len(t) \ L) - 1
        Else
            i = Len(t) \ L
        End If
        ReDim S(i)
        i = 0
        Do While Len(t) >= L
            Dim L0 As Short = Len(t) - L
            S(i) = t.Remove(0, L0)
            t = t.Remove(L0, L)
            i = i + 1
        Loop
        If Len(t) > 0 Then S(i) = t
        Return S
    End Function

    ''' <summary>
    ''' The text is parsed as Double and rounded by Math.Round's default to-even rule, so 2.5
    ''' becomes 2, then split into three-digit groups by SplitL. Each group is read by readnumber
    ''' and given the thousand, million or milliard word for its index, and the groups are joined
    ''' from the highest down.
    ''' </summary>
    Function GetNumber(ByVal YourString As String) As String
        Dim x, a As String
        Dim i As Short
        Dim Result As String = ""
        x = ""
        Dim z As String = Math.Round(Convert.ToDouble(YourString), 0)
        Dim c() As String = SplitL(z, 3)

        For i = LBound(c) To UBound(c)
            Select Case i
                Case 0 : x = ""
                ' The scale word is set only for a non-zero group.
                Case 1 : If c(i) <> "000" Then x = " هزار "
                Case 2 : If c(i) <> "000" Then x = " میلیون "
                Case 3 : If c(i) <> "000" Then x = " میلیارد "
            End Select
            a = readnumber(c(i))
            ' A group that reads as zero, such as each 000 in 1000000, drops both its words and
            ' its scale word, so 1000000 yields only one and the million word.
            If a = "صفر" Then a = "" : x = ""
            c(i) = a + x
        Next i
        ' c holds the lowest group first, so it is walked backwards to put the highest group
        ' first: for 1403 that is one thousand followed by four hundred and three.
        For i = UBound(c) To LBound(c) Step -1
            Result += c(i)
        Next i
        Return Result
    End Function

    ''' <summary>
    ''' Parses a Persian year/month/day text into a Gregorian Date using fixed day offsets per
    ''' month, not a calendar class. For 1403/02/05, the month 2 branch with day 5 gives day 25 of
    ''' month 4 in 2024. Because 1403 - 1 + 622 = 2024 divides by 4, the day then drops to 24,
    ''' giving 24 April 2024.
    ''' </summary>
    Function ENGDATE(ByVal fardate As String) As Date

        Dim rooz, mah, soal As Integer
        Dim rrooz, mmah, ssoal As Integer
        Dim engdate1 As Date
        Dim slash_counter As Integer = 0
        Dim i As Integer
        Try
            ' rooz serves as a character counter until the day is read, so at each slash it equals
            ' that slash's position. For 1403/02/05 the first slash is at 5, so the year is the
            ' four characters before it. The second slash is at 8, and the month is read from
            ' position 6 for 2 characters, giving 2.
            For i = 1 To Len(fardate)
                rooz += 1
                If Mid(fardate, i, 1) = "/" Then
                    slash_counter += 1
                    If slash_counter = 1 Then
                        soal = Val(Mid(fardate, 1, rooz - 1))
                    End If
                    If slash_counter = 2 Then
                        mah = Val(Mid(fardate, Len(soal) + 2, rooz - 2 - Len(soal)))
                        Exit For
                    End If
                End If
            Next
            ' After Exit For, i is the second slash's position, so the day is everything after it.
            ' Without a second slash the loop runs past the end, the text read is empty, and Val
            ' returns 0, which the next check rejects.
            rooz = Val(Mid(fardate, i + 1, Len(fardate) - i))
            ' Inputs rejected before conversion: day 0 or over 31, day 31 in months 7 to 12, month
            ' 0, and day 30 of month 12 unless soal + 621 divides by 4.
            If rooz > 31 Or rooz = 0 Then
                engdate1 = "    /  /  "
                Return engdate1
            End If
            If rooz > 30 And mah > 6 Then
                engdate1 = "    /  /  "
                Return engdate1
            End If
            If mah = 0 Then
                engdate1 = "    /  /  "
                Return engdate1
            End If
            If rooz > 29 And mah = 12 And (soal - 1 + 622) / 4 <> Int((soal - 1 + 622) / 4) Then
                engdate1 = "    /  /  "
                Return engdate1
            End If

            If Len(soal) = 2 Then soal = soal + 1300

            '-----------------------------------------------------
            If mah = 1 And (rooz > 0 And rooz < 12) Then
                ' Each month splits at the day where the Gregorian month changes. Earlier days add
                ' an offset and land on mah + 2, and later days subtract the split and land on mah
                ' + 3, with year soal + 621. From month 10 day 11 onward the Gregorian year has
                ' turned, so the month becomes mah - 9 or mah - 10 and the year soal + 622.
                rrooz = rooz + 20
                mmah = mah + 2
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 1 And (rooz > 11 And rooz < 32) Then
                rrooz = rooz - 11
                mmah = mah + 3
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 2 And (rooz > 0 And rooz < 11) Then
                rrooz = rooz + 20
                mmah = mah + 2
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 2 And (rooz > 10 And rooz < 32) Then
                rrooz = rooz - 10
                mmah = mah + 3
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 3 And (rooz > 0 And rooz < 11) Then
                rrooz = rooz + 21
                mmah = mah + 2
                ssoal = soal + 621
                '----------------------------------------------------
            ElseIf mah = 3 And (rooz > 10 And rooz < 32) Then
                rrooz = rooz - 10
                mmah = mah + 3
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 4 And (rooz > 0 And rooz < 10) Then
                rrooz = rooz + 21
                mmah = mah + 2
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 4 And (rooz > 9 And rooz < 32) Then
                rrooz = rooz - 9
                mmah = mah + 3
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 5 And (rooz > 0 And rooz < 10) Then
                rrooz = rooz + 22
                mmah = mah + 2
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 5 And (rooz > 9 And rooz < 32) Then
                rrooz = rooz - 9
                mmah = mah + 3
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 6 And (rooz > 0 And rooz < 10) Then
                rrooz = rooz + 22
                mmah = mah + 2
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 6 And (rooz > 9 And rooz < 32) Then
                rrooz = rooz - 9
                mmah = mah + 3
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 7 And (rooz > 0 And rooz < 9) Then
                rrooz = rooz + 22
                mmah = mah + 2
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 7 And (rooz > 8 And rooz < 31) Then
                rrooz = rooz - 8
                mmah = mah + 3
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 8 And (rooz > 0 And rooz < 10) Then
                rrooz = rooz + 22
                mmah = mah + 2
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 8 And (rooz > 9 And rooz < 31) Then
                rrooz = rooz - 9
                mmah = mah + 3
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 9 And (rooz > 0 And rooz < 10) Then
                rrooz = rooz + 21
                mmah = mah + 2
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 9 And (rooz > 9 And rooz < 31) Then
                rrooz = rooz - 9
                mmah = mah + 3
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 10 And (rooz > 0 And rooz < 11) Then
                rrooz = rooz + 21
                mmah = mah + 2
                ssoal = soal + 621
                '-----------------------------------------------------
            ElseIf mah = 10 And (rooz > 10 And rooz < 31) Then
                rrooz = rooz - 10
                mmah = mah - 9
                ssoal = soal + 622
                '-----------------------------------------------------
            ElseIf mah = 11 And (rooz > 0 And rooz < 12) Then
                rrooz = rooz + 20
                mmah = mah - 10
                ssoal = soal + 622
                '-----------------------------------------------------
            ElseIf mah = 11 And (rooz > 11 And rooz < 31) Then
                rrooz = rooz - 11
                mmah = mah - 9
                ssoal = soal + 622
                '-----------------------------------------------------
            ElseIf mah = 12 And (rooz > 0 And rooz < 10) Then
                rrooz = rooz + 19
                mmah = mah - 10
                ssoal = soal + 622
                '-----------------------------------------------------
            End If
            ' Month 12 from day 10 onward is handled here because February's length depends on the
            ' year. When soal + 622 divides by 4, day 10 becomes 29 February and later days count
            ' from 1 March as day minus 10; otherwise day 10 is already 1 March. For 1402/12/10,
            ' 1402 + 622 = 2024, giving 2024/02/29, and 1402/12/11 gives 2024/03/01.
            If mah = 12 And (rooz > 9 And rooz < 31) Then
                If (soal + 622) / 4 = Int((soal + 622) / 4) Then
                    rrooz = rrooz - 1
                    If rooz = 10 Then
                        rrooz = rooz + 19
                        mmah = mah - 10
                        ssoal = soal + 622
                    Else
                        rrooz = rooz - 10
                        mmah = mah - 9
                        ssoal = soal + 622
                    End If
                Else
                    rrooz = rooz - 9
                    mmah = mah - 9
                    ssoal = soal + 622
                End If
            End If
            ' When the Gregorian year soal + 621 divides by 4, the result moves one day earlier,
            ' so 1403/01/01 gives 20 March 2024. A day of 0 wraps to the last day of the previous
            ' month, and month 0 wraps to December of the previous year.
            If (soal - 1 + 622) / 4 = Int((soal - 1 + 622) / 4) Then
                rrooz = rrooz - 1
                If rrooz = 0 Then
                    rrooz = 31
                    mmah = mmah - 1
                End If
                If mmah = 0 Then
                    mmah = 12
                    ssoal = ssoal - 1
                End If
                If rrooz > Date.DaysInMonth(ssoal, mmah) Then rrooz = Date.DaysInMonth(ssoal, mmah)
            End If
            engdate1 = ssoal & "/" & Format(mmah, "0#") & "/" & Format(rrooz, "0#")
            ' The wrap above is held to the month's last day. engdate1 is a Date, so a text that
            ' names no real day throws on the assignment and this loop never steps back.
            While Not IsDate(engdate1)
                If rrooz = 0 Then engdate1 = "    /  /  " : Exit While
                rrooz = rrooz - 1
                engdate1 = ssoal & "/" & Format(mmah, "0#") & "/" & Format(rrooz, "0#")
            End While
        Catch ex As Exception
            engdate1 = "    /  /  "
        End Try
        Return engdate1

    End Function

    ''' <summary>
    ''' Plays the bubble sound only while sedaie_klid is True. Background mode returns without
    ''' waiting for the sound to finish, and any playback exception is dropped so it never reaches
    ''' the caller.
    ''' </summary>
    Sub play_badi()
        If (sedaie_klid = False) Then Exit Sub
        Try
            My.Computer.Audio.Play(My.Resources.bubble, AudioPlayMode.Background)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same sedaie_klid-gated bubble sound as play_badi.
    ''' </summary>
    Sub play_afzodan()
        If (sedaie_klid = False) Then Exit Sub
        Try
            My.Computer.Audio.Play(My.Resources.bubble, AudioPlayMode.Background)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Plays the bubble sound without checking sedaie_klid, so it sounds even when that flag is
    ''' False. play_payam and play_error are ungated in the same way.
    ''' </summary>
    Sub play_afzodan_frosh()
        Try
            My.Computer.Audio.Play(My.Resources.bubble, AudioPlayMode.Background)
        Catch ex As Exception
        End Try
    End Sub

    Sub play_payam()
        Try
            My.Computer.Audio.Play(My.Resources.bubble, AudioPlayMode.Background)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Plays the Windows_XP_Error resource in the background, with any playback exception dropped.
    ''' </summary>
    Sub play_error()
        Try
            My.Computer.Audio.Play(My.Resources.Windows_XP_Error, AudioPlayMode.Background)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Plays the press resource, gated by sedaie_klid like play_badi.
    ''' </summary>
    Sub play_klid()
        If (sedaie_klid = False) Then Exit Sub
        Try
            My.Computer.Audio.Play(My.Resources.press, AudioPlayMode.Background)
        Catch ex As Exception
        End Try
    End Sub

End Module
