Partial Public Class sharik_gozaresh_kol
    Inherits UserControl

    Public Sub New()

        ' This call is required by the InitializeComponent method.
        InitializeComponent()
         
        Me.Uid = "قرارداد های شرکاء"

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub sharik_gozaresh_kol_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Dim str As String
        ' abs keeps partners with a negative share (a loss of -500 still shows) and drops only
        ' those whose share is exactly zero.
        str = "SELECT name ,shomareh,sharh_jadval,sahm_sood  FROM _sood_zian where abs(sahm_sood)>0 "
        grid.ItemsSource = takdata_execute_table.databasetable(str).DefaultView
    End Sub
End Class
