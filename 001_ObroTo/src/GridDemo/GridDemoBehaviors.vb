' Value converters for WPF data bindings. Most turn a code from the bound data into an image
' resource path or a color text, one passes its value through unchanged, one scales a figure by
' ten, and a multi-value one subtracts two bound values. Each class works on its own, and WPF
' calls Convert whenever the bound source changes. Most Convert methods test for empty text first
' and then compare the value with numbers in a fixed order, so the first matching branch wins.
' Apart from darsad_d and mandeh_hesab, every ConvertBack throws, so those converters only fit
' one-way bindings.
Imports System.Windows.Data
Imports System.Globalization

Namespace GridDemo


#Region "Converters"
    ''' <summary>
    ''' Maps a code to one of several pictures: codes 0, 1, 2 and 9 each have their own image, and
    ''' every other value shares the fallback picture.
    ''' </summary>
    Public Class image_frosh_noe
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert


            ' Empty text goes to the fallback picture before any numeric comparison, and a
            ' database null counts as empty text. The later comparisons are late-bound, so numeric
            ' text such as "2" compares as the number 2, while other non-numeric text raises
            ' InvalidCastException.
            If value.ToString = "" Then
                Return "/ObroTo;component/Assets/Pic/frosh_kala.png"
            ElseIf value = 0 Then
                Return "/ObroTo;component/Assets/Pic/pardakht_tala.png"
            ElseIf value = 1 Then
                Return "/ObroTo;component/Assets/Pic/frosh_kala2.png"
            ElseIf value = 2 Then
                Return "/ObroTo;component/Assets/Pic/frosh_tala2.png"
            ElseIf value = 9 Then
                Return "/ObroTo;component/Assets/Pic/abi.png"
            ElseIf value > 2 Then
                Return "/ObroTo;component/Assets/Pic/frosh_kala.png"
            Else
                Return "/ObroTo;component/Assets/Pic/frosh_kala.png"
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
    ''' <summary>
    ''' Same branch order and fallback rules as image_frosh_noe, with the kharid and daryaft
    ''' pictures in place of the frosh and pardakht ones.
    ''' </summary>
    Public Class image_kharid_noe
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

            If value.ToString = "" Then
                Return "/ObroTo;component/Assets/Pic/kharid_kala.png"
            ElseIf value = 0 Then
                Return "/ObroTo;component/Assets/Pic/daryaft_tala.png"
            ElseIf value = 1 Then
                Return "/ObroTo;component/Assets/Pic/kharid_kala2.png"
            ElseIf value = 2 Then
                Return "/ObroTo;component/Assets/Pic/kharid_tala2.png"
            ElseIf value = 9 Then
                Return "/ObroTo;component/Assets/Pic/abi.png"
            ElseIf value > 2 Then
                Return "/ObroTo;component/Assets/Pic/kharid_kala.png"
            Else
                Return "/ObroTo;component/Assets/Pic/kharid_kala.png"
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
    ''' <summary>
    ''' Only code 1 selects sabz.png; empty text, 0 and every other value give abi.png.
    ''' </summary>
    Public Class image_sorat_hesab_control
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert


            If value.ToString = "" Then
                Return "/ObroTo;component/Assets/Pic/abi.png"
            ElseIf value = 0 Then
                Return "/ObroTo;component/Assets/Pic/abi.png"
            ElseIf value = 1 Then
                Return "/ObroTo;component/Assets/Pic/sabz.png"
            Else
                Return "/ObroTo;component/Assets/Pic/abi.png"
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' Two-way icon choice: empty text and 0 give the green button icon, and 1 or any other number
    ''' gives the red one.
    ''' </summary>
    Public Class image_sabz_abi
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert


            If value.ToString = "" Then
                Return "/ObroTo;component/Assets/Pic/button green alt.ico"
            ElseIf value = 0 Then
                Return "/ObroTo;component/Assets/Pic/button green alt.ico"
            ElseIf value = 1 Then
                Return "/ObroTo;component/Assets/Pic/button red alt.ico"
            Else
                Return "/ObroTo;component/Assets/Pic/button red alt.ico"
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class image_daryaft
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert


            If value.ToString = "" Then
                Return "/ObroTo;component/Assets/Pic/Paper Money.png"
            ElseIf value = 1 Or value = 4 Or value = 7 Then
                Return "/ObroTo;component/Assets/Pic/Paper Money.png"
            ElseIf value = 2 Or value = 5 Or value = 8 Then
                Return "/ObroTo;component/Assets/Pic/kart.jpg"
            ElseIf value = 3 Or value = 6 Or value = 9 Then
                Return "/ObroTo;component/Assets/Pic/chek.jpg"
            Else
                Return "/ObroTo;component/Assets/Pic/Paper Money.png"
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

    Public Class image_pardakht
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert


            If value.ToString = "" Then
                Return "/ObroTo;component/Assets/Pic/Paper Money.png"
            ElseIf value = 1 Then
                Return "/ObroTo;component/Assets/Pic/pol.jpg"
            ElseIf value = 2 Then
                Return "/ObroTo;component/Assets/Pic/chek2.jpg"
            ElseIf value = 3 Then
                Return "/ObroTo;component/Assets/Pic/kart.jpg"
            ElseIf value = 4 Then
                Return "/ObroTo;component/Assets/Pic/chek3.jpg"
            ElseIf value = 5 Then
                Return "/ObroTo;component/Assets/Pic/pol.jpg"
            ElseIf value = 6 Then
                Return "/ObroTo;component/Assets/Pic/pol.jpg"
            Else
                Return "/ObroTo;component/Assets/Pic/Paper Money.png"
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class image_adress_javaher
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert


            ' Nothing, a database null and empty text are caught first, so the numeric comparisons
            ' below only see other values.
            If value Is Nothing OrElse value.ToString = "" Then
                Return "/ObroTo;component/Assets/Pic/payeh3.jpg"
            ElseIf value = 11 Or value = 31 Then
                Return "/ObroTo;component/Assets/Pic/payeh3.png"
            ElseIf value = 12 Or value = 32 Or value = 35 Then
                Return "/ObroTo;component/Assets/Pic/sang2.jpg"
            ElseIf value = 13 Or value = 33 Then
                Return "/ObroTo;component/Assets/Pic/sang2.png"
            ElseIf value = 16 Then
                Return "/ObroTo;component/Assets/Pic/payeh3.png"
            ElseIf value = 23 Then
                Return "/ObroTo;component/Assets/Pic/Paperclip.png"
            ElseIf value Is Nothing Or value = 0 Then
                Return "/ObroTo;component/Assets/Pic/payeh3.jpg"
            Else
                Return "/ObroTo;component/Assets/Pic/payeh3.jpg"
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
    ''' <summary>
    ''' Returns color text in #RRGGBB or #AARRGGBB form instead of an image path. Codes 4 and 5
    ''' share one color, and empty text gets the same color as 0.
    ''' </summary>
    Public Class image_adress_kharid
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

            If value.ToString = "" Then
                Return "#2ecc71"
            ElseIf value = 0 Then
                Return "#2ecc71"
            ElseIf value = 1 Then
                Return "#3498db"
            ElseIf value = 2 Then
                Return "#e67e22"
            ElseIf value = 3 Then
                Return "#f1c40f"
            ElseIf value = 4 Then
                Return "#e74c3c"
            ElseIf value = 5 Then
                Return "#e74c3c"
            ElseIf value = 6 Then
                Return "#FF5A84BF"
            ElseIf value = 7 Then
                Return "#FF64A62A"
            ElseIf value = 8 Then
                Return "#FF7CC36B"
            ElseIf value = 9 Then
                Return "#34495e"
            ElseIf value Is Nothing Or value = 0 Then
                Return "#FF2A84BF"
            Else
                Return "#FF2A84BF"

            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
    ''' <summary>
    ''' Hands the bound value back unchanged, so the target receives the same object it would get
    ''' without a converter.
    ''' </summary>
    Public Class image_daryaft1
        Implements IValueConverter

        Public Function Convert(values As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

            Return values


        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
    ''' <summary>
    ''' Multi-binding converter whose result is the first bound value minus the second.
    ''' </summary>
    Public Class mandeh_hesab
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim bed, best As Integer
            best = Nothing
            bed = Nothing
            ' values needs at least two entries, and any entries after the second are ignored.
            ' Whatever num returns for each of the first two is converted to Integer on
            ' assignment.
            best = num(values(0))
            bed = num(values(1))

            Static mande As Integer = 0

            ' With VB's default overflow checking, the subtraction throws OverflowException if the
            ' difference falls outside the Integer range. For instance, 1500 and 400 give 1100.
            Return (best - bed)

        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class
    Public Class image_tala_or_not_tala
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert


            ' Nothing yields Nothing. Only the exact lowercase text "true" selects save_as-48.png,
            ' and any other text, in any other casing, selects edit_property-48.png.
            If value Is Nothing Then
                Return Nothing
            ElseIf value.ToString = "true" Then
                Return "/ObroTo;component/Assets/Pic/save_as-48.png"
            Else
                Return "/ObroTo;component/Assets/Pic/edit_property-48.png"
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
    ''' <summary>
    ''' Codes 1 to 4 each pick one letter picture; empty text, 0 and codes above 4 fall back to
    ''' Paper Money.png.
    ''' </summary>
    Public Class image_sayer_daryaft
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert


            If value.ToString = "" Then
                Return "/ObroTo;component/Assets/Pic/Paper Money.png"
            ElseIf value = 1 Then
                Return "/ObroTo;component/Assets/Pic/harf_h.png"
            ElseIf value = 2 Then
                Return "/ObroTo;component/Assets/Pic/harf_d.png"
            ElseIf value = 3 Then
                Return "/ObroTo;component/Assets/Pic/harf_j.png"
            ElseIf value = 4 Then
                Return "/ObroTo;component/Assets/Pic/harf_p.png"
            Else
                Return "/ObroTo;component/Assets/Pic/Paper Money.png"
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
    ''' <summary>
    ''' Shows a stored figure multiplied by ten and turns an edited figure back by dividing by ten.
    ''' The display drops anything finer than a tenth of the stored value, so 2.56 shows as 26 and
    ''' comes back as 2.6.
    ''' </summary>
    Public Class darsad_d
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value.ToString = "" Then
                Return "0"
            Else
                ' The product is formatted with N0, which rounds away decimals and groups
                ' thousands by the thread's current culture rather than the culture argument. For
                ' example, 123.4 becomes 1234 and shows as 1,234 under comma grouping.
                Return String.Format("{0:N0}", value * 10)
            End If

        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Returns the edited figure divided by ten. Empty text goes
            ' back as "0".
            If value.ToString = "" Then
                Return "0"
            Else
                ' The / operator always divides as floating point, so "25" comes back as 2.5
                ' rather than 2.
                Return value / 10
            End If
        End Function
    End Class


#End Region


End Namespace
