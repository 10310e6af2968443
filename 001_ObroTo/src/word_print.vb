Imports System.Windows.Controls

Module word_print


    Public Sub WordProcessorPrint()
        Dim myString As String
        Dim myRichTextBox As New System.Windows.Controls.RichTextBox()
        ' Fixed path read as UTF-32 text. A missing file throws out of this sub.
        myRichTextBox.Selection.Text = My.Computer.FileSystem.ReadAllText("C:\temp\قرارداد.docx", System.Text.Encoding.UTF32)
        myString = "C:\temp\قرارداد.docx"

        MsgBox(myRichTextBox.Selection.Text)

    End Sub

End Module
