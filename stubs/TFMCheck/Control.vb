' Stand-in for TFMCheck (TFMCheck.Control): the checks of Iranian economic codes (shomareh-ye
' eghtesadi) that the person and tax screens make, written from the public definitions of the ids
' that serve as economic codes:
' - a natural person's national code: 10 digits with its check digit (weights 10..2, mod 11);
' - a legal person's national id (shenaseh-ye melli): 11 digits with its check digit;
' - the older 12-digit economic code and the 14-digit economic number of natural persons, for
'   which no check digit is published: all digits, not one digit repeated.
' The callers pass the code as stored (the person screens strip it to digits first).
Imports System.Globalization

Namespace Global.TFMCheck

    Public Class Control

        ''' <summary>
        ''' Checks the economic code of a natural person (the callers' noe 1): a 10-digit national
        ''' code, a 12-digit economic code or a 14-digit economic number; an 11-digit legal national
        ''' id also passes when its check digit holds, because the firm's own code on the tax screen
        ''' goes through this check too.
        ''' </summary>
        Public Function TFNCheck(ByVal code As String) As Boolean
            Dim d As Integer() = Digits(code)
            If d Is Nothing Then Return False
            Select Case d.Length
                Case 10 : Return NationalCodeValid(d)
                Case 11 : Return LegalIdValid(d)
                Case 12, 14 : Return Not OneDigitRepeated(d)
                Case Else : Return False
            End Select
        End Function

        ''' <summary>
        ''' Checks the economic code of a legal person (the callers' noe 2 and 3): its 11-digit
        ''' national id with the check digit, or a 12-digit economic code of the older kind.
        ''' </summary>
        Public Function TINCheck(ByVal code As String) As Boolean
            Dim d As Integer() = Digits(code)
            If d Is Nothing Then Return False
            Select Case d.Length
                Case 11 : Return LegalIdValid(d)
                Case 12 : Return Not OneDigitRepeated(d)
                Case Else : Return False
            End Select
        End Function

        ''' <summary>
        ''' The national code: s = digit1*10 + ... + digit9*2, r = s mod 11, and the tenth digit
        ''' must be r when r is below 2, otherwise 11 - r. One digit repeated is refused.
        ''' </summary>
        Private Shared Function NationalCodeValid(ByVal d As Integer()) As Boolean
            If OneDigitRepeated(d) Then Return False
            Dim s As Integer = 0
            For i As Integer = 0 To 8
                s += d(i) * (10 - i)
            Next
            Dim r As Integer = s Mod 11
            Return d(9) = If(r < 2, r, 11 - r)
        End Function

        ''' <summary>
        ''' The legal national id: each of the first ten digits plus (the tenth digit + 2) is
        ''' weighted 29, 27, 23, 19, 17, 29, 27, 23, 19, 17; the sum mod 11 (10 counting as 0) must
        ''' equal the eleventh digit.
        ''' </summary>
        Private Shared Function LegalIdValid(ByVal d As Integer()) As Boolean
            If OneDigitRepeated(d) Then Return False
            Dim weights As Integer() = {29, 27, 23, 19, 17, 29, 27, 23, 19, 17}
            Dim z As Integer = d(9) + 2
            Dim s As Integer = 0
            For i As Integer = 0 To 9
                s += (d(i) + z) * weights(i)
            Next
            Dim r As Integer = s Mod 11
            If r = 10 Then r = 0
            Return d(10) = r
        End Function

        Private Shared Function OneDigitRepeated(ByVal d As Integer()) As Boolean
            Return d.All(Function(x) x = d(0))
        End Function

        ''' <summary>The digits of text (any script's decimal digits), or Nothing when text is empty or holds anything else.</summary>
        Private Shared Function Digits(ByVal text As String) As Integer()
            If String.IsNullOrEmpty(text) Then Return Nothing
            Dim t As String = text.Trim()
            If t.Length = 0 Then Return Nothing
            Dim result(t.Length - 1) As Integer
            For i As Integer = 0 To t.Length - 1
                Dim v As Integer = CharUnicodeInfo.GetDecimalDigitValue(t(i))
                If v < 0 Then Return Nothing
                result(i) = v
            Next
            Return result
        End Function

    End Class

End Namespace
