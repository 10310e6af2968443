' Asks the user for one value, showing a numeric editor when the initial value is a Decimal or
' judged numeric, and a text box otherwise. The answer is left in msg: OK copies the visible
' editor's value, while Cancel or Escape put back the initial value. The window hides rather than
' closes, so the caller can still read msg afterwards.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media

Public Class input_payam
    Private ReadOnly number_ok As Boolean
    Private ReadOnly meghdar_aval As Object
    Public Property msg() As Object
    Private but_ok As Boolean = True
    Sub New(payam As String, noe As String, meghdar As Object)
        InitializeComponent()
        textbox_titl.Text = payam
        lab_mizan.Content = noe
        meghdar_aval = meghdar
        ' number_ok can be assigned twice here, and a Decimal always gets the numeric editor
        ' whatever the string check returns.
        number_ok = numer_or_string(CStr(meghdar))
        If meghdar.GetType.Name = "Decimal" Then
            number_ok = True
        End If
        If number_ok Then
            text_payam.EditValue = meghdar
            text_payam2.Visibility = Visibility.Collapsed
            msg = meghdar
        Else
            text_payam2.Text = CStr(meghdar)
            text_payam.Visibility = Visibility.Collapsed
            msg = meghdar
        End If
    End Sub
    Private Sub button_ok_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_ok.Click
        If number_ok Then
            msg = text_payam.EditValue
        Else
            msg = text_payam2.Text
        End If
        Me.Hide()
    End Sub

    Private Sub button_cancel_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_cancel.Click
        msg = meghdar_aval
        Me.Hide()
    End Sub

    Private Sub input_payam_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        ' Focusing the OK button first runs its GotFocus handler, so but_ok starts True and OK is
        ' highlighted before focus moves into the editor with all its text selected.
        button_ok.Focus()
        If (number_ok) Then
            text_payam.Focus()
            text_payam.SelectionStart = 0
            text_payam.SelectionLength = text_payam.DisplayText.Length
        Else
            text_payam2.Focus()
            text_payam2.SelectionStart = 0
            text_payam2.SelectionLength = text_payam2.DisplayText.Length
        End If


    End Sub

    Private Sub payam_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles MyBase.PreviewKeyDown
        If e.Key = Key.Escape Then
            ' _msg is the backing field of msg, so this restores the initial value just as the
            ' cancel button does.
            _msg = meghdar_aval
            Me.Hide()
        End If
        ' Any other key, such as Tab, swaps focus between the two buttons when one of them has it.
        If e.Key = Key.Enter Or e.Key = Key.Space Or e.Key = Key.Left Or e.Key = Key.Right Then Exit Sub
        If button_ok.IsFocused Then
            button_cancel.Focus()
        ElseIf button_cancel.IsFocused Then
            button_ok.Focus()
        End If
    End Sub

    Private Sub button_ok_GotFocus(sender As Object, e As RoutedEventArgs) Handles button_ok.GotFocus
        ' but_ok records which button had focus last, and Enter in either editor uses it to choose
        ' between OK and Cancel.
        but_ok = True
        Dim bc As SolidColorBrush
        bc = New SolidColorBrush()
        bc.Color = Colors.Orange
        button_ok.Background = bc
        button_cancel.Background = Nothing
    End Sub

    Private Sub button_cancel_GotFocus(sender As Object, e As RoutedEventArgs) Handles button_cancel.GotFocus
        but_ok = False
        Dim bc As SolidColorBrush
        bc = New SolidColorBrush()
        bc.Color = Colors.Orange
        button_cancel.Background = bc
        button_ok.Background = Nothing
    End Sub

    Private Sub text_payam_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles text_payam.KeyDown, text_payam2.KeyDown
        If e.Key = Key.Enter Then
            If but_ok Then
                button_ok_Click(Nothing, Nothing)
            Else
                button_cancel_Click(Nothing, Nothing)
            End If
        End If
    End Sub

End Class
