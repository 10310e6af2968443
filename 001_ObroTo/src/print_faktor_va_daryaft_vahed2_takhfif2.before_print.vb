' Fills and adjusts the labels of a DevExpress report before they print. Numeric detail cells are
' reformatted from the current data row. Summary cells switch to a grouped whole-number format
' when their total has no fraction. Conversion errors are swallowed, so each label keeps its
' existing text or format. Setting update_text to True pushes the stored buyer and title strings
' into their labels, and clicking certain labels in preview passes them to virayesh_matn.
Partial Public Class print_faktor_va_daryaft_vahed2_takhfif2
    Inherits DevExpress.XtraReports.UI.XtraReport

    Public Property update_text As Boolean
        Get
            Return _update_text
        End Get
        Set(ByVal value As Boolean)
            _update_text = value
            ' Only True writes the labels; setting False leaves their current text in place.
            If _update_text Then
                kharidar.Text = _kharidar1
                XrLabel1.Text = _titr
            End If

        End Set
    End Property

    Private Sub fi_BeforePrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Dim px As Integer
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
        ' MeasureString returns the size in the page unit chosen here, and px converts it to
        ' report units: 1.5 inches becomes 150 hundredths, and 40 millimetres becomes 400 tenths.
        If ReportUnit = DevExpress.XtraReports.UI.ReportUnit.HundredthsOfAnInch Then
            g.PageUnit = System.Drawing.GraphicsUnit.Inch
            px = 100
        Else
            g.PageUnit = System.Drawing.GraphicsUnit.Millimeter
            px = 10
        End If
        Dim MySize = g.MeasureString(CType(sender, DevExpress.XtraReports.UI.XRLabel).Text, CType(sender, DevExpress.XtraReports.UI.XRLabel).Font)

        CType(sender, DevExpress.XtraReports.UI.XRLabel).Width = Convert.ToInt32(MySize.Width * px)
        g.Dispose()
    End Sub

    Private Sub meghdar_BeforePrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles meghdar.BeforePrint
        Try
            ' If reading the column or formatting it fails, the label keeps the text it already
            ' had.
            meghdar.Text = format_number_ril3(GetCurrentColumnValue("meghdar"))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub m_joz_BeforePrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles m_joz.BeforePrint
        Try

            m_joz.Text = format_number_ril3(GetCurrentColumnValue("m2_joz"))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub jam_meghdar_BeforePrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles jam_meghdar.BeforePrint
        Try
            ' The text is the summary as already rendered. A total of 1200 equals its floor, so it
            ' is shown as 1,200 with no decimals. A total of 12.5 keeps the existing format, and
            ' non-numeric text throws into the empty Catch.
            If Convert.ToDouble(jam_meghdar.Text) = Math.Floor(Convert.ToDouble(jam_meghdar.Text)) Then
                jam_meghdar.Summary.FormatString = "{0:#,#}"
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub jam_joze_BeforePrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles jam_joze.BeforePrint
        Try

            If Convert.ToDouble(jam_joze.Text) = Math.Floor(Convert.ToDouble(jam_joze.Text)) Then
                jam_joze.Summary.FormatString = "{0:#,#}"
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub XrLabel12_PreviewMouseDown(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs) Handles XrLabel12.PreviewMouseDown
        virayesh_matn(Me, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

    Private Sub mandeh_PreviewDoubleClick(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs) Handles address.PreviewDoubleClick, bed_bes_ghabl.PreviewDoubleClick, daryaft_pardakht_emroz.PreviewDoubleClick, froshandeh_adres.PreviewDoubleClick, jam_horof.PreviewDoubleClick, kharidar.PreviewDoubleClick, mandeh.PreviewDoubleClick, matn.PreviewDoubleClick, name_sherkat.PreviewDoubleClick
        virayesh_matn(Me, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

End Class
