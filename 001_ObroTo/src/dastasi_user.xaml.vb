' Lets a system administrator edit the permissions table dastrasi_new in a DevExpress grid,
' writing each changed cell straight back to the database. The Loaded handler shows the rows where
' noe = 1, and button_noe switches between those rows and the noe = 0 rows. Each cell edit goes
' through view_CellValueChanged, which stores the row id, the new value and the column name in
' fields that save_chang then reads to build an UPDATE. The check noe_user > 1 blocks the
' constructor setup, loading, saving and toggling for any user who is not the administrator.
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Editors.Helpers
Imports System.Windows.Input
Imports DevExpress.Xpf.Editors

Partial Public Class dastasi_user
    ''' <summary>
    ''' Gets this control as its user_control in the constructor, but only when the user passed the
    ''' administrator check.
    ''' </summary>
    Private ReadOnly ww As New Win_Nemoneh
    Private start As Boolean = True
    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' The next three fields carry one edit from view_CellValueChanged to save_chang, so they must
    ''' all be set before save_chang runs.
    ''' </summary>
    Dim new_value As Integer
    Dim col_chang_name As String
    Dim _id As String
    Private ReadOnly new_record As Boolean
    ''' <summary>
    ''' True means the noe = 1 rows are shown, which matches the query page_Loaded uses first.
    ''' </summary>
    Dim noe As Boolean = True


    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.Uid = "خدمات و پشتیبانی سیستم"
        ' Returns before registering with ww, and page_Loaded then disables the grid and the
        ' toggle for the same user.
        If noe_user > 1 Then
            payam_msgbox("فقط مدیر سیستم دسترسی کاربران را مشخص نماید")
            Exit Sub
        End If
        ww.user_control = Me
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub page_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        If noe_user > 1 Then
            Group_grid.IsEnabled = False
            button_noe.IsEnabled = False
            Exit Sub
        End If
        grid.Focus()
        grid.ItemsSource = databasetable("SELECT   id, name_form, noe, modir , modir_mali, modir_frosh , raeis_hesabdari , hesabdar , sandoghdar ,  anbardar , karpardaz , froshandeh1 , froshandeh2 , froshandeh3 , sayer1 , sayer2 , sayer3 , sayer4 ,   sayer5  FROM dbo.dastrasi_new WHERE  (noe = 1)")

        start = False
    End Sub

    Private Sub view_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        ' Presses and releases Tab (flag 2 is key-up) so Enter moves focus to the next cell.
        If e.Key = Key.Enter And new_record = False Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
    End Sub
#Region "chng_value"

    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        Try
            ' If the row is not a DataRowView the cast throws, the outer Try swallows it, and
            ' nothing is saved.
            _id = DirectCast(DirectCast(e, RowEventArgs).Row, DataRowView)("id").ToString()
            Try
                ' Any value Convert cannot turn into an integer becomes 0. For example "3" gives
                ' 3, True gives 1 and "abc" gives 0.
                new_value = Convert.ToInt32(e.Value)
            Catch ex As Exception
                new_value = 0
            End Try
            col_chang_name = e.Column.FieldName
            save_chang()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub grid_CurrentItemChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged

    End Sub

    Private Sub grid_CurrentColumnChanged(sender As Object, e As CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
    End Sub

#Region "save_chang"
    '-------------------------------------------------------------------- save_chang
    Private Sub save_chang()
        If noe_user > 1 Then
            Exit Sub
        End If
        ' Only values 0 to 9 are written. For example 10 or -1 passes through this branch and is
        ' dropped without a message.
        If new_value < 0 Or new_value >= 10 Then

        ElseIf col_chang_name > "" Then

            ' The value is written as a quoted literal. Single quotes in the id are doubled so the
            ' id stays inside its literal.
            Dim commandtext = "update dastrasi_new set " & col_chang_name & "='" & new_value & "' where id = '" & _id.Replace("'", "''") & "'"

            Try
                sqlExecute(commandtext)
            Catch ex As Exception
                ' A database error is shown to the user instead of being rethrown, so the grid
                ' keeps the edited value even if the write failed.
                payam_msgbox(ex.Message)
            End Try

        End If
    End Sub
#End Region

#End Region

    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try

        Catch ex As Exception

        End Try
    End Sub
    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Clears any visual Effect on the image that was clicked.
        DirectCast(e.Source, System.Windows.Controls.Image).Effect = Nothing
    End Sub
#Region "mantegh class"
    ''' <summary>
    ''' Turns plus and minus keys into Slider commands and runs them on the editor itself, not on
    ''' the grid.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey(sender As Object, e As ProcessActivatingKeyEventArgs)
        Dim command As System.Windows.Input.RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub
    Private Sub TextEditSettings_GetIsActivatingKey(sender As Object, e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                ' These keys activate the editor only when no modifier or only Ctrl is held. For
                ' example Shift+Plus does not activate it.
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub
#End Region
#Region "mantegh class"
    Private Sub TextEditSettings_ProcessActivatingKey2(sender As Object, e As ProcessActivatingKeyEventArgs)
        Dim command As System.Windows.Input.RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub

    Private Sub TextEditSettings_GetIsActivatingKey2(sender As Object, e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub
    Private Function GetCommand(ByVal e As ProcessActivatingKeyEventArgs) As System.Windows.Input.RoutedCommand
        Select Case e.Key
            Case Key.Add, Key.OemPlus
                ' With no modifier it takes a small step. Any other modifier, which is Ctrl once
                ' activation is allowed, takes a large step.
                Return If(e.Modifiers = ModifierKeys.None, System.Windows.Controls.Slider.IncreaseSmall, System.Windows.Controls.Slider.IncreaseLarge)
            Case Key.Subtract, Key.OemMinus
                Return If(e.Modifiers = ModifierKeys.None, System.Windows.Controls.Slider.DecreaseSmall, System.Windows.Controls.Slider.DecreaseLarge)
            Case Else
                Return Nothing
        End Select
    End Function
#End Region

#Region "col_error"
    'col_error
    Private Sub col_error_value(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        ' Flags zero, negatives and anything above 999000000000. For example 0 fails and 5 passes.
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        If value <= 0 OrElse value > 999000000000 Then e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
    End Sub
    Private Sub col_error_darsad_sood(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        ' Only values above 10 are flagged. For example 10 passes and 10.5 fails.
        If value > 10 Then e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
    End Sub


#End Region ' col_error

    Private Sub group_kol_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles group_kol.PreviewKeyDown
        If e.Key = Key.Enter And new_record = False Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
    End Sub

    Private Sub dastasi_user_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Key.Escape Then
            ' Escape switches the grid to row navigation and sets the shared _Escape flag.
            ' grid_MouseDown switches back to cell navigation.
            view.NavigationStyle = GridViewNavigationStyle.Row
            _Escape = True
        End If
    End Sub
    Private Sub grid_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDown
        view.NavigationStyle = GridViewNavigationStyle.Cell
    End Sub

    Private Sub button_noe_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles button_noe.Click
        If noe_user > 1 Then
            Exit Sub
        End If
        ' Each click flips the mode and then updates the caption, the visible stack panel and the
        ' grid's row source to match.
        noe = Not noe
        If noe = True Then
            button_noe.Content = "قسمت های مربوط به ورود اطلاعات"
        Else
            button_noe.Content = "قسمت های مربوط به بازدید اطلاعات"
        End If
        If noe = True Then
            stack_2.Visibility = System.Windows.Visibility.Collapsed
            stack_1.Visibility = System.Windows.Visibility.Visible
            ' Reloads the grid from the database, so the rows shown always match what save_chang
            ' has already written.
            grid.ItemsSource = databasetable("SELECT   id, name_form, noe, modir , modir_mali, modir_frosh , raeis_hesabdari , hesabdar , sandoghdar ,  anbardar , karpardaz , froshandeh1 , froshandeh2 , froshandeh3 , sayer1 , sayer2 , sayer3 , sayer4 ,   sayer5  FROM dbo.dastrasi_new WHERE  (noe = 1)")
        End If
        If noe = False Then
            stack_1.Visibility = System.Windows.Visibility.Collapsed
            stack_2.Visibility = System.Windows.Visibility.Visible
            grid.ItemsSource = databasetable("SELECT   id, name_form, noe, modir , modir_mali, modir_frosh , raeis_hesabdari , hesabdar , sandoghdar ,  anbardar , karpardaz , froshandeh1 , froshandeh2 , froshandeh3 , sayer1 , sayer2 , sayer3 , sayer4 ,   sayer5  FROM dbo.dastrasi_new WHERE  (noe = 0)")
        End If
    End Sub
End Class
