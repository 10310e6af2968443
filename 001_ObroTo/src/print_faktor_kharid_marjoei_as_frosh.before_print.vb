' Print-time behaviour for an XtraReport: the update_text property pushes stored values into two
' labels, BeforePrint handlers reformat row values and summary totals as the report engine prints
' them, and double-clicks on several labels in the print preview pass the clicked label to
' virayesh_matn. Row handlers read the row being printed through GetCurrentColumnValue.
Imports DevExpress.XtraReports.UI
Imports System.Drawing
Imports System.Drawing.Printing

Partial Public Class print_faktor_kharid_marjoei_as_frosh
    Inherits DevExpress.XtraReports.UI.XtraReport

    Public Property update_text() As Boolean
        Get
            Return _update_text
        End Get
        Set(ByVal value As Boolean)
            _update_text = value
            ' Only a True assignment copies _kharidar1 into kharidar and _titr into XrLabel1;
            ' assigning False leaves both labels as they are.
            If _update_text Then
                kharidar.Text = _kharidar1
                XrLabel1.Text = _titr
            End If
        End Set
    End Property

    'set label width dynamically before print
    Private Sub fi_BeforePrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)

        Dim lab1 As XRLabel = DirectCast(sender, XRLabel)
        Dim multiplier As Integer
        Dim gr As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
        ' The multiplier turns the measured width into report units: a text 1.5 inches wide
        ' becomes 150 hundredths of an inch, and in millimetre mode 40 mm becomes 400 tenths of a
        ' millimetre.
        If Me.ReportUnit = DevExpress.XtraReports.UI.ReportUnit.HundredthsOfAnInch Then
            gr.PageUnit = GraphicsUnit.Inch
            multiplier = 100
        Else
            gr.PageUnit = GraphicsUnit.Millimeter
            multiplier = 10
        End If
        'autosize label

        Dim stringsize As SizeF
        stringsize = gr.MeasureString(lab1.Text, lab1.Font)
        lab1.Width = Convert.ToInt32(stringsize.Width * multiplier)
        ' The Graphics comes from the screen handle, so it is released here after the single
        ' measurement.
        gr.Dispose()
        'end autosize


    End Sub
    Private Sub name_sherkat_PreviewDoubleClick(ByVal sender As Object, ByVal e As DevExpress.XtraReports.UI.PreviewMouseEventArgs) Handles name_sherkat.PreviewDoubleClick

    End Sub
    Private Sub meghdar_BeforePrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles meghdar.BeforePrint
        ' The raw column value is formatted here instead of through the label's own binding
        ' format.
        meghdar.Text = format_number_ril3(CDbl(GetCurrentColumnValue("meghdar")))
    End Sub
    Private Sub m_joz_BeforePrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles m_joz.BeforePrint
        m_joz.Text = format_number_ril3(CDbl(GetCurrentColumnValue("m2_joz")))
    End Sub

    Private Sub jam_meghdar_BeforePrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles jam_meghdar.BeforePrint
        ' A whole total such as 1200.0 switches the summary to group separators, printing 1,200; a
        ' fractional total keeps its existing format string.
        If Convert.ToDouble(jam_meghdar.Text) = Math.Floor(Convert.ToDouble(jam_meghdar.Text)) Then
            jam_meghdar.Summary.FormatString = "{0:#,#}"
        End If
    End Sub

    Private Sub jam_joze_BeforePrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles jam_joze.BeforePrint
        If Convert.ToDouble(jam_joze.Text) = Math.Floor(Convert.ToDouble(jam_joze.Text)) Then
            jam_joze.Summary.FormatString = "{0:#,#}"
        End If
    End Sub

    ''' <summary>
    ''' One handler serves five labels and passes the report with whichever label was
    ''' double-clicked.
    ''' </summary>
    Private Sub mandeh_PreviewDoubleClick(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs) Handles bed_bes_ghabl.PreviewDoubleClick, daryaft_pardakht_emroz.PreviewDoubleClick, jam_horof.PreviewDoubleClick, mandeh.PreviewDoubleClick, matn.PreviewDoubleClick
        virayesh_matn(Me, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

End Class
