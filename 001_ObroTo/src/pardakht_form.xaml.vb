' When the grid's selected row changes, this copies the row's fields into the entry controls and
' opens the tab that matches the row's noe_pardakht value. Each branch also sets name_hesab_daftar
' from a combo's text, so that field always follows the current row.
Imports System.Data.SqlClient

Partial Public Class pardakht_form
    Inherits System.Windows.Controls.UserControl

    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        ' Selection events raised before the control finishes initializing are ignored.
        If Not Me.IsInitialized Then Exit Sub

        ' An empty grid has no current row to read.
        If grid.VisibleRowCount = 0 Then Exit Sub

        ' Any failure, such as a DBNull field or a bad cast, ends the method silently. Controls
        ' already filled keep their new values.
        Try


            noe_poup1.kod_select = CType(grid.CurrentItem, DataRowView).Item("noe_ashkhas")

            ' The value picks the tab: 1 opens tab 0, 2 or 6 opens tab 1, 3 opens 2, 4 opens 3,
            ' and anything above 100 opens 4. For example, 6 fills the same check fields as 2. Any
            ' other value updates only noe_poup1 and sabt.
            Dim noe = CType(grid.CurrentItem, DataRowView).Item("noe_pardakht")

            sabt.ischecked = CType(grid.CurrentItem, DataRowView).Item("sabt")

            If noe = 1 Then
                combo_daryaftkonandeh1.Text = CType(grid.CurrentItem, DataRowView).Item("name_daryaftkonandeh")
                name_hesab_daftar = combo_daryaftkonandeh1.Text
                ril1.Text = CType(grid.CurrentItem, DataRowView).Item("mablagh").ToString
                group_vorod_1.SelectedTabIndex = 0

            End If
            If noe = 2 Or noe = 6 Then
                combo_daryaftkonandeh1.Text = CType(grid.CurrentItem, DataRowView).Item("name_daryaftkonandeh")
                combo_pardakhtkonandeh2.SelectedValue = CType(grid.CurrentItem, DataRowView).Item("kod_pardakht_konandeh")
                ' SelectedValue is set first, so the text read here is the chosen payer's display
                ' text.
                name_hesab_daftar = combo_pardakhtkonandeh2.Text
                tarikhchek.text = CType(grid.CurrentItem, DataRowView).Item("tarikh_chek")
                sh_chek.Text = CType(grid.CurrentItem, DataRowView).Item("shomareh_chek")
                ril2.Text = CType(grid.CurrentItem, DataRowView).Item("mablagh").ToString
                group_vorod_1.SelectedTabIndex = 1

            End If
            If noe = 3 Then
                combo_daryaftkonandeh1.Text = CType(grid.CurrentItem, DataRowView).Item("name_daryaftkonandeh")
                combo_pardakhtkonandeh3.SelectedValue = CType(grid.CurrentItem, DataRowView).Item("kod_pardakht_konandeh")
                name_hesab_daftar = combo_pardakhtkonandeh3.Text
                sh_chek3.Text = CType(grid.CurrentItem, DataRowView).Item("shomareh_chek")
                ril3.Text = CType(grid.CurrentItem, DataRowView).Item("mablagh").ToString
                group_vorod_1.SelectedTabIndex = 2

            End If
            ' Type 4 fills only the recipient name; no amount is shown.
            If noe = 4 Then
                combo_daryaftkonandeh1.Text = CType(grid.CurrentItem, DataRowView).Item("name_daryaftkonandeh")
                name_hesab_daftar = combo_daryaftkonandeh1.Text
                group_vorod_1.SelectedTabIndex = 3

            End If
            If noe > 100 Then
                combo_daryaftkonandeh1.Text = CType(grid.CurrentItem, DataRowView).Item("name_daryaftkonandeh")
                name_hesab_daftar = combo_daryaftkonandeh1.Text
                group_vorod_1.SelectedTabIndex = 4

            End If

        Catch ex As Exception

        End Try
    End Sub

End Class
