' Stand-in for Intek.PcPosLibrary (BTLV): the tag-length-value message that pc_poz_model sends to
' a PC-POS card reader. Each entry is written as its two-letter tag, the value's length as three
' digits padded with zeros (longer lengths keep all their digits) and the value itself; the
' entries are joined in the order they were added, so a whole message can be nested as one value.
Imports System.Text

Namespace Global.Intek.PcPosLibrary

    Public Class BTLV

        Private ReadOnly _entries As New List(Of KeyValuePair(Of String, String))

        ''' <summary>The entries in the order they were added: tag and value.</summary>
        Public ReadOnly Property Entries As IList(Of KeyValuePair(Of String, String))
            Get
                Return _entries.AsReadOnly()
            End Get
        End Property

        ''' <summary>Adds one entry; a value of Nothing counts as an empty value.</summary>
        Public Sub AddEntry(ByVal tag As String, ByVal value As String)
            If String.IsNullOrEmpty(tag) Then Throw New ArgumentException("An entry needs a tag.", NameOf(tag))
            _entries.Add(New KeyValuePair(Of String, String)(tag, If(value, "")))
        End Sub

        ''' <summary>The message: tag, three-digit length and value of every entry, in order.</summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder()
            For Each entry In _entries
                sb.Append(entry.Key)
                sb.Append(entry.Value.Length.ToString().PadLeft(3, "0"c))
                sb.Append(entry.Value)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Reads a message written by ToString back into entries: a two-letter tag, a three-digit
        ''' length and that many characters, repeated to the end of the text.
        ''' </summary>
        Public Function Open(ByVal message As String) As BTLV
            Dim result As New BTLV
            Dim pos As Integer = 0
            Dim text As String = If(message, "")
            While pos < text.Length
                If pos + 5 > text.Length Then Throw New FormatException("The message ends inside an entry header at " & pos & ".")
                Dim tag As String = text.Substring(pos, 2)
                Dim length As Integer
                If Not Integer.TryParse(text.Substring(pos + 2, 3), length) Then Throw New FormatException("Entry " & tag & " has no length.")
                If pos + 5 + length > text.Length Then Throw New FormatException("Entry " & tag & " is cut short.")
                result.AddEntry(tag, text.Substring(pos + 5, length))
                pos += 5 + length
            End While
            Return result
        End Function

        ''' <summary>
        ''' The entries as readable lines "tag: value", after the given heading line when there is
        ''' one; this is what the caller shows to the cashier.
        ''' </summary>
        Public Function Print(ByVal heading As String) As String
            Dim sb As New StringBuilder()
            If Not String.IsNullOrEmpty(heading) Then sb.AppendLine(heading)
            For Each entry In _entries
                sb.Append(entry.Key).Append(": ").AppendLine(entry.Value)
            Next
            Return sb.ToString().TrimEnd()
        End Function

    End Class

End Namespace
