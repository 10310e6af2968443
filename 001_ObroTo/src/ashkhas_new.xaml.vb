' Shows a modal dialog that adds one person record, with a name, a mobile number and a type picked
' from five fixed entries, and inserts it into the ashkhas table on save. The constructor stores
' the private fields and then opens the window itself, so the Loaded handler reads those fields
' and the caller resumes only after the dialog closes. payam_send is cleared before the dialog
' shows and set only after a successful insert.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class ashkhas_new
    Private ReadOnly backgroundWorker1 As New BackgroundWorker()
    Private ReadOnly _payam As String
    Private ReadOnly _nam As String
    Dim noe_ashkhas As Integer = 0
    Private Const VK_TAB As Byte = &H9
    Dim not_enter As Boolean
    Public Sub New(payam As String, nam As String)
        InitializeComponent()
        ' With an empty name the constructor returns before storing anything or showing the
        ' window, so no dialog appears.
        If nam = "" Then
            Exit Sub
        End If
        payam_send = False
        ' A message containing "***" preselects index 2 in the type list; otherwise index 0 is
        ' used.
        If InStr(payam, "***") > 0 Then
            noe_ashkhas = 2
        End If

        _payam = payam
        _nam = nam
        Try
            Me.ShowDialog()
        Catch ex As Exception
        End Try

    End Sub
    Private Sub ashkhas_new_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Try
            text_payam.Text = _payam
            texbox_ashkhas.Text = _nam


            Dim select_text = " select * from (select 0 as id ,'مشتری عادی' as name  " & _
      " union  select 1 as id ,'مشتری ویژه' as name union select 2 as id ,'همکار' as name " & _
      " union  select 3 as id ,'کارکنان' as name union select 4 as id ,'سهامدار' as name ) as noe"
            Dim dt As DataTable = databasetable(select_text)
            combo_noe_moshtari.ItemsSource = dt
            combo_noe_moshtari.SelectedIndex = noe_ashkhas
            texbox_ashkhas.Focus()
        Catch ex As Exception
        End Try

    End Sub
    Private Sub save_button_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles save_button2.Click
        Try
            noe_ashkhas = CInt(CType(combo_noe_moshtari.SelectedItemValue, DataRowView)("id").ToString)
            If CType(e.Source, Button).Name.ToString = "save_button2" Then
                name_hesab_daftar = texbox_ashkhas.Text
                ' The new id is one more than the largest id above 1000, or 1001 when there is
                ' none; for example, ids 1001 and 1005 give 1006. Single quotes are doubled so
                ' that a name with an apostrophe stays inside its string literal.
                Dim str As String = "  insert into ashkhas (id,name,mobile_1,noe)  VALUES ((select isnull((select max(convert(int,id))+1 from ashkhas where  id>1000),1001)),N'" & texbox_ashkhas.Text.Replace("'", "''") & "',N'" & texbox_mob.Text.Replace("'", "''") & "'," & noe_ashkhas & ")"

                sqlExecute(str)
                payam_send = True
            End If
        Catch ex As Exception
            msgbox1("ناموفق", "پیام سیستم", 0)
        End Try
        Me.Close()
    End Sub

    Private Sub cancel_button_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cancel_button2.Click
        Me.Close()
    End Sub


    Private Sub payam_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles MyBase.PreviewKeyDown
        If not_enter = False Then
            If e.Key = Key.Return Then

                ' Enter is sent on as a Tab press and release to move to the next field. Once the
                ' save button has had focus, not_enter stays True, so Enter is left for the
                ' button.
                keybd_event(VK_TAB, 0, 0, 0)
                keybd_event(VK_TAB, 0, 2, 0)

            End If
        End If
        If e.Key = Key.Escape Then
            Me.Close()
        End If
        e.Handled = (False)
    End Sub

    Private Sub save_button2_GotFocus(sender As Object, e As RoutedEventArgs) Handles save_button2.GotFocus
        not_enter = True
    End Sub

    Private Sub Path_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
    End Sub

    Private Sub titr_bala_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles titr_bala.MouseDown
        Me.Close()
    End Sub
End Class
