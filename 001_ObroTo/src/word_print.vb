Imports System.Windows.Controls

Module word_print


    Public Sub WordProcessorPrint()
        Dim myString As String
        Dim myRichTextBox As New System.Windows.Controls.RichTextBox()
        ' Fixed path. A .docx is a zip package whose text stands in the w:t runs of word/document.xml,
        ' one line for each w:p paragraph. A missing file throws out of this sub.
        Using docx = IO.Packaging.Package.Open("C:\temp\قرارداد.docx", IO.FileMode.Open, IO.FileAccess.Read)
            Dim w As XNamespace = "http://schemas.openxmlformats.org/wordprocessingml/2006/main"
            Dim body = XDocument.Load(docx.GetPart(New Uri("/word/document.xml", UriKind.Relative)).GetStream())
            myRichTextBox.Selection.Text = String.Join(vbCrLf, body.Descendants(w + "p").Select(Function(p) String.Concat(p.Descendants(w + "t").Select(Function(t) t.Value))))
        End Using
        myString = "C:\temp\قرارداد.docx"

        MsgBox(myRichTextBox.Selection.Text)

    End Sub

End Module
