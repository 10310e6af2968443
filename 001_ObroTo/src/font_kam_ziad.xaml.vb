''' <summary>
''' A bounded step counter: clicking image_kam lowers the held value by one while it is above the
''' minimum, clicking image_ziad raises it while below the maximum, and each click then raises
''' kam_ziad_Event so listeners can read value_kam_ziad.
''' </summary>
Public Class font_kam_ziad
    Private _value_kam_ziad As Integer
    Private ReadOnly _max As Integer
    Private ReadOnly _min As Integer

    Public Property value_kam_ziad() As Integer
        Get
            Return _value_kam_ziad
        End Get
        Set(value As Integer)
            ' Assigns directly, so the min and max bounds apply only to the clicks.
            _value_kam_ziad = value
        End Set
    End Property

    Private Sub image_kam_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_kam.MouseDown
        ' The event below fires even when the value is unchanged; with min 0 and value 0, a click
        ' leaves 0 and still raises it.
        If _value_kam_ziad > _min Then
            _value_kam_ziad -= 1
        End If
        kamziad_Event()
    End Sub

    Public Sub New(ByVal text As String, ByVal min As Integer, ByVal max As Integer, ByVal value As Integer)
        MyBase.New()
        InitializeComponent()
        _max = max
        _min = min
        If text > "" Then
            lab_name.Content = text
        End If
        _value_kam_ziad = value
    End Sub

    Private Sub image_ziad_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ziad.MouseDown
        If _value_kam_ziad < _max Then
            _value_kam_ziad += 1
        End If
        kamziad_Event()
    End Sub
    Public Event kam_ziad_Event()
    Sub kamziad_Event()
        RaiseEvent kam_ziad_Event()
    End Sub

End Class
