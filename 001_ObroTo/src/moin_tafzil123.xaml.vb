' Lists the journal rows of one fiscal year, joined to their account title and up to three
' detail-account names, and filters them to the account name passed to the constructor. A
' double-click copies the row's number and date into the shared accounting-document fields and
' sets wind_nemoneh_box.Text. F5 switches the grid between a read-only row mode and an editable
' cell mode with a check column. While that column is shown, double-clicks do nothing.
Imports ObroTo.takdata_execute_table

Public Class moin_tafzil123
    Private ReadOnly _moi_name As String
    Sub New(ByVal moi_name As String)

        ' The name is only stored here and is first used in the Loaded handler, where it becomes
        ' the grid filter.
        _moi_name = moi_name
        InitializeComponent()
        Me.Uid = "دفاتر حساب"
    End Sub
    Private ReadOnly ww As New Win_Nemoneh

    Private Sub moin_tafzil123_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Dim s = file_dll_read("daraei_daftar") 'خواندن فایل ام اس کیوال
        s = Replace(s, "sal_bayegani", sal_mali.ToString)
        Try
            ' LEFT OUTER JOINs keep journal rows whose account or detail ids have no match,
            ' leaving those names null. tafzil_hesab is joined three times under separate aliases,
            ' one per detail level. The constant 0 AS chek supplies the check column's values.
            ' shomareh_update is aliased to shomareh for the double-click handler.
            grid.ItemsSource = databasetable("SELECT 0 as chek, dbo.hesab_moi.moi_title AS moi, dbo.tafzil_hesab.name AS tafzil1, tafzil_hesab_1.name AS tafzil2, tafzil_hesab_2.name AS tafzil3, dbo.hesab_asnad_auto.tarikh, " _
                                             & " dbo.hesab_asnad_auto.shomareh_update AS shomareh, dbo.hesab_asnad_auto.sharh, dbo.hesab_asnad_auto.debit, dbo.hesab_asnad_auto.credit, dbo.hesab_asnad_auto.moi_id" _
                                             & " FROM   dbo.hesab_asnad_auto LEFT OUTER JOIN " _
                                             & " dbo.hesab_moi ON dbo.hesab_asnad_auto.moi_id = dbo.hesab_moi.id LEFT OUTER JOIN " _
                                             & " dbo.tafzil_hesab AS tafzil_hesab_2 ON dbo.hesab_asnad_auto.tafzil_3 = tafzil_hesab_2.id LEFT OUTER JOIN " _
                                             & " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.hesab_asnad_auto.tafzil_2 = tafzil_hesab_1.id LEFT OUTER JOIN  " _
                                             & " dbo.tafzil_hesab ON dbo.hesab_asnad_auto.tafzil_1 = dbo.tafzil_hesab.id " _
                                             & " WHERE (dbo.hesab_asnad_auto.bayegani = N'" & sal_mali & "')")
            ' Single quotes are doubled so a name such as a'b becomes moi='a''b' and stays one
            ' literal inside the filter expression.
            grid.FilterString = "moi='" & Replace(_moi_name, "'", "''") & "'"

        Catch ex As Exception

        End Try
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' In check mode the double-click is left for editing and does not set the document
            ' fields.
            If fild_chek.Visible Then Exit Sub
            Dim shomar = CType(grid.CurrentItem, DataRowView)("shomareh").ToString()
            Dim tar = sal_mali.ToString + "/" + CType(grid.CurrentItem, DataRowView)("tarikh").ToString
            shomareh_sanad_hesabdari = shomar
            tarikh_sanad_hesabdari = tar
            wind_nemoneh_box.Text = "اسناد حسابداری"
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "debit" Or e.Column.FieldName = "credit" Then e.DisplayText = format_ril(e.Value)
    End Sub


    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' The title is the Uid set in the constructor.
        printgrid(grid, Uid, " ریز حسابهای تفصیل")
    End Sub

    Private Sub image_kol_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_kol.MouseDown

        ' An empty filter shows all accounts' rows for the fiscal year and undoes the filter
        ' applied at load.
        grid.FilterString = ""

    End Sub


    Private Sub moin_tafzil123_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' PreviewKeyDown sees F5 before the focused grid does. Setting Handled stops the key from
        ' going any further.
        If e.Key = Key.F5 Then ' تغییر نمایش عنوان

            ' Column visibility and editing are toggled together. Cell navigation lets the check
            ' cells take focus, while row navigation restores whole-row selection.
            fild_chek.Visible = Not fild_chek.Visible : view.AllowEditing = fild_chek.Visible
            If fild_chek.Visible = True Then view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
            If fild_chek.Visible = False Then view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Row
            e.Handled = True
        End If
    End Sub
End Class
