' Handles three tile clicks on the form, each building a new object; one passes an amval_ghabz
' with noe_daraei set to 1 into a Win_Nemoneh.
Imports System.Windows.Controls
Imports DevExpress.Xpf.LayoutControl


Public Class amval_form

    Private Sub Tite_vrod_daraei_Click(sender As Object, e As System.EventArgs) Handles Tite_vrod_daraei.Click
        ' The initializer sets noe_daraei to 1 before this instance is assigned to user_control
        ' below.
        Dim user_Account As New amval_ghabz With {.noe_daraei = 1}
        Dim n As New Win_Nemoneh With {.user_control = user_Account}
    End Sub

    Private Sub Tite_amval_nerkh_Click(sender As Object, e As System.EventArgs) Handles Tite_amval_nerkh.Click
        Dim t As New amval_nerkh_estehlak
    End Sub

    Private Sub Tite_amval_Click(sender As Object, e As System.EventArgs) Handles Tite_amval.Click
        Dim am As New amval
    End Sub

End Class
