Partial Class print_faktor_a3_ofoghi_daraei

    Private Sub XrLabel12_PreviewMouseDown(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs) Handles XrLabel12.PreviewMouseDown
        virayesh_matn(DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

    ' The user writes the label's text on the preview; the document is built again to show it.
    Private Sub virayesh_matn(lab As DevExpress.XtraReports.UI.XRLabel)
        Dim matn As String = InputBox("متن جدید را وارد کنید", "ویرایش متن", lab.Text)
        If matn = "" Then Return
        lab.Text = matn
        CreateDocument()
    End Sub

End Class
