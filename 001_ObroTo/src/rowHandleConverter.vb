''' <summary>
''' Turns a grid row handle (0, 1, 2 …) into the row number shown in the "ردیف" column (1, 2, 3 …).
''' </summary>
<System.Windows.Data.ValueConversion(GetType(Integer), GetType(Integer))>
Public Class RowHandleConverter
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If value Is Nothing OrElse Not IsNumeric(value) Then Return value
        Return CInt(value) + 1
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New System.NotSupportedException()
    End Function
End Class
