Partial Public Class sharik_gozaresh_sarmayeh_kol
    Inherits UserControl

    Public Sub New()

        ' This call is required by the InitializeComponent method.
        InitializeComponent()
         
        Me.Uid = "قرارداد های شرکاء"

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub sharik_gozaresh_sarmayeh_kol_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded

        Dim str As String = "SELECT  tafzil_1, tafzil_1_name, gardesh_sarmayeh_kol, mian_sarmayeh_doreh FROM dbo._gardesh_sarmayeh_kol"

        grid.ItemsSource = takdata_execute_table.databasetable(str).DefaultView
    End Sub



End Class
