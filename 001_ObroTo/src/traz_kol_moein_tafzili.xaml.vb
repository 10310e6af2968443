' Shows a three-level drill-down report in three DevExpress grids. Picking a date fills grid,
' selecting a row there fills grid2, and selecting a row in grid2 fills grid3. Each level queries
' a database table-valued function with the fiscal-year start, the chosen date and a 0/1 flag
' taken from the period radio buttons. The last SQL built for each level is kept in a field so the
' print buttons rerun that same query. Double-clicking a grid3 row or pressing the title swaps
' Content for another view, saving the current Content in my_Content so an exit handler can
' restore it.
Imports System.Windows.Input
Imports DevExpress.XtraReports.UI

Public Class traz_kol_moein_tafzili

    Dim start As Boolean
    ''' <summary>
    ''' Holds the Content replaced by a swapped-in view; both swap paths share it, so only the most
    ''' recent swap can be undone.
    ''' </summary>
    Dim my_Content As Object
    Private Const VK_TAB As Byte = &H9

    ''' <summary>
    ''' Stay Nothing until their level has been queried; the print buttons read them as they are.
    ''' </summary>
    Dim sql_str_kol, sql_str_moein, sql_str_tafzili As String


    Public Sub New()

        InitializeComponent()
        Me.Uid = "تراز ماهیانه حساب ها"

    End Sub

    Private Sub traz_kol_moein_tafzili_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        tarikh_persianDatePicker.Text = payansal_mali()
        start = True
        grid.Focus()
    End Sub

    Private Sub grid3_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid3.MouseDoubleClick

        my_Content = Content

        name_hesab_daftar = CType(grid3.CurrentItem, System.Data.DataRowView).Item("tafzil_1_name").ToString
        Dim frm_daftar = New dafdar_tafzil
        ' When the access check fails, the handler returns and the view is not swapped in.
        If dasrasi_user_form_loaded(frm_daftar.Uid) = False Then
            Exit Sub
        End If
        ' Pressing the daftar view's exit image restores the saved Content through exit_daftar.
        AddHandler frm_daftar.image_exit.MouseDown, AddressOf exit_daftar

        Me.Content = frm_daftar
    End Sub

    Sub exit_daftar()
        Content = my_Content
    End Sub

    Private Sub StackPanel_vrod_data_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles StackPanel_vrod_data.PreviewKeyDown
        ' Enter is turned into a Tab press (flag 0 is key down, flag 2 is key up), so focus moves
        ' to the next input field.
        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub tarikh_persianDatePicker_SelectedDateChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles tarikh_persianDatePicker.SelectedDateChanged
        ' The lower grids are cleared because their rows came from the previous top-level query.
        grid2.ItemsSource = Nothing
        grid3.ItemsSource = Nothing
        Dim tedad_rooz As Integer = 0

        If radio_gardesh_doreh.IsChecked Then
            tedad_rooz = 1
        End If


        ' sql_matn doubles each single quote in the date text so it cannot end the SQL literal
        ' early.
        sql_str_kol = "SELECT  *  FROM  dbo.traz_kol('" & sql_matn(shoroesal_mali()) & "','" & sql_matn(tarikh_persianDatePicker.Text) & "'," & tedad_rooz & ")  order by kod_kol "

        grid.ItemsSource = databasetable(sql_str_kol).DefaultView
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        ' Collapses the first level and expands the other two, whatever their current states.
        nav_kol.IsExpanded = False
        nav_moein.IsExpanded = True
        nav_tafzil.IsExpanded = True
    End Sub

    Private Sub grid_SelectedItemChanged1(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Dim tedad_rooz As Integer = 0
        If radio_gardesh_doreh.IsChecked Then
            tedad_rooz = 1
        End If


        ' Errors are swallowed, for example when there is no current row or kod_kol is not
        ' numeric, so grid2 keeps its previous rows.
        Try
            Dim kol As Integer = Convert.ToInt32(CType(grid.CurrentItem, System.Data.DataRowView).Item("kod_kol").ToString)
            If radio_kol_hesab.IsChecked Then
                ' With radio_kol_hesab checked, 0 is passed in place of the selected row's code.
                kol = 0
            End If
            sql_str_moein = "SELECT  *  FROM  dbo.traz_moein(" & kol & ",'" & sql_matn(shoroesal_mali()) & "','" & sql_matn(tarikh_persianDatePicker.Text) & "'," & tedad_rooz & ") order by moi_id  "
            grid2.ItemsSource = databasetable(sql_str_moein).DefaultView
        Catch ex As Exception
        End Try
    End Sub


    Private Sub grid2_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid2.MouseDoubleClick
        nav_kol.IsExpanded = True
    End Sub

    Private Sub grid2_SelectedItemChanged1(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid2.SelectedItemChanged
        Dim tedad_rooz As Integer = 0
        If radio_gardesh_doreh.IsChecked Then
            tedad_rooz = 1
        End If


        ' As with grid, a missing row or a non-numeric moi_id leaves grid3 unchanged, and
        ' radio_kol_hesab forces 0.
        Try
            Dim moein As Integer = Convert.ToInt32(CType(grid2.CurrentItem, System.Data.DataRowView).Item("moi_id").ToString)
            If radio_kol_hesab.IsChecked Then
                moein = 0
            End If
            sql_str_tafzili = "SELECT  *  FROM  dbo.traz_tafzili(" & moein & ",'" & sql_matn(shoroesal_mali()) & "','" & sql_matn(tarikh_persianDatePicker.Text) & "'," & tedad_rooz & ")  order by moi_id,kod_tafzili   "
            grid3.ItemsSource = databasetable(sql_str_tafzili).DefaultView
        Catch ex As Exception
        End Try
    End Sub

    Private Sub radio_kol_doreh_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles radio_kol_doreh.Checked, radio_gardesh_doreh.Checked
        ' Checked can fire while the XAML is still loading, before the grids exist, so the handler
        ' does nothing until initialization ends.
        If IsInitialized = False Then Exit Sub
        grid2.ItemsSource = Nothing
        grid3.ItemsSource = Nothing
        ' The date handler ignores its arguments, so passing Nothing reruns the top-level query
        ' with the new flag.
        tarikh_persianDatePicker_SelectedDateChanged(Nothing, Nothing)
    End Sub

    Private Sub radio_entekhab_hesab_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles radio_entekhab_hesab.Checked, radio_kol_hesab.Checked
        If IsInitialized = False Then Exit Sub
        grid2.ItemsSource = Nothing
        grid3.ItemsSource = Nothing
        ' A scope change also reruns only the top level; the lower levels reload from the next
        ' selection.
        tarikh_persianDatePicker_SelectedDateChanged(Nothing, Nothing)
    End Sub


    Private Sub button_chap_kol_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_chap_kol.Click

        Dim prt As New print_traz_kol
        prt.XrLabel17.Text = tarikh_roz
        prt.tarikh.Text = tarikh_persianDatePicker.Text
        prt.sherkat.Text = name_sherkat
        ' Reruns the stored query, so the printout holds fresh data for the same date and flag as
        ' the grid.
        prt.DataSource = databasetable(sql_str_kol)
        Dim Report As XtraReport = prt
        ' Using disposes the print tool once the modal preview is closed.
        Using printtool As New ReportPrintTool(Report)
            ' Fits the report to one page width; the third-level print does not set this.
            printtool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            printtool.ShowRibbonPreviewDialog()
        End Using
    End Sub

    Private Sub button_chap_moein_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_chap_moein.Click


        Dim prt As New print_traz_moein
        prt.XrLabel17.Text = tarikh_roz
        prt.tarikh.Text = tarikh_persianDatePicker.Text
        prt.sherkat.Text = name_sherkat
        prt.DataSource = databasetable(sql_str_moein)
        Dim Report As XtraReport = prt
        Using printtool As New ReportPrintTool(Report)
            printtool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            printtool.ShowRibbonPreviewDialog()
        End Using
    End Sub

    Private Sub button_chap_taftiz_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_chap_taftiz.Click

        Dim prt As New print_traz_tafzili
        prt.XrLabel17.Text = tarikh_roz
        prt.tarikh.Text = tarikh_persianDatePicker.Text
        prt.sherkat.Text = name_sherkat
        prt.DataSource = databasetable(sql_str_tafzili)
        Dim Report As XtraReport = prt
        Using printtool As New ReportPrintTool(Report)
            printtool.ShowRibbonPreviewDialog()
        End Using
    End Sub

    Private Sub nav_kol_Click(sender As Object, e As System.EventArgs) Handles nav_kol.Click
        ' Each press flips the expander's current state.
        nav_kol.IsExpanded = Not nav_kol.IsExpanded
    End Sub

    Private Sub nav_moein_Click(sender As Object, e As System.EventArgs) Handles nav_moein.Click
        nav_moein.IsExpanded = Not nav_moein.IsExpanded
    End Sub

    Private Sub nav_tafzil_Click(sender As Object, e As System.EventArgs) Handles nav_tafzil.Click
        nav_tafzil.IsExpanded = Not nav_tafzil.IsExpanded
    End Sub

    Private Sub grid_titl_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid_titl.PreviewMouseDown
        ' The older view is shown without the access check used for the daftar view.
        Dim frm_old As New traz_kol_moein_tafzili_old
        AddHandler frm_old.image_exit.MouseDown, AddressOf namayesh_menu_asli
        my_Content = Content
        Content = frm_old
    End Sub

    Private Sub namayesh_menu_asli()
        ' The swapped-in view is cleared before the saved Content is put back.
        Content = Nothing
        Content = my_Content
    End Sub

    ''' <summary>
    ''' Nothing becomes an empty string, and each single quote is doubled, so "a'b" becomes "a''b".
    ''' </summary>
    Private Shared Function sql_matn(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        Return value.Replace("'", "''")
    End Function


End Class
