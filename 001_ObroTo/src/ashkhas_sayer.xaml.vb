' Edits the free-text note for one ashkhas code, stored in ashkhas_sayer under that id. The
' constructor creates an empty row if none exists, loads the note and shows itself modally. Saving
' and Escape both write back the whole text and close, and exit closes without writing. An empty
' code returns before anything is loaded or shown.
Imports System.Windows
Imports System.Windows.Input
Imports sharik_sql.takdata_execute_table
Public Class ashkhas_sayer
    ReadOnly _kod_ashkhas As String
    ReadOnly _name_ashkhas As String
    Public Sub New(kod_ashkhas As String, name_ashkhas As String)
        InitializeComponent()
        If kod_ashkhas = "" Then
            Exit Sub
        End If
        _kod_ashkhas = kod_ashkhas
        _name_ashkhas = name_ashkhas
        nam.Text = _name_ashkhas
        ' sum(1) counts the matching rows, and isnull turns the no-row case into 0.
        Dim number As Integer = tak_Data(" SELECT isnull(sum(1),0)  FROM  ashkhas_sayer where id='" & sql_matn(_kod_ashkhas) & "'")
        If number = 0 Then
            sqlExecute("INSERT INTO ashkhas_sayer (id,sayer)  VALUES('" & sql_matn(_kod_ashkhas) & "','' )")
        End If
        text_sayer.Selection.Text = tak_Data(" SELECT TOP 1 sayer  FROM  ashkhas_sayer where id='" & sql_matn(_kod_ashkhas) & "'")

        Me.ShowDialog()
    End Sub
    Private Function sql_matn(matn As String) As String
        Return Replace(matn, "'", "''")
    End Function
    Private Sub exit_Click(sender As Object, e As RoutedEventArgs) Handles exit_program.Click
        Me.Close()
    End Sub
    Private Sub sabt_Click(sender As Object, e As RoutedEventArgs) Handles sabt.Click
        ' Selects everything so that Selection.Text holds the whole document for the update.
        text_sayer.SelectAll()
        sqlExecute("UPDATE ashkhas_sayer   SET sayer = N'" & sql_matn(text_sayer.Selection.Text) & "' where id='" & sql_matn(_kod_ashkhas) & "'")
        Me.Close()
    End Sub

    Private Sub ashkhas_sayer_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        ' Escape saves exactly like the sabt button rather than discarding changes.
        If e.Key = Key.Escape Then
            text_sayer.SelectAll()
            sqlExecute("UPDATE ashkhas_sayer   SET sayer = N'" & sql_matn(text_sayer.Selection.Text) & "' where id='" & sql_matn(_kod_ashkhas) & "'")
            Me.Close()
        End If
    End Sub
End Class
