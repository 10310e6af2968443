''' <summary>
''' Maps a bound value to True only when its text is empty, so a binding can show that no filter
''' limits the records; conversion runs one way only.
''' </summary>
<System.Windows.Data.ValueConversion(GetType(String), GetType(Boolean))>
Public Class IsAllRecordsConverter
	Implements System.Windows.Data.IValueConverter

	Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        ' Null yields False; empty text (no filter: all records) yields True, any other text False.
        If value Is Nothing Then
            Return False
        End If

        ' Any object is compared by its ToString text, so whitespace such as " " counts as
        ' non-empty and gives False.
        If value.ToString() = "" Then
            Return True
        Else
            Return False
        End If

	End Function

	Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
		Throw New System.NotSupportedException()
	End Function
End Class
