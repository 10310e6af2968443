' Provides a date editor that keeps a date picker's "yyyy/mm/dd" text in step with three spin
' fields for year, month and day. The text property, the picker's focus handler and the Loaded
' handler all split or join that text at fixed character positions. Two flags decide which way
' data flows. When the inner grid gets focus, the spins lead. When the picker gets focus or text
' is assigned, the picker leads. Keyboard-focus handlers snapshot the date on entry and raise
' ChangedEvent on exit if it differs.
Imports System.Windows
Public Class taghvim_dravirix
    Public Property text() As String
        Get
            ' Clamps the day before joining the fields. Months above 6 are capped at 30. Month 12
            ' is capped at 30 when Kabiseh returns 1, otherwise at 29.
            If t_mah.Value > 6 And t_roz.Value > 30 Then t_roz.Value = 30
            If t_mah.Value = 12 And t_roz.Value > 29 And Kabiseh(t_sal.Value) = 1 Then t_roz.Value = 30
            If t_mah.Value = 12 And t_roz.Value > 29 And Kabiseh(t_sal.Value) = 0 Then t_roz.Value = 29
            _persianDatePicker.Text = t_sal.Text & "/" & t_mah.Text & "/" & t_roz.Text
            Return _persianDatePicker.Text
        End Get
        Set(ByVal value As String)
            Try
                ' Lets the picker lead, so that a later SelectedDateChanged also copies into the
                ' spins.
                Changed_tarikh = True
                _persianDatePicker.Text = value
                ' Mid is 1-based, so characters 1-4, 6-7 and 9-10 skip the two slashes of
                ' "yyyy/mm/dd".
                t_sal.Text = Mid(_persianDatePicker.Text, 1, 4)
                t_mah.Text = Mid(_persianDatePicker.Text, 6, 2)
                t_roz.Text = Mid(_persianDatePicker.Text, 9, 2)
            Catch ex As Exception
                ' Any failure while splitting falls back to the tarikh_roz_sal() text.
                _persianDatePicker.Text = tarikh_roz_sal()
            End Try
        End Set
    End Property
    Public Property mah_roz() As Boolean
        Get
            Return _mah_roz
        End Get
        Set(ByVal value As Boolean)
            _mah_roz = value
        End Set
    End Property
    Private _mah_roz As Boolean
    Dim start As Boolean
    Declare Sub keybd_event Lib "user32.dll" Alias "keybd_event" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    Const VK_TAB As Integer = 9
    Private Sub MainWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Text longer than ten characters is not in "yyyy/mm/dd" form, so it is replaced with the
        ' fa-IR language and tarikh_roz.
        If Len(_persianDatePicker.Text) > 10 Then
            _persianDatePicker.Language = System.Windows.Markup.XmlLanguage.GetLanguage("fa-IR")
            _persianDatePicker.Text = tarikh_roz
        End If
        ' SelectedDateChanged ignores every change until this is set.
        start = True
        t_sal.Text = Mid(_persianDatePicker.Text, 1, 4)
        t_mah.Text = Mid(_persianDatePicker.Text, 6, 2)
        t_roz.Text = Mid(_persianDatePicker.Text, 9, 2)
        ' With _mah_roz on and shoroe_sal ending in "01/01", the year cannot be edited.
        If _mah_roz = True And Mid(shoroe_sal, 6, 5) = "01/01" Then
            t_sal.IsEnabled = False
        End If
    End Sub
    Private Sub grid_tarikh_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles grid_tarikh.GotFocus
        ' While the spins are being edited, picker selection changes must not overwrite them.
        Changed_troz = True
        Changed_tarikh = False
    End Sub
    Private Sub grid_tarikh_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles grid_tarikh.PreviewKeyDown
        If e.Key = Input.Key.Left Then
            If CType(e.Source, DevExpress.Xpf.Editors.SpinEdit).Name.ToString = "t_roz" Then
                t_mah.Focus()
            ElseIf CType(e.Source, DevExpress.Xpf.Editors.SpinEdit).Name.ToString = "t_mah" Then
                t_sal.Focus()
            ElseIf CType(e.Source, DevExpress.Xpf.Editors.SpinEdit).Name.ToString = "t_sal" Then
                ' Sends a Tab key press and then its release (flag 2) to move focus out of the
                ' control.
                keybd_event(VK_TAB, 0, 0, 0)
                keybd_event(VK_TAB, 0, 2, 0)
            End If
        ElseIf e.Key = Input.Key.Right Then
            If CType(e.Source, DevExpress.Xpf.Editors.SpinEdit).Name.ToString = "t_roz" Then
                t_sal.Focus()
            ElseIf CType(e.Source, DevExpress.Xpf.Editors.SpinEdit).Name.ToString = "t_mah" Then
                t_roz.Focus()
            ElseIf CType(e.Source, DevExpress.Xpf.Editors.SpinEdit).Name.ToString = "t_sal" Then
                t_mah.Focus()
            End If
        ElseIf e.Key = Input.Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        ElseIf e.Key = Input.Key.Escape Then
            ' A field showing "00" means the date is incomplete, so Escape resets the picker.
            If t_roz.Text = "00" Or t_mah.Text = "00" Or t_sal.Text = "00" Then
                _persianDatePicker.Text = tarikh_roz_sal()
            End If
        End If
    End Sub
    Private Sub _persianDatePicker_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles _persianDatePicker.GotFocus
        Try
            If t_mah.Value > 6 And t_roz.Value > 30 Then
                t_roz.Value = 30
            End If
            If t_mah.Value = 12 And t_roz.Value > 29 And Kabiseh(t_sal.Value) = 1 Then
                t_roz.Value = 30
            End If
            If t_mah.Value = 12 And t_roz.Value > 29 And Kabiseh(t_sal.Value) = 0 Then
                t_roz.Value = 29
            End If
            ' Same clamping as the text getter. For example, month 12, day 30 and Kabiseh 0 gives
            ' day 29 before the fields are joined.
            _persianDatePicker.Text = t_sal.Text & "/" & t_mah.Text & "/" & t_roz.Text
            Changed_tarikh = True
            Changed_troz = False
        Catch ex As Exception
            Try
                ' An ArgumentOutOfRangeException on "day" gets one retry with day 29. Any other
                ' exception fails the cast, and the inner catch resets the picker.
                If CType(ex, ArgumentOutOfRangeException).ParamName = "day" Then
                    t_roz.Value = 29
                    _persianDatePicker.Text = t_sal.Text & "/" & t_mah.Text & "/" & t_roz.Text
                End If
            Catch exp As Exception
                _persianDatePicker.Text = tarikh_roz_sal()
            End Try
        End Try
    End Sub
    Dim Changed_troz As Boolean
    Private Sub _persianDatePicker_SelectedDateChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles _persianDatePicker.SelectedDateChanged
        If Me.IsInitialized = False Then
            Exit Sub
        End If
        If start = False Then
            Exit Sub
        End If
        ' Copies into the spins only when the picker leads, so edits typed into the spins are not
        ' overwritten.
        If Changed_tarikh = True Then
            t_sal.Text = Mid(_persianDatePicker.Text, 1, 4)
            t_mah.Text = Mid(_persianDatePicker.Text, 6, 2)
            t_roz.Text = Mid(_persianDatePicker.Text, 9, 2)
        End If
    End Sub
    Dim Changed_tarikh As Boolean
    Public Event ChangedEvent()
    Public Sub Changed_Event()
        RaiseEvent ChangedEvent()
    End Sub
    ''' <summary>
    ''' Returns 1 or 0 from digits 3-4 of the year. For 1399, 99-75=24 divides by 4, giving 1. For
    ''' 1403, 70-3=67 does not, giving 0. Values 71-74 and years below 1000 give 0.
    ''' </summary>
    Private Function Kabiseh(ByVal _sal As Integer) As Byte
        Dim saal_kabiseh As Integer
        If _sal < 1000 Then
            Return 0
        Else
            saal_kabiseh = Mid(_sal, 3, 2)
        End If
        Kabiseh = 0
        If saal_kabiseh >= 75 Then
            If (saal_kabiseh - 75) Mod 4 = 0 Then
                kabiseh = 1
                Exit Function
            End If
        ElseIf saal_kabiseh <= 70 Then
            If (70 - saal_kabiseh) Mod 4 = 0 Then
                Return 1
            End If
        End If
    End Function
    Public Sub New()
        ' Set before InitializeComponent, so any selection raised during setup already flows into
        ' the spins.
        Changed_tarikh = True
        ' This call is required by the designer.
        InitializeComponent()
        _persianDatePicker.Text = tarikh_roz_sal()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Dim old_tarikh As String
    Private Sub taghvim_dravirix_GotKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles Me.GotKeyboardFocus
        ' Keeps only the first snapshot until LostKeyboardFocus clears it.
        If old_tarikh = "" Then
            old_tarikh = t_sal.Text & "/" & t_mah.Text & "/" & t_roz.Text
        End If
    End Sub

    Private Sub taghvim_dravirix_LostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles Me.LostKeyboardFocus
        ' Raises ChangedEvent only when the joined date differs from the snapshot. The snapshot is
        ' then cleared so the next focus takes a fresh one.
        If old_tarikh <> t_sal.Text & "/" & t_mah.Text & "/" & t_roz.Text Then Changed_Event()
        old_tarikh = ""
    End Sub
End Class
