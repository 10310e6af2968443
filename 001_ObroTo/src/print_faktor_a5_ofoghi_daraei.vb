Partial Class print_faktor_a5_ofoghi_daraei

    Private Sub XrLabel12_PreviewMouseDown(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs) Handles XrLabel12.PreviewMouseDown, XrLabel16.PreviewMouseDown
        virayesh_matn(Me, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

End Class
