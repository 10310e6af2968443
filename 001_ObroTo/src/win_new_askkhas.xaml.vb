' Adds a person to the ashkhas table from a name and mobile number, then hides the window rather
' than closing it. Saving and Escape both set win_exit and focus textbox_name, and that box's
' GotFocus handler hides the window when it sees the flag. Enter inside stack_vrod_nam sends a Tab
' keystroke, so focus moves to the next field.
Imports System.Windows
Imports System.Windows.Input

Public Class win_new_askkhas
    ''' <summary>
    ''' Consumed (reset) by textbox_name_GotFocus, which hides the window; any selection change in
    ''' textbox_name clears it.
    ''' </summary>
    Dim win_exit As Boolean
    Private Const VK_TAB As Byte = &H9
    
    Public Property kod_ashkhas As String
    Public Property name_ashkhas As String
    Public Property image_ashkhas As String
    Public Property tedad_ashkhas As String

    Private Sub win_new_askkhas_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        textbox_name.SelectionStart = textbox_name.Text.Length
    End Sub

    Private Sub windows_ashkhas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Key = Key.Escape Then
            Me.Hide()
        End If
    End Sub

    Private Sub win_new_askkhas_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        textbox_name.Focus()
    End Sub

    Private Sub save_button2_Click(sender As Object, e As RoutedEventArgs) Handles save_button2.Click
        ' The new id is the largest numeric id above 1000 plus one, e.g. 1042 gives 1043, or 1001
        ' when none exist; quotes are doubled so a name like O'Neil stays literal.
        Dim sql = "  insert into ashkhas (id,name,noe,mobile_1) " _
                  & " VALUES ((select isnull((select max(convert(int,id))+1 from ashkhas where  id>1000),1001)),N'" & textbox_name.Text.Replace("'", "''") & "',0,'" & textbox_mobile.Text.Replace("'", "''") & "')"
        takdata_execute_table.sqlExecute(sql)
        ' Kept in the property so the caller can read the saved name after the window hides.
        _name_ashkhas = textbox_name.Text
        win_exit = True
        ' With win_exit set, this focus call hides the window.
        textbox_name.Focus()

    End Sub

    Private Sub textbox_mobile_LostFocus(sender As Object, e As RoutedEventArgs) Handles textbox_mobile.LostFocus
        Try
            ' Selects the whole number; any error is swallowed.
            textbox_mobile.SelectionStart = 0
            textbox_mobile.SelectionLength = textbox_mobile.Text.Length
        Catch ex As Exception

        End Try
    End Sub

    Private Sub textbox_name_GotFocus(sender As Object, e As RoutedEventArgs) Handles textbox_name.GotFocus
        If win_exit = True Then
            win_exit = False
            Me.Hide()
        Else
           

        End If
    End Sub

    Private Sub textbox_name_LostFocus(sender As Object, e As RoutedEventArgs) Handles textbox_name.LostFocus
        textbox_name.SelectionStart = textbox_name.Text.Length
    End Sub

    Private Sub stack_vrod_nam_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles stack_vrod_nam.PreviewKeyDown
        If e.Key = Key.Enter Then
            ' Flag 0 presses Tab and flag 2 releases it.
            keybd_event(VK_TAB, 0, 0, 0) ' simulate the Tab-key
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub win_new_askkhas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Key = Key.Escape Then
            ' Also handled by windows_ashkhas_KeyDown, which hides the window directly.
            win_exit = True
            textbox_name.Focus()
        End If
    End Sub

    Private Sub textbox_name_SelectionChanged(sender As Object, e As RoutedEventArgs) Handles textbox_name.SelectionChanged
        win_exit = False
    End Sub
End Class
