' A DevExpress report that shows an invoice with a balance due. Buyer, address, title, notes and
' discount strings are held in fields and copied into their labels only when update_text is set to
' True. mandeh_hrof reads the balance label and writes it out in words into jam_horof.
' Double-clicking the discount in the preview asks for a new discount, recomputes the balance,
' re-spells it and rebuilds the document.
Partial Public Class print_faktor_va_daryaft_vahed
    Inherits DevExpress.XtraReports.UI.XtraReport

    Friend WithEvents jam_horof As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tozihat As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents kharidar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents adres_kharidar As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTableCell7 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents takhfif1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents mandeh1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPanel4 As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents kod_posti As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sh_eghtesadi As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel24 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sh_sabt_meli As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel26 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel27 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel15 As DevExpress.XtraReports.UI.XRLabel

    Private _kharidar1 As String
    Private _adress As String

    Private _titr As String
    Private _tozih As String

    Private ReadOnly _takhfiff As String


    Private _update_text As Boolean
    Public Property update_text() As Boolean
        Get
            Return _update_text
        End Get
        Set(ByVal value As Boolean)
            ' Each assignment of True copies the stored strings into the labels again, overwriting
            ' anything shown there; assigning False changes no label.
            _update_text = value
            If (_update_text = True) Then
                kharidar.Text = _kharidar1
                adres_kharidar.Text = _adress
                XrLabel1.Text = _titr
                tozihat.Text = _tozih
                takhfif1.Text = _takhfiff
            End If
        End Set
    End Property

    Private Sub mandeh_hrof()
        ' Thousands separators are removed first, so "1,250,000" reads as 1250000. Empty or
        ' non-numeric text makes CLng throw.
        Dim mandeh As Long = CLng(Replace(mandeh1.Text, ",", ""))
        ' A negative balance is spelled as its absolute value with the creditor wording instead of
        ' the rial unit, so -5000 is spelled as 5000 followed by "بستانکار".
        If mandeh < 0 Then
            mandeh = mandeh * -1
            jam_horof.Text = " مانده حساب به حروف : " + module_payamha.GetNumber(mandeh.ToString) + " -  بستانکار"
        Else
            jam_horof.Text = " مانده حساب به حروف : " + module_payamha.GetNumber(mandeh.ToString) + " ریال "
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking the discount on the preview: the user writes a new discount; the amount due
    ''' becomes the lines' total before discount less it, and is spelled again.
    ''' </summary>
    Private Sub takhfif1_PreviewDoubleClick(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs) Handles takhfif1.PreviewDoubleClick
        Dim matn As String = InputBox("مبلغ تخفیف را وارد کنید", "تخفیف فاکتور", takhfif1.Text)
        ' InputBox returns an empty string on Cancel as well as on blank input, so both leave the
        ' discount and balance untouched.
        If matn = "" Then Return
        ' Val reads only the leading number and gives 0 for non-numeric text, so "12,500abc"
        ' becomes 12500 instead of raising an error.
        Dim takhfif As Double = Val(Replace(matn, ",", ""))
        Dim jam As Double = 0
        Dim dt As DataTable = TryCast(DataSource, DataTable)
        ' Without a DataTable source or an arzesh_kol column, jam stays 0, so a 1000 discount sets
        ' the balance to -1000, which is spelled as creditor.
        If dt IsNot Nothing AndAlso dt.Columns.Contains("arzesh_kol") Then jam = jam_sotoon(dt, "arzesh_kol")
        takhfif1.Text = format_ril(takhfif)
        mandeh1.Text = format_ril(jam - takhfif)
        mandeh_hrof()
        ' The preview pages are regenerated so the changed label texts appear.
        CreateDocument()
    End Sub

End Class
