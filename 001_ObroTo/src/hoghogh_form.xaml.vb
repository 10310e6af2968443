' Click handlers for the payroll menu tiles: most handlers only construct an instance of another
' class and do nothing further with it. The personnel and centres handlers instead set up the new
' control and hand it to a new Win_Nemoneh as its user_control, so those two screens are hosted in
' a generic window.
Imports System.Data.SqlClient

Imports System.Windows.Markup
Imports System.Windows
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Docking
Partial Public Class hoghogh_form


    ''' <summary>
    ''' Only the constructor runs here, and the local reference is dropped when the handler returns.
    ''' </summary>
    Private Sub Tite_groh_Click(sender As System.Object, e As System.EventArgs) Handles Tite_groh.Click
        Dim ww As New tarif_groh

    End Sub

    Private Sub Tite_itemha_Click(sender As System.Object, e As System.EventArgs) Handles Tite_itemha.Click
        Dim ww As New item_hoghogh

    End Sub

    Private Sub Tite_personel_Click(sender As System.Object, e As System.EventArgs) Handles Tite_personel.Click
        Dim asda As New ashkhas_form()
        ' Before the control is handed to the window, this preselects the fourth entry of
        ' combo_noe_moshtari and sets eslah_name to a single space.
        asda.combo_noe_moshtari.SelectedIndex = 3
        asda.eslah_name = " "
        Dim w As New Win_Nemoneh
        w.user_control = asda
    End Sub

    Private Sub Tite_marakez_Click(sender As System.Object, e As System.EventArgs) Handles Tite_marakez.Click
        Dim asda As New tafzili_form()
        ' noe_tafzil is set before the assignment to user_control, so the value is already in
        ' place when the window receives the control.
        asda.noe_tafzil = 8

        Dim w As New Win_Nemoneh
        w.user_control = asda
    End Sub

    Private Sub Tite_zarib_bimeh_Click(sender As System.Object, e As System.EventArgs) Handles Tite_zarib_bimeh.Click
        Dim ww As New tarif_noe_bimeh

    End Sub

    Private Sub Tite_zarib_maliat_Click(sender As System.Object, e As System.EventArgs) Handles Tite_zarib_maliat.Click
        Dim ww As New tarif_noe_maliat

    End Sub

    Private Sub Tite_item_mashmol_ezafehkar_Click(sender As System.Object, e As System.EventArgs) Handles Tite_item_mashmol_ezafehkar.Click
        Dim aa As New itemhaye_ezafehkar

    End Sub

    Private Sub Tite_item_fix_Click(sender As System.Object, e As System.EventArgs) Handles Tite_item_fix.Click
        Dim aa As New itemhayeh_kamel

    End Sub

    Private Sub Tite_ahkam_Click(sender As System.Object, e As System.EventArgs) Handles Tite_ahkam.Click
        Dim aa As New ahkam_hoghogh
    End Sub

    Private Sub Tite_item_karkard_Click(sender As System.Object, e As System.EventArgs) Handles Tite_item_karkard.Click
        Dim aa As New karkard_mah

    End Sub

    Private Sub Tite_vam_Click(sender As System.Object, e As System.EventArgs) Handles Tite_vam.Click
        Dim aa As New vam
    End Sub

    Private Sub Tite_hoghogh_Click(sender As System.Object, e As System.EventArgs) Handles Tite_hoghogh.Click
        Dim aa As New hoghogh
    End Sub
End Class
