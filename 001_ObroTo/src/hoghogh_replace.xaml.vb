' Dialog that records which of three buttons was pressed, in noe as 1, 2 or 3, plus a number read
' from that button's own input, in ril, and then closes. The caller reads noe and ril after the
' window closes.
Imports System.Windows

Public Class hoghogh_replace
    ''' <summary>
    ''' Stays 0 unless a button handler runs, so closing with Escape leaves noe at 0.
    ''' </summary>
    Dim _noe As Integer = 0
    Property noe() As Integer
        Get
            Return _noe
        End Get
        Set(ByVal value As Integer)
            _noe = value
        End Set
    End Property
    Dim _ril As Integer = 0
    Property ril() As Integer
        Get
            Return _ril
        End Get
        Set(ByVal value As Integer)
            _ril = value
        End Set
    End Property
    Private Sub hoghogh_replace_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Input.Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub b1_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles b1.Click
        _noe = 1
        ' If CInt cannot convert the value returned by StoredProcedures.num, it throws before
        ' Close, so the window stays open.
        _ril = CInt(StoredProcedures.num(t4.EditValue.ToString))
        Me.Close()
    End Sub

    Private Sub b2_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles b2.Click
        _noe = 2
        _ril = CInt(StoredProcedures.num(t5.EditValue.ToString))
        Me.Close()
    End Sub

    Private Sub b3_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles b3.Click
        _noe = 3
        _ril = CInt(StoredProcedures.num(t6.EditValue.ToString))
        Me.Close()
    End Sub
End Class
