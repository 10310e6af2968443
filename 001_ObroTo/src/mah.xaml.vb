' Keeps a 1-based position in step with a flip view: on load the view is set from two characters
' of a module string, and each selection change stores the index plus one.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Partial Public Class mah

    Private _index_mah As New Int32
    Private Sub Flip_mah_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles Flip_mah.SelectionChanged
        Try
            ' If the cast fails, the value falls back to 1.
            _index_mah = CType(e.Source, DevExpress.Xpf.WindowsUI.FlipView).SelectedIndex + 1
        Catch ex As Exception
            _index_mah = 1
        End Try


    End Sub
    Public Property index_mah() As Int32
        Set(value As Int32)
            _index_mah = value
        End Set
        Get
            Return _index_mah
        End Get
    End Property

    Private Sub mah_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            ' Mid reads characters 6 and 7, so "07" selects index 6.
            Flip_mah.SelectedIndex = Convert.ToInt16(Mid(Module1.tarikh_roz_sal, 6, 2).ToString) - 1
        Catch ex As Exception
        End Try
    End Sub
End Class
