' Setting update_text to True copies three stored values into the report's buyer, address and
' title labels, and a preview double-click on XrLabel1 or mant hands the report and that label to
' virayesh_matn.
Partial Public Class print_faktor_va_daryaft_vahed2_takhfif
    Inherits DevExpress.XtraReports.UI.XtraReport

    Public Property update_text As Boolean
        Get
            Return _update_text
        End Get
        Set(ByVal value As Boolean)
            _update_text = value
            ' Setting False only stores the flag and leaves the labels as they are, so the backing
            ' values must be assigned before this is set to True.
            If _update_text Then
                Me.kharidar.Text = _kharidar1
                Me.adres_kharidar.Text = _adress
                Me.XrLabel1.Text = _titr
            End If
        End Set
    End Property
    Private Sub XrLabel1_PreviewDoubleClick(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs) Handles XrLabel1.PreviewDoubleClick, mant.PreviewDoubleClick
        virayesh_matn(Me, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

End Class
