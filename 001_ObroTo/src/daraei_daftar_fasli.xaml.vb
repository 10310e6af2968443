' Shows a quarterly report for the fiscal year in a grid, with one entry per quarter in
' combo_fasl. On load, the current month selects its quarter. Each selection change runs namayesh,
' which turns the quarter into three month ids, fills them into a stored query template and
' reloads the grid. A double-click copies the row's number and full date into shared purchase,
' sale or accounting-document variables, chosen by the row's noe value, and names that kind in
' wind_nemoneh_box.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid

Class daraei_daftar_fasli

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "سند حسابداری"
    End Sub

    Private Sub daraei_daftar_fasli_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The last five characters of the date are "mm/dd", so Left 2 gives the month. Text that
        ' is not numeric makes CType throw.
        Dim mah_num As Integer = CType(Left(Right(tarikh_roz_sal(), 5), 2), Integer)
        Dim fasli As Integer = 0
        ' Month 8 fails the first two tests, passes "> 6 And < 10" and gives quarter index 2. A
        ' month outside 1–12 keeps index 0.
        If mah_num > 0 And mah_num < 4 Then
            fasli = 0
        End If
        If mah_num > 3 And mah_num < 7 Then
            fasli = 1
        End If
        If mah_num > 6 And mah_num < 10 Then
            fasli = 2
        End If
        If mah_num > 9 And mah_num < 13 Then
            fasli = 3
        End If
        combo_fasl.SelectedIndex = fasli
    End Sub

    Private Sub namayesh()
        Dim mah1 As String = ""
        Dim mah2 As String = ""
        Dim mah3 As String = ""
        ' An index outside 0–3 leaves all three ids empty, so the template gets blank months.
        If combo_fasl.SelectedIndex = 0 Then
            mah1 = "01"
            mah2 = "02"
            mah3 = "03"
        End If
        If combo_fasl.SelectedIndex = 1 Then
            mah1 = "04"
            mah2 = "05"
            mah3 = "06"
        End If
        If combo_fasl.SelectedIndex = 2 Then
            mah1 = "07"
            mah2 = "08"
            mah3 = "09"
        End If
        If combo_fasl.SelectedIndex = 3 Then
            mah1 = "10"
            mah2 = "11"
            mah3 = "12"
        End If
        Dim sqll As String = file_dll_read("daraei_gozaresh_fasli")
        sqll = Replace(sqll, "salmali", sal_mali.ToString)
        sqll = Replace(sqll, "mah1", mah1)
        sqll = Replace(sqll, "mah2", mah2)
        sqll = Replace(sqll, "mah3", mah3)
        Try
            ' On failure the grid keeps its previous rows and only the message is shown.
            grid.ItemsSource = takdata_execute_table.databasetable(sqll)
        Catch ex As Exception
            Call module_payamha.payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Dim noe As Integer
        Dim shomareh As String
        Dim tarikh As String
        Try
            noe = CType(DirectCast(grid.CurrentItem, DataRowView)("noe"), Integer)
            shomareh = DirectCast(grid.CurrentItem, DataRowView)("shomareh").ToString
            ' The row's tarikh has no year, so the fiscal year and "/" are put in front of it.
            tarikh = sal_mali.ToString & "/" & DirectCast(grid.CurrentItem, DataRowView)("tarikh").ToString
            If noe = 1 Then
                ' A purchase row is used only when noe_hesabdari is 0; otherwise a double-click on
                ' it changes nothing.
                If noe_hesabdari = 0 Then
                    shomareh_factor_kharid = shomareh
                    tarikh_factor_kharid = tarikh
                    wind_nemoneh_box.Text = "خرید"
                End If
            End If
            If noe = 2 Then
                shomareh_factor_frosh = shomareh
                tarikh_factor_frosh = tarikh
                wind_nemoneh_box.Text = "فروش"
            End If
            If noe = 3 Then
                shomareh_sanad_hesabdari = shomareh
                tarikh_sanad_hesabdari = tarikh
                wind_nemoneh_box.Text = "اسناد حسابداری"
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As CustomColumnDisplayTextEventArgs)
        ' Only these six amount columns get number formatting. Every other column keeps its
        ' default text.
        If e.Column.FieldName = "kharid" Or e.Column.FieldName = "hazineh" Or e.Column.FieldName = "frosh" Or e.Column.FieldName = "daraei" Or e.Column.FieldName = "maliat_kharid" Or e.Column.FieldName = "maliat_frosh" Then
            e.DisplayText = format_number(CDbl(e.Value))
        End If
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        Call model_print_grid.printgrid(grid, " گزارش فصلی اظهارنامه ", combo_fasl.Text)
    End Sub

    Private Sub combo_fasl_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles combo_fasl.SelectionChanged
        Call namayesh()
    End Sub
End Class
