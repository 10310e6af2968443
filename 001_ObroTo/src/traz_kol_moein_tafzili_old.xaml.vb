' Shows three linked grids filled from the database functions traz_kol, traz_moein and
' traz_tafzili. The two date pickers and two radio groups drive the query for grid. Selecting a
' row in grid fills grid2, and selecting a row in grid2 fills grid3. Each query string is kept in
' a field so the matching print button can rerun it into a report. A double-click on grid3 or a
' press on grid_titl swaps in another view and saves the old content in my_Content, and an exit
' handler puts it back.
Imports System.Data
Imports System.Windows
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI

Public Class traz_kol_moein_tafzili_old

    '***********
    Dim start As Boolean
    '***********
    Dim my_Content As Object
    '************
    Private Const VK_TAB As Byte = 9
    '**********************************
    Dim sql_str_kol As String
    '********************************
    Dim sql_str_moein As String
    '********************************
    Dim sql_str_tafzili As String
    '**********************
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "تراز ماهیانه حساب ها"

    End Sub
    Private Sub traz_kol_moein_tafzili_old_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        Try
            ' If either helper throws, both pickers fall back to bounds built from sal_mali. That
            ' can replace an end date that was already set.
            tarikh_persianDatePicker.Text = payansal_mali()
            tarikh_az.Text = shoroesal_mali()
            
        Catch ex As Exception
            tarikh_persianDatePicker.Text = sal_mali & "/12/29"
            tarikh_az.Text = sal_mali & "/01/01"
        End Try

        start = True
        grid.Focus()
    End Sub
    Private Sub grid3_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid3.MouseDoubleClick

        ' Saved before the swap so exit_daftar can restore it.
        my_Content = Me.Content

        ' Reads the current rows of grid3 and grid2 into shared names before the new view is
        ' built, so both grids need a current row.
        name_hesab_daftar = CType(grid3.CurrentItem, DataRowView)("tafzil_1_name").ToString
        name_hesab_moein = CType(grid2.CurrentItem, DataRowView)("moi_title").ToString
        '******************
        Dim davardi As New dafdar_tafzil
        ' The view is swapped only when dasrasi_user_form_loaded returns True for the new view's
        ' Uid. Otherwise the content stays as it is.
        If dasrasi_user_form_loaded(davardi.Uid) = True Then


            ' The parameterless exit_daftar is attached through relaxed delegate conversion.
            AddHandler davardi.image_exit.MouseDown, AddressOf exit_daftar
            Me.Content = davardi

        End If
    End Sub
    Private Sub exit_daftar()

        Me.Content = my_Content

    End Sub
    
    Private Sub StackPanel_vrod_data_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles StackPanel_vrod_data.PreviewKeyDown
        If e.Key = Key.Enter Then
            ' Sends a Tab key-down (flag 0) and then a key-up (flag 2), so Enter moves focus to
            ' the next control in the panel.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Handles both pickers and is also called directly with Nothing arguments by the radio
    ''' handlers. grid2 and grid3 are cleared because their rows came from the old grid selection.
    ''' </summary>
    Private Sub tarikh_persianDatePicker_SelectedDateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles tarikh_az.SelectedDateChanged, tarikh_persianDatePicker.SelectedDateChanged
        grid2.ItemsSource = Nothing
        grid3.ItemsSource = Nothing
        '*****
        Dim k_g_d As Integer = 0
        If radio_gardesh_doreh.IsChecked = True Then
            k_g_d = 1
        End If
        ' Single quotes in the dates are doubled to keep them inside the literals. For dates A and
        ' B with radio_gardesh_doreh checked, this builds SELECT * FROM dbo.traz_kol('A','B',1)
        ' order by kod_kol.
        sql_str_kol = "SELECT  *  FROM  dbo.traz_kol('" & tarikh_az.Text.Replace("'", "''") & "','" & tarikh_persianDatePicker.Text.Replace("'", "''") & "'," & k_g_d & ")  order by kod_kol "
        grid.ItemsSource = databasetable(sql_str_kol).DefaultView

    End Sub
    Private Sub grid_SelectedItemChanged1(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Dim k_g_d As Integer = 0
        If radio_gardesh_doreh.IsChecked = True Then
            k_g_d = 1
        End If
        Try
            ' If there is no current row or the code is not an integer, the exception is swallowed
            ' and grid2 keeps its previous source.
            Dim kod_kol As Integer = Convert.ToInt32(CType(grid.CurrentItem, DataRowView)("kod_kol").ToString)
            ' When radio_kol_hesab is checked, the function receives 0 instead of the selected
            ' code.
            If radio_kol_hesab.IsChecked = True Then kod_kol = 0
            sql_str_moein = "SELECT  *  FROM  dbo.traz_moein(" & kod_kol & ",'" & tarikh_az.Text.Replace("'", "''") & "','" & tarikh_persianDatePicker.Text.Replace("'", "''") & "'," & k_g_d & ") order by moi_id  "
            grid2.ItemsSource = databasetable(sql_str_moein).DefaultView
        Catch ex As Exception

        End Try
       
    End Sub

    Private Sub grid2_SelectedItemChanged1(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid2.SelectedItemChanged
        Dim k_g_d As Integer = 0
        If radio_gardesh_doreh.IsChecked = True Then
            k_g_d = 1
        End If
        Try
            ' Same pattern as the grid handler, but it passes moi_id from grid2 to traz_tafzili,
            ' reusing the variable name kod_kol.
            Dim kod_kol As Integer = Convert.ToInt32(CType(grid2.CurrentItem, DataRowView)("moi_id").ToString)
            If radio_kol_hesab.IsChecked = True Then kod_kol = 0
            sql_str_tafzili = "SELECT  *  FROM  dbo.traz_tafzili(" & kod_kol & ",'" & tarikh_az.Text.Replace("'", "''") & "','" & tarikh_persianDatePicker.Text.Replace("'", "''") & "'," & k_g_d & ")  order by moi_id,kod_tafzili   "
            grid3.ItemsSource = databasetable(sql_str_tafzili).DefaultView
        Catch ex As Exception

        End Try

    End Sub

    Private Sub radio_kol_doreh_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_kol_doreh.Checked, radio_gardesh_doreh.Checked
        ' The Checked events can fire while the XAML is loading, so the handler returns before the
        ' grids and pickers are ready.
        If Me.IsInitialized = False Then
            Return
        End If
        '**************
        grid2.ItemsSource = Nothing
        grid3.ItemsSource = Nothing
       
        ' Rebuilds grid with the new option, using the same path as a date change.
        tarikh_persianDatePicker_SelectedDateChanged(Nothing, Nothing)
        '******************
    End Sub

    Private Sub radio_entekhab_hesab_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_kol_hesab.Checked, radio_entekhab_hesab.Checked
        If Me.IsInitialized = False Then
            Return
        End If
        '**************
        grid2.ItemsSource = Nothing
        grid3.ItemsSource = Nothing
        '******************
        tarikh_persianDatePicker_SelectedDateChanged(Nothing, Nothing)
        '******************
    End Sub

    Private Sub button_chap_kol_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_chap_kol.Click
        Dim xReport As New print_traz_kol
        xReport.XrLabel17.Text = tarikh_roz
        xReport.tarikh.Text = tarikh_persianDatePicker.Text
        '**************
        xReport.sherkat.Text = name_sherkat
        '****************
        xReport.DataSource = takdata_execute_table.databasetable(sql_str_kol)

        Using tool As ReportPrintTool = New ReportPrintTool(xReport)
            ' Scales the printout to one page wide.
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            tool.ShowRibbonPreviewDialog()
        End Using
        '******************
    End Sub

    Private Sub button_chap_moein_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_chap_moein.Click
        Dim xReport As New print_traz_moein
        xReport.XrLabel17.Text = tarikh_roz
        xReport.tarikh.Text = tarikh_persianDatePicker.Text
        '**************
        xReport.sherkat.Text = name_sherkat
        '****************
        xReport.DataSource = takdata_execute_table.databasetable(sql_str_moein)

        Using tool As ReportPrintTool = New ReportPrintTool(xReport)
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            tool.ShowRibbonPreviewDialog()
        End Using

    End Sub

    Private Sub button_chap_taftiz_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_chap_taftiz.Click
        Dim xReport As New print_traz_tafzili
        xReport.XrLabel17.Text = tarikh_roz
        xReport.tarikh.Text = tarikh_persianDatePicker.Text
        '**************
        xReport.sherkat.Text = name_sherkat
        '****************
        xReport.DataSource = takdata_execute_table.databasetable(sql_str_tafzili)

        Using tool As ReportPrintTool = New ReportPrintTool(xReport)
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            tool.ShowRibbonPreviewDialog()
        End Using

    End Sub

    Private Sub grid_titl_PreviewMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid_titl.PreviewMouseDown
        ' A fresh view is built on each press, and namayesh_menu_asli restores the saved content
        ' when its image_exit is pressed.
        Dim davardi As New traz_kol_moein_tafzili
        AddHandler davardi.image_exit.MouseDown, AddressOf namayesh_menu_asli

        my_Content = Me.Content

        Me.Content = davardi
    End Sub

    Private Sub namayesh_menu_asli()


        Me.Content = Nothing
        Me.Content = my_Content

    End Sub

End Class
