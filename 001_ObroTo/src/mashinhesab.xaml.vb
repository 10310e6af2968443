' An on-screen numeric keypad window that edits the Text of a DevExpress TextEdit handed to it
' through text_box. Assigning text_box shows the window, so text_box is set before any input
' arrives, and every handler reads it. Digit, clear and point buttons and keyboard keys change
' that text, and each press raises AnEvent so the caller can react. The window closes on Escape,
' Space or Return, or when it loses keyboard focus. When it unloads, it puts focus back on the
' target box.
Imports System.Windows.Input
Imports DevExpress.Xpf.Editors

Public Class mashinhesab

    ''' <summary>
    ''' Set by a digit button just before it moves focus to the target box. This lets the next
    ''' PreviewLostKeyboardFocus pass once instead of closing the window, and that handler clears it
    ''' again.
    ''' </summary>
    Dim focus_ok As Boolean

    Public Property text_box As TextEdit
        Get
            Return _text_box
        End Get
        Set(value As TextEdit)
            _text_box = value
            ' Setting the target opens the window, so the constructor's position is applied before
            ' this is assigned.
            Me.Show()

        End Set
    End Property
    Private _text_box As TextEdit

    Public Property adad As String
        Get
            Return _adad
        End Get
        Set(value As String)
            _adad = value
        End Set
    End Property
    Private _adad As String

    Private Sub t9_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles t1.PreviewMouseDown, t0.PreviewMouseDown, t2.PreviewMouseDown, t3.PreviewMouseDown, t4.PreviewMouseDown, t5.PreviewMouseDown, t6.PreviewMouseDown, t7.PreviewMouseDown, t8.PreviewMouseDown, t9.PreviewMouseDown
        ' The digit comes from the last character of the clicked element's name, so a button named
        ' t7 appends "7".
        adad = Right(e.Source.name, 1)
        text_box.Text += adad.ToString()
        focus_ok = True
        text_box.Focus()
        CauseTheEvent()

    End Sub

    ''' <summary>
    ''' Clear empties the target completely.
    ''' </summary>
    Private Sub tc_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles tc.PreviewMouseDown
        text_box.Text = ""
        CauseTheEvent()
    End Sub

    Private Sub tM_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles tm.PreviewMouseDown
        text_box.Text += "."
        CauseTheEvent()
    End Sub
    Public Event AnEvent()
    Public Sub CauseTheEvent()
        RaiseEvent AnEvent()
    End Sub

    Private Sub butt_exit_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles butt_exit.Click
        Me.Close()
    End Sub

    Private Sub butt_exit_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles butt_exit.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()

        End If
    End Sub

    Private Sub mashinhesab_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

    End Sub

    Private Sub mashinhesab_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Or e.Key = Key.Space Then
            Me.Close()

        End If
        ' The top row and numeric keypad keys both append the same digit, and more than one check
        ' can match only if several keys are tested against one e.Key.
        If e.Key = Key.D0 Or e.Key = Key.NumPad0 Then

            text_box.Text += "0"
        End If
        If e.Key = Key.D1 Or e.Key = Key.NumPad1 Then
            text_box.Text += "1"
        End If
        If e.Key = Key.D2 Or e.Key = Key.NumPad2 Then
            text_box.Text += "2"

        End If
        If e.Key = Key.D3 Or e.Key = Key.NumPad3 Then
            text_box.Text += "3"

        End If
        If e.Key = Key.D4 Or e.Key = Key.NumPad4 Then
            text_box.Text += "4"

        End If
        If e.Key = Key.D5 Or e.Key = Key.NumPad5 Then
            text_box.Text += "5"

        End If
        If e.Key = Key.D6 Or e.Key = Key.NumPad6 Then
            text_box.Text += "6"

        End If
        If e.Key = Key.D7 Or e.Key = Key.NumPad7 Then
            text_box.Text += "7"

        End If
        If e.Key = Key.D8 Or e.Key = Key.NumPad8 Then
            text_box.Text += "8"

        End If
        If e.Key = Key.D9 Or e.Key = Key.NumPad9 Then
            text_box.Text += "9"

        End If
        If e.Key = Key.Delete Then
            text_box.Text = ""
        End If
        If e.Key = Key.Return Then

            Me.Close()
        End If
        If e.Key = Key.Decimal Then
            text_box.Text += "."
        End If
        If e.Key = Key.Back Then
            ' Backspace drops the last character. For "12.5", Mid(text, 1, 3) gives "12.", and a
            ' text of one character or none becomes "".
            If Len(text_box.Text) > 1 Then
                text_box.Text = Mid(text_box.Text, 1, Len(text_box.Text) - 1)
            Else
                text_box.Text = ""
            End If

        End If
        ' Raised for every key, including keys that change nothing.
        CauseTheEvent()
    End Sub

    Private Sub mashinhesab_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles Me.PreviewLostKeyboardFocus
        ' A focus loss caused by a digit button's own refocus is skipped once. Any other focus
        ' loss closes the window.
        If focus_ok = True Then
            focus_ok = False
        Else

            Try
                Me.Close()
            Catch ex As Exception

            End Try

        End If

    End Sub

    Private Sub mashinhesab_Unloaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        Dim ss As String = text_box.Text
        text_box.Focus()
        text_box.Text = ss
        ' After focus returns to the target, its text is selected from the start.
        text_box.SelectionStart = 0
        text_box.SelectionLength = text_box.Text.Length + 3

    End Sub
    ''' <summary>
    ''' x and y become the window's Left and Top.
    ''' </summary>
    Public Sub New(ByVal x As Integer, ByVal y As Integer)

        Me.InitializeComponent()
        Me.Left = x
        Me.Top = y

    End Sub
End Class
