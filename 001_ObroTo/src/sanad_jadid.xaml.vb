' Shows one accounting document (sanad) in a grid, picked by the number in shomareh and the date
' in tarikh_persianDatePicker, and lets the user step through the numbers listed in
' combo__shomareh. Every way of moving (the image buttons, the Ctrl key shortcuts, the first and
' last actions) changes the combo's SelectedIndex and then calls combo__shomareh_SelectionChanged,
' which copies the value into shomareh and calls namayesh_factor. namayesh_factor reloads through
' grid_update only when the date and number pair has changed. The control shares state with the
' rest of the program through module variables: it reads the pending document number and date, and
' it writes factor numbers, dates and account names before setting wind_nemoneh_box.Text.
Imports ObroTo.takdata_execute_table
Imports ObroTo.Module_dadeha
Imports System.Windows.Input
Imports System.Windows.Media.Effects
Imports System.Data
Imports Microsoft.Windows.Controls
Imports System.Windows.Media.Animation
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls


Class sanad_jadid
    Inherits System.Windows.Controls.UserControl
    ''' <summary>
    ''' Stays True only when Loaded finds a pending document number to open; otherwise it is set to
    ''' False.
    ''' </summary>
    Dim start As Boolean = True
    Private Const VK_TAB As Byte = &H9
    Private ReadOnly combo_not_chage As Boolean
    Private ReadOnly _Content As Object
    Private old_key As Key
    ''' <summary>
    ''' Toggled between 0 and 1 by clicking label_shomareh.
    ''' </summary>
    Dim eslah_ejbari As Integer = 0
    ''' <summary>
    ''' Date text followed by number text of the last load attempt, used by namayesh_factor to skip
    ''' repeated loads.
    ''' </summary>
    Dim tarikh_shomareh_old As String
    Sub New()
        InitializeComponent()
        Me.Uid = "اسناد حسابداری"
    End Sub

#Region "ناوبری  بین ردیف های اسناد حسابداری"
    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        shomareh.Focus()
        ' The number list is filled before any document is shown, so the navigation methods have
        ' indexes to work with.
        combo__shomareh.ItemsSource = databasetable(" select * from dbo.shomareh_asnad_hesabdari(1) ").DefaultView
        ' A VB string comparison against "" is true for any non-empty value, so a number left by
        ' another screen is opened directly.
        If shomareh_sanad_hesabdari > "" Then
            faktor_moshakhas()
        Else
            start = False
        End If

    End Sub

    ''' <summary>
    ''' The clicked image loses its effect, and its Name then chooses previous, next, first or last.
    ''' </summary>
    Private Sub Image_MouseDown_1(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        DirectCast(e.Source, Image).Effect = Nothing
        If DirectCast(e.Source, Image).Name.ToString = "ghbli" Then
            faktor_ghabli()
        End If
        If DirectCast(e.Source, Image).Name.ToString = "badi" Then
            faktor_badi()
        End If
        If DirectCast(e.Source, Image).Name.ToString = "avalin__sanad" Then
            avalin_faktor()
        End If
        If DirectCast(e.Source, Image).Name.ToString = "akharin__sanad" Then
            akharin_faktor()
        End If
    End Sub

    Private Sub image_excel_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles image_excel.MouseDown
        model_print_grid.printgrid(grid, Me.Uid, " سند شماره  " & shomareh.Text & " تاریخ " & tarikh_persianDatePicker.Text)
    End Sub

    Private Sub image_print_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles image_print.MouseDown

        Try
            Dim report As New print_sanad
            ' Number and date are added as constant columns and sharh is trimmed into sharh_jadid
            ' for the report; single quotes are doubled so each value stays inside its SQL
            ' literal.
            report.DataSource = takdata_execute_table.databasetable("select  '" & shomareh.Text.Replace("'", "''") & _
                                                                    "' as shomareh,'" & tarikh_persianDatePicker.Text.Replace("'", "''") & _
                                                                    "' as tarikh , rtrim(ltrim(sharh)) as sharh_jadid, * from dbo.sanad_jadid('" & shomareh.Text.Replace("'", "''") & _
                                                                    "','" & tarikh_persianDatePicker.Text.Replace("'", "''") & "')")
            report.name_sherkat.Text = name_sherkat.ToString
            Using printTool As New ReportPrintTool(report)

                With printTool.PrintingSystem.Document

                    ' Scales the printed document so its width fits one page.
                    .AutoFitToPagesWidth = 1
                End With
                printTool.ShowRibbonPreviewDialog()
            End Using

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub Image_MouseDown_2(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        ' Filters the grid by the typed number and the fiscal year in sal_mali, not by date.
        grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.vouch_filter_for_asnad('" & shomareh.Text.Replace("'", "''") & "','" & sal_mali & "')")
    End Sub

    Private Sub combo__shomareh_SelectionChanged()
        If combo__shomareh.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' With more than one item, an empty value or the combo_not_chage flag stops the load; with
        ' a single item, that item is always loaded.
        If combo__shomareh.Items.Count > 1 And (combo__shomareh.SelectedValue.ToString = "" Or combo_not_chage) Then

            Exit Sub
        End If
        shomareh.Text = combo__shomareh.SelectedValue.ToString
        namayesh_factor()

    End Sub
    Private Sub faktor_moshakhas()
        ' The shared number is cleared right after it is read, so it opens only once.
        shomareh.Text = shomareh_sanad_hesabdari
        shomareh_sanad_hesabdari = ""
        tarikh_persianDatePicker.Text = tarikh_sanad_hesabdari
        namayesh_factor()

    End Sub
    Private Sub faktor_ghabli()
        Try
            ' If the grid is empty while the last number is selected, the index stays where it is;
            ' in every other case it moves back by one, and any error from the assignment is
            ' ignored.
            If (grid.VisibleRowCount = 0 And combo__shomareh.SelectedIndex = combo__shomareh.Items.Count - 1) Then
                combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex
            Else
                combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex - 1
            End If
        Catch ex As Exception
        End Try
        ' Stepping back from index 0 gives -1, which is clamped here to the first item.
        If combo__shomareh.SelectedIndex < 0 Then
            combo__shomareh.SelectedIndex = 0
        End If
        combo__shomareh_SelectionChanged()


    End Sub
    Private Sub faktor_badi()
        ' The index is not clamped here; combo__shomareh_SelectionChanged returns without loading
        ' when the index is negative.
        combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex + 1
        combo__shomareh_SelectionChanged()
    End Sub
    Private Sub avalin_faktor()
        combo__shomareh.SelectedIndex = 0
        combo__shomareh_SelectionChanged()

    End Sub
    Private Sub akharin_faktor()
        combo__shomareh.SelectedIndex = combo__shomareh.Items.Count - 1
        combo__shomareh_SelectionChanged()

    End Sub

    Private Sub exit_form(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        Me.Content = Me._Content

    End Sub

    Private Sub namayesh_daftar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_daftar.MouseDown

        Try
            Try
                ' If there is no current row the error is swallowed, and the account name keeps
                ' its previous value.
                name_hesab_daftar = DirectCast(grid.CurrentItem, DataRowView)("tafzil_1_name").ToString()
            Catch ex As Exception
            End Try
            wind_nemoneh_box.Text = "دفاتر حساب"
        Catch ex As Exception
        End Try

    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        ' The type code is the sixth character of shomareh_auto (for "123456789" it is "6"); a
        ' shorter value yields its last character. Without a current row or with a non-digit,
        ' nothing is opened.
        Dim satr As DataRowView = TryCast(grid.CurrentItem, DataRowView)
        Dim code As Integer
        If satr Is Nothing OrElse Not Integer.TryParse(Right(Left(satr("shomareh_auto").ToString(), 6), 1), code) Then Exit Sub
        noe_factor_bazdidi = code
        ' Code 1 behaves like the ledger button; codes 2 to 5 store the row's factor number and
        ' date in the matching shared variables before setting the window title.
        If noe_factor_bazdidi = 1 Then
            Try
                Try
                    name_hesab_daftar = DirectCast(grid.CurrentItem, DataRowView)("tafzil_1_name").ToString()
                Catch ex As Exception
                End Try
                wind_nemoneh_box.Text = "دفاتر حساب"
            Catch ex As Exception
            End Try
        Else
            If noe_factor_bazdidi = 2 Then
                shomareh_factor_kharid = DirectCast(grid.CurrentItem, DataRowView)("shomareh_factor").ToString()
                tarikh_factor_kharid = DirectCast(grid.CurrentItem, DataRowView)("tarikh").ToString()
                wind_nemoneh_box.Text = "خرید"
            ElseIf noe_factor_bazdidi = 3 Then
                shomareh_factor_frosh = DirectCast(grid.CurrentItem, DataRowView)("shomareh_factor").ToString()
                tarikh_factor_frosh = DirectCast(grid.CurrentItem, DataRowView)("tarikh").ToString()
                wind_nemoneh_box.Text = "فروش"
            ElseIf noe_factor_bazdidi = 4 Then
                shomareh_factor_daryaft = DirectCast(grid.CurrentItem, DataRowView)("shomareh_factor").ToString()
                tarikh_factor_daryaft = DirectCast(grid.CurrentItem, DataRowView)("tarikh").ToString()
                wind_nemoneh_box.Text = "دریافت ها"
            ElseIf noe_factor_bazdidi = 5 Then
                shomareh_factor_pardakht = DirectCast(grid.CurrentItem, DataRowView)("shomareh_factor").ToString()
                tarikh_factor_pardakht = DirectCast(grid.CurrentItem, DataRowView)("tarikh").ToString()
                wind_nemoneh_box.Text = "پرداخت ها"
            Else
                ' Any other code only stores the account name and leaves wind_nemoneh_box
                ' unchanged.
                name_hesab_daftar = DirectCast(grid.CurrentItem, DataRowView)("tafzil_1_name").ToString()
            End If
        End If

    End Sub
#End Region

    Private Sub stack_vorod_data_1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Key.Enter Then

            ' Enter is turned into a Tab press (flag 0) and release (flag 2), so focus moves to
            ' the next field.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)

        End If
        ' Ctrl+Left goes to the next number and Ctrl+Right to the previous one; Ctrl+Home and
        ' Ctrl+End go to the first and last.
        If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
            If e.Key = Key.Left Then
                faktor_badi()
                Exit Sub
            End If
            If e.Key = Key.Right Then

                faktor_ghabli()
                Exit Sub
            End If
            If e.Key = Key.Home Then
                avalin_faktor()
                Exit Sub
            End If
            If e.Key = Key.End Then
                akharin_faktor()
                Exit Sub
            End If

        End If
        ' Only keys that did not trigger Ctrl navigation are remembered here.
        Me.old_key = e.Key


    End Sub

    Private Sub label_shomareh_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles label_shomareh.MouseDown
        If eslah_ejbari = 0 Then eslah_ejbari = 1 Else eslah_ejbari = 0

    End Sub

    Private Sub namayesh_sorat_hesab_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub
    Private Sub namayesh_tafzil_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles namayesh_tafzil.MouseDown
        wind_nemoneh_box.Text = "تعریف حسابها و هزینه های تفصیلی"
    End Sub
    Private Sub namayesh_ashkhas_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles namayesh_ashkhas.MouseDown
        wind_nemoneh_box.Text = "اطلاعات اولیه اشخاص و شرکتها"
    End Sub
    Private Sub grid_update()
        ' The date is looked up first, by fiscal year and shomareh_update, because the grid query
        ' below needs it; the picker therefore shows the date stored for that number.
        tarikh_persianDatePicker.Text = takdata_execute_table.tak_Data("select top(1) tarikh from hesab_asnad_auto where bayegani ='" & sal_mali & "' and shomareh_update ='" & shomareh.Text.Replace("'", "''") & "' ")
        grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.sanad_jadid('" & shomareh.Text.Replace("'", "''") & "','" & tarikh_persianDatePicker.Text.Replace("'", "''") & "')")
    End Sub

    Private Sub namayesh_factor()

        Try

            ' Example: with the same date and number as the last call, nothing is queried again.
            If tarikh_persianDatePicker.Text & shomareh.Text = tarikh_shomareh_old Then
                Exit Sub
            End If
            grid_update()


        Catch ex As Exception
            ' On failure the grid is emptied and the error message is shown.
            grid.ItemsSource = Nothing
            payam_msgbox(ex.Message)
        End Try
        ' This is recorded even after a failure, and after grid_update has changed the date, so
        ' the same pair is not retried until the date or the number changes.
        tarikh_shomareh_old = tarikh_persianDatePicker.Text & shomareh.Text

    End Sub
End Class
