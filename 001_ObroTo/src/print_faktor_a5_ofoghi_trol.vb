Partial Public Class print_faktor_a5_ofoghi_trol

    ''' <summary>
    ''' Eight labels are wired, but the five handlers have identical bodies, so which handler a
    ''' label gets matters only once one of them is edited.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, which creates these labels. jam_horof, bed_bes_ghabl,
        ' mandeh and daryaft_pardakht_emroz share one double-click handler, so changing it changes
        ' all four.
        AddHandler Me.jam_horof.PreviewDoubleClick, AddressOf daryaft_pardakht_emroz_PreviewDoubleClick
        ' XrLabel1, tozihat and adres_kharidar each have their own handler, so changing one
        ' affects only that label.
        AddHandler Me.XrLabel1.PreviewDoubleClick, AddressOf XrLabel1_PreviewDoubleClick
        AddHandler Me.tozihat.PreviewDoubleClick, AddressOf tozihat_PreviewDoubleClick
        AddHandler Me.bed_bes_ghabl.PreviewDoubleClick, AddressOf daryaft_pardakht_emroz_PreviewDoubleClick
        AddHandler Me.mandeh.PreviewDoubleClick, AddressOf daryaft_pardakht_emroz_PreviewDoubleClick
        AddHandler Me.daryaft_pardakht_emroz.PreviewDoubleClick, AddressOf daryaft_pardakht_emroz_PreviewDoubleClick
        ' kharidar is routed to the handler named after XrLabel15, so edits there reach the
        ' kharidar label.
        AddHandler Me.kharidar.PreviewDoubleClick, AddressOf XrLabel15_PreviewDoubleClick
        AddHandler Me.adres_kharidar.PreviewDoubleClick, AddressOf adres_kharidar_PreviewDoubleClick
    End Sub

    ''' <summary>
    ''' Fires when the label is double-clicked in the report preview, and passes this report and the
    ''' clicked label to virayesh_matn.
    ''' </summary>
    Private Sub daryaft_pardakht_emroz_PreviewDoubleClick(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs)
        ' DirectCast throws InvalidCastException if this handler is ever attached to a control
        ' that is not an XRLabel.
        virayesh_matn(Me, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

    Private Sub XrLabel1_PreviewDoubleClick(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs)
        virayesh_matn(Me, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

    Private Sub tozihat_PreviewDoubleClick(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs)
        virayesh_matn(Me, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

    Private Sub XrLabel15_PreviewDoubleClick(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs)
        virayesh_matn(Me, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

    Private Sub adres_kharidar_PreviewDoubleClick(sender As Object, e As DevExpress.XtraReports.UI.PreviewMouseEventArgs)
        virayesh_matn(Me, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel))
    End Sub

End Class
