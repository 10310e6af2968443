Imports System.IO
Imports System.Text

''' <summary>
''' A plain ini file: [section] lines followed by key=value lines. Section and key names match
''' without regard to case, values are trimmed. The file is read on every call and written back
''' whole, as UTF-8; it and its folder are created on the first write.
''' </summary>
Public Class IniFile
    Private ReadOnly path_file As String

    Public Sub New(ByVal path As String)
        path_file = path
    End Sub

    Public Function GetString(ByVal section As String, ByVal key As String, ByVal [default] As String) As String
        If Not File.Exists(path_file) Then Return [default]
        Dim in_section As Boolean = False
        For Each line As String In File.ReadAllLines(path_file, Encoding.UTF8)
            Dim s As String = Trim(line)
            If s.StartsWith("[") And s.EndsWith("]") Then
                in_section = String.Equals(Trim(s.Substring(1, s.Length - 2)), section, StringComparison.OrdinalIgnoreCase)
            ElseIf in_section And InStr(s, "=") > 1 Then
                If String.Equals(Trim(Left(s, InStr(s, "=") - 1)), key, StringComparison.OrdinalIgnoreCase) Then
                    Return Trim(Mid(s, InStr(s, "=") + 1))
                End If
            End If
        Next
        Return [default]
    End Function

    ''' <summary>
    ''' Replaces the key's line in its section, or adds the line at the end of the section, or adds
    ''' the section at the end of the file.
    ''' </summary>
    Public Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As New List(Of String)
        If File.Exists(path_file) Then lines.AddRange(File.ReadAllLines(path_file, Encoding.UTF8))
        Dim new_line As String = key & "=" & value
        Dim in_section As Boolean = False
        Dim end_section As Integer = -1
        For i As Integer = 0 To lines.Count - 1
            Dim s As String = Trim(lines(i))
            If s.StartsWith("[") And s.EndsWith("]") Then
                If in_section Then Exit For
                in_section = String.Equals(Trim(s.Substring(1, s.Length - 2)), section, StringComparison.OrdinalIgnoreCase)
                If in_section Then end_section = i + 1
            ElseIf in_section Then
                If InStr(s, "=") > 1 AndAlso String.Equals(Trim(Left(s, InStr(s, "=") - 1)), key, StringComparison.OrdinalIgnoreCase) Then
                    lines(i) = new_line
                    File.WriteAllLines(path_file, lines, New UTF8Encoding(False))
                    Exit Sub
                End If
                If s > "" Then end_section = i + 1
            End If
        Next
        If end_section < 0 Then
            lines.Add("[" & section & "]")
            lines.Add(new_line)
        Else
            lines.Insert(end_section, new_line)
        End If
        Dim folder As String = Path.GetDirectoryName(path_file)
        If folder > "" AndAlso Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
        File.WriteAllLines(path_file, lines, New UTF8Encoding(False))
    End Sub
End Class
