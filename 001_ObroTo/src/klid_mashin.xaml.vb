Partial Public Class klid_mashin

    Private _adad As String

    ''' <summary>
    ''' The tile header mirrors this value. Assign through the property, not _adad, or the caption
    ''' and the value drift apart.
    ''' </summary>
    Public Property adad As String
        Set(ByVal value As String)
            _adad = value
            ' Whatever is stored is shown as is, including Nothing or an empty string, since there
            ' is no check.
            tile_1.Header = _adad
        End Set
        Get
            Return _adad
        End Get

    End Property

    Private Sub tile_1_Click(sender As System.Object, e As System.EventArgs) Handles tile_1.Click
        ' Background mode returns at once, so the click is not held up while the sound plays.
        My.Computer.Audio.Play(My.Resources.press, AudioPlayMode.Background)
    End Sub
End Class
