''' <summary>
''' Draws a percentage as the width of rec at 1.2 units per percent; values above 100 or at or below
''' zero make ghermez visible and leave rec's width unchanged, and resizing rec rechecks only the
''' upper bound.
''' </summary>
Public Class ProgressBarEdit_dravirix

    Dim _value_dravirix As Double
    Public Property value_dravirix() As Double
        Get
            Return _value_dravirix
        End Get
        Set(ByVal value As Double)
            _value_dravirix = value
            If _value_dravirix > 100 Or _value_dravirix <= 0 Then
                ghermez.Visibility = Windows.Visibility.Visible
            Else
                ghermez.Visibility = Windows.Visibility.Collapsed
                ' For example, 50 gives a width of 60, and 100 gives 120.
                rec.Width = _value_dravirix * 1.2
            End If

        End Set
    End Property


    Private Sub rec_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles rec.SizeChanged
        If _value_dravirix > 100 Then
            ghermez.Visibility = Windows.Visibility.Visible
        Else
            ghermez.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub
End Class
