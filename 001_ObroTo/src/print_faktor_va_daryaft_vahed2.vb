' A DevExpress report whose kharidar, adres_kharidar and XrLabel1 labels can be refilled from
' stored strings, and four of whose labels react to double-clicks in the preview. Setting
' update_text to True copies the three stored strings into those labels. Double-clicking XrLabel1,
' jam_factor_bad_takhfif, mant or takhfif hands the report and the clicked label to virayesh_matn.
Partial Public Class print_faktor_va_daryaft_vahed2
    Inherits DevExpress.XtraReports.UI.XtraReport

    Friend WithEvents kharidar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents adres_kharidar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents daryaft As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_factor_bad_takhfif As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents labe_daryaft As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents m_kol As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents vahed_kol As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents m_joz As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTableCell10 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell7 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell12 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrLabel28 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel29 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents jam_joze As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents takhfif As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents mant As DevExpress.XtraReports.UI.XRLabel

    ''' <summary>
    ''' These three strings reach the labels only when update_text is set to True, so they must hold
    ''' their values before that setter runs.
    ''' </summary>
    Dim _kharidar1 As String
    Dim _adress As String
    Dim _titr As String
    Dim _update_text As Boolean
    Public Property update_text As Boolean
        Get
            Return _update_text
        End Get
        Set(ByVal value As Boolean)
            _update_text = value
            ' The flag is stored either way, but the labels are written only on True. Setting
            ' False leaves the earlier label text in place.
            If _update_text Then
                kharidar.Text = _kharidar1
                adres_kharidar.Text = _adress
                XrLabel1.Text = _titr
            End If
        End Set
    End Property
    ''' <summary>
    ''' One handler serves four labels. The DirectCast holds because every event listed comes from
    ''' an XRLabel.
    ''' </summary>
    Private Sub takhfif_PreviewDoubleClick(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs) Handles XrLabel1.PreviewDoubleClick, jam_factor_bad_takhfif.PreviewDoubleClick, mant.PreviewDoubleClick, takhfif.PreviewDoubleClick
        virayesh_matn(Me, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

End Class
