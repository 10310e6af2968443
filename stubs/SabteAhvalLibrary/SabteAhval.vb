' Stand-in for SabteAhvalLibrary (SabteAhval): the check of an Iranian national code (kod-e melli),
' written from its public definition: ten digits, the last being a check digit over the first
' nine, and no code made of one repeated digit.
Imports System.Globalization

Namespace Global.SabteAhvalLibrary

    Public Class SabteAhval

        ''' <summary>
        ''' True when nin is a valid national code: exactly ten digits (Persian or Latin), not one
        ''' digit repeated, and the tenth digit equal to the check digit of the first nine. The check
        ''' digit comes from s = digit1*10 + digit2*9 + ... + digit9*2 and r = s mod 11: it is r when
        ''' r is below 2, otherwise 11 - r.
        ''' </summary>
        Public Shared Function ValidateNIN(ByVal nin As String) As Boolean
            Dim d As Integer() = Digits(nin)
            If d Is Nothing OrElse d.Length <> 10 Then Return False
            If d.All(Function(x) x = d(0)) Then Return False
            Dim s As Integer = 0
            For i As Integer = 0 To 8
                s += d(i) * (10 - i)
            Next
            Dim r As Integer = s Mod 11
            Dim check As Integer = If(r < 2, r, 11 - r)
            Return d(9) = check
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
