Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Editors.Validation
Imports Intek.PcPosLibrary.Members
Imports SabteAhvalLibrary
Imports System.Windows.Media.Animation
Imports System.Drawing
Partial Public Class marjoei_moshtari
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' One handler serves every toolbar image listed here, and the sender is forwarded unchanged. A
    ''' new toolbar image is not routed to Image_MouseDown_1 until its MouseDown is added to this
    ''' Handles list.
    ''' </summary>
    Private Sub toolbar_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles factor_jadid.MouseDown, avalin_factor.MouseDown, ghbli.MouseDown, badi.MouseDown, akharin_factor.MouseDown, delete_factor.MouseDown, bargasht_kharid.MouseDown, namayesh_motalebat.MouseDown, namayesh_motalebat_tala.MouseDown, namayesh_sorat_hesab.MouseDown, namayesh_sanad.MouseDown, namayesh_daryaft.MouseDown, namayesh_pardakht.MouseDown, image_print.MouseDown, image_excel.MouseDown, image_imail.MouseDown, image_refresh.MouseDown, image_frosh.MouseDown
        Image_MouseDown_1(sender, e)
    End Sub

    ''' <summary>
    ''' Raised when text typed into combokala matches no item. The event args are not forwarded, so
    ''' nothing here changes them.
    ''' </summary>
    Private Sub combokala_NewValue(sender As System.Windows.DependencyObject, e As DevExpress.Xpf.Editors.ProcessNewValueEventArgs) Handles combokala.ProcessNewValue
        combokala_ProcessNewValue()
    End Sub

    ' The seller box's selection changed: show that party's details.
    Private Sub namayesh_etelaat_ashkhas(sender As Object, e As System.Windows.RoutedEventArgs)
        ashkhas_SelectedIndexChanged()
    End Sub

    ' The item card opened by a double click on the grid is closed: this invoice comes back.
    Private Sub exit_kart_anbar(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub

    ' An invoice was picked in the list of return invoices: it is shown at once.
    Private Sub namayesh_faktor_entekhabi()
        faktor_moshakhas()
    End Sub

    ' The small arrows beside the purchase image: the previous and the next return invoice.
    Private Sub marjoei_btn_factor_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        faktor_ghabli()
    End Sub

    Private Sub marjoei_btn_factor_MouseDown_2(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        faktor_badi()
    End Sub

    ' The purchase image: the cursor goes to the item box, to enter the returned item.
    Private Sub marjoei_btn_kala_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        combokala.Focus()
    End Sub
End Class
