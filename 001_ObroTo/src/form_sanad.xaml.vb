' Shows one accounting voucher in a DevExpress grid and lets the user step through vouchers, print
' or export them, and open related views. On load, the voucher number and date held in outer-scope
' variables fill the number box and the date picker, and namayesh_sanad loads the rows from the
' vouch_filter_for_asnad database function. Later lookups go through namayesh_factor, which
' reloads only when the date-plus-number text changes. Navigation moves the selected index of
' combo__shomareh and then calls combo__shomareh_SelectionChanged directly; that copies the
' selected value into the number box and reloads the grid. Double-clicking a row writes the row's
' number and date into shared variables chosen by one digit of its shomareh_auto code, and side
' views replace this control's Content, with _Content keeping one view to return to.
Imports System.ComponentModel
Imports System
Imports System.Data
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Bars.Helpers
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.Data
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Editors

Partial Public Class form_sanad
    Inherits UserControl
    Dim start As Boolean = True 'vaghti control load mishe staet=0 mishe 
    ''' <summary>
    ''' Virtual-key code of Tab, sent through keybd_event so that Enter moves focus the way Tab
    ''' does.
    ''' </summary>
    Private Const VK_TAB As Byte = 9

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Uid = "سند حسابداری"

    End Sub
    Private Sub page_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        grid.Focus()


        ' The displayed number is stored as the current voucher number before the load, so other
        ' code that reads shomareh_sanad_hesabdari sees this voucher.
        shomareh_sanad_hesabdari = shomareh_sanad_namayesh
        namayesh_sanad(shomareh_sanad_namayesh, tarikh_sanad_hesabdari)

        ' start is True only until the first load has finished.
        start = False
    End Sub
    Private Sub view_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        ' Flag 0 presses Tab and flag 2 (key up) releases it, so Enter in the view advances focus
        ' like Tab.
        If e.Key = Key.Enter Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)

    End Sub
    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        'baraye sakhtane effect mouse

        CType(e.Source, Image).Effect = Nothing
        ' The Name of the clicked image picks the move: previous, next, first or last entry of
        ' combo__shomareh.
        If CType(e.Source, Image).Name.ToString = "ghbli" Then faktor_ghabli()
        If CType(e.Source, Image).Name.ToString = "badi" Then faktor_badi()
        If CType(e.Source, Image).Name.ToString = "avalin__sanad" Then avalin_faktor()
        If CType(e.Source, Image).Name.ToString = "akharin__sanad" Then akharin_faktor()

    End Sub


    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown

        ' The export title joins the voucher number with the date picker text.
        model_print_grid.printgrid(grid, Uid, " سند شماره  " & shomareh.Text & " تاریخ " & tarikh_persianDatePicker.Text)


    End Sub
    Private Sub image_print_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_print.MouseDown
        Try
            Dim rp As New print_sanad
            ' Single quotes in the number and date are doubled before they go into the query. Both
            ' values also come back as literal columns so the report can print them, and sharh is
            ' trimmed into sharh_jadid.
            rp.DataSource = takdata_execute_table.databasetable("select  '" & shomareh.Text.Replace("'", "''") & "' as shomareh,'" & tarikh_persianDatePicker.Text.Replace("'", "''") & "' as tarikh , rtrim(ltrim(sharh)) as sharh_jadid, * from dbo.sanad_jadid('" & shomareh.Text.Replace("'", "''") & "','" & tarikh_persianDatePicker.Text.Replace("'", "''") & "')")
            Dim report = rp
            report.name_sherkat.Text = name_sherkat.ToString
            Using tool As New DevExpress.XtraReports.UI.ReportPrintTool(report)
                ' A value of 1 scales the document to fit one page wide.
                tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                tool.ShowRibbonPreviewDialog()
            End Using
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Read only by the error message in namayesh_factor; nothing in this class assigns it.
    ''' </summary>
    Public tarikh As String
    ''' <summary>
    ''' Fills the number box and date picker, then loads the grid. The query filters by number and
    ''' sal_mali only, so the date is shown but not used as a filter. tarikh_shomareh_old is not
    ''' updated here, so a later namayesh_factor call with the same number and date still reloads.
    ''' </summary>
    Private Sub namayesh_sanad(ByVal shomareh_s As Integer, ByVal tarikh_s As String)
        shomareh.Text = shomareh_s.ToString
        tarikh_persianDatePicker.Text = tarikh_s

        grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.vouch_filter_for_asnad('" & shomareh_s & "','" & sal_mali & "')")

    End Sub

    Private Sub grid_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles grid.PreviewKeyDown


    End Sub
    Private Sub TextEditSettings_ProcessActivatingKey(sender As Object, e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        ' Plus and minus keys map to a Slider command that runs on the editor itself, so a key
        ' press changes the value in steps.
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then command.Execute(Nothing, e.EditCore)
    End Sub
    Private Sub TextEditSettings_GetIsActivatingKey(sender As Object, e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        ' Plus and minus, on the main keyboard or the numpad, activate the editor only with no
        ' modifier or with Ctrl held; every other key is left unchanged.
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
                Return
            Case Else
                Return
        End Select
    End Sub
    ''' <summary>
    ''' Same behaviour as TextEditSettings_ProcessActivatingKey.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey2(sender As Object, e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then command.Execute(Nothing, e.EditCore)
    End Sub
    ''' <summary>
    ''' Same key rule as TextEditSettings_GetIsActivatingKey.
    ''' </summary>
    Private Sub TextEditSettings_GetIsActivatingKey2(sender As Object, e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
                Return
            Case Else
                Return
        End Select
    End Sub
    Private Function GetCommand(ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs) As RoutedCommand
        Select Case e.Key
            Case Key.Add, Key.OemPlus
                ' With no modifier the step is small; otherwise (Ctrl, the only other modifier
                ' allowed to activate) the step is large.
                Return If(e.Modifiers = ModifierKeys.None, Slider.IncreaseSmall, Slider.IncreaseLarge)
            Case Key.Subtract, Key.OemMinus
                Return If(e.Modifiers = ModifierKeys.None, Slider.DecreaseSmall, Slider.DecreaseLarge)
            Case Else
                Return Nothing
        End Select
    End Function
    Private Sub col_error_value(sender As System.Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim meghdar As Double = Convert.ToDouble(e.Value, e.Culture)

        ' A value passes only when it is above 0 and at most 999000000000. For example, 0 and -5
        ' fail, 0.5 and 999000000000 pass, and 999000000001 fails. The message names only the
        ' upper bound.
        If meghdar <= 0 Or 999000000000 < meghdar Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DXErrorProvider.ErrorType.Default)
        End If


    End Sub
    Private Sub col_error_darsad_sood(sender As System.Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim Darsad_ As Double = Convert.ToDouble(e.Value, e.Culture)

        ' Only values above 10 fail; 10 itself, zero and negative values pass.
        If 10 < Darsad_ Then

            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DXErrorProvider.ErrorType.Default)

        End If


    End Sub



    Private Sub Image_MouseUp_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Stores the ledger account name of the current row for the ledger view.
        If CType(e.Source, Image).Name.ToString = "namayesh_daftar" Then name_hesab_daftar = CType(grid.CurrentItem, System.Data.DataRowView)("tafzil_1_name").ToString
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try


            ' The sixth character of shomareh_auto gives the document type. For example,
            ' "123456789" becomes "123456" through Left and "6" through Right. A code shorter than
            ' six characters gives its last character instead.
            noe_factor_bazdidi = Convert.ToInt32(Right(Left(CType(grid.CurrentItem, System.Data.DataRowView)("shomareh_auto").ToString, 6), 1))


            If noe_factor_bazdidi = 1 Then


                shomareh_sanad_hesabdari = CType(grid.CurrentItem, System.Data.DataRowView)("shomareh_sanad").ToString
                tarikh_sanad_hesabdari = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "اسناد حسابداری"
                Exit Sub

            End If

            ' Unlike the other branches, type 2 has no Exit Sub, so after setting the purchase
            ' fields it also reaches the tafzil_1_name assignment below.
            If noe_factor_bazdidi = 2 Then


                shomareh_factor_kharid = CType(grid.CurrentItem, System.Data.DataRowView)("shomareh_factor").ToString
                tarikh_factor_kharid = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "خرید"


            End If

            If noe_factor_bazdidi = 3 Then


                shomareh_factor_frosh = CType(grid.CurrentItem, System.Data.DataRowView)("shomareh_factor").ToString
                tarikh_factor_frosh = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "فروش"
                Exit Sub

            End If

            If noe_factor_bazdidi = 4 Then


                shomareh_factor_daryaft = CType(grid.CurrentItem, System.Data.DataRowView)("shomareh_factor").ToString
                tarikh_factor_daryaft = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "دریافت ها"
                Exit Sub

            End If


            If noe_factor_bazdidi = 5 Then


                shomareh_factor_pardakht = CType(grid.CurrentItem, System.Data.DataRowView)("shomareh_factor").ToString
                tarikh_factor_pardakht = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "پرداخت ها"
                Exit Sub

            End If

            ' Reached for type 2 and for any digit outside 1 to 5.
            name_hesab_daftar = CType(grid.CurrentItem, System.Data.DataRowView)("tafzil_1_name").ToString

        Catch ex As Exception
            ' A missing row, a non-numeric character or a missing column is reported with its
            ' exception text.
            msgbox1(ex.Message, "", 1)
        End Try
    End Sub
    Private ReadOnly combo_not_chage As Boolean
    Private Sub combo__shomareh_SelectionChanged()
        If combo__shomareh.SelectedIndex < 0 Then Exit Sub
        ' When the list has more than one entry, an empty selected value leaves the current
        ' voucher displayed.
        If combo__shomareh.Items.Count > 1 And ((combo__shomareh.SelectedValue.ToString = "") Or combo_not_chage = True) Then

            Exit Sub
        End If
        shomareh.Text = combo__shomareh.SelectedValue.ToString
        namayesh_factor()
    End Sub

    Private Sub faktor_ghabli()
        Try
            ' With an empty grid the index is assigned to itself, so the selection stays where it
            ' is; otherwise it moves back one. An exception from the assignment is ignored, and
            ' the index is clamped at 0 below.
            If grid.VisibleRowCount = 0 Then
                combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex
            Else
                combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex - 1
            End If
        Catch ex As Exception
        End Try

        If combo__shomareh.SelectedIndex < 0 Then combo__shomareh.SelectedIndex = 0
        combo__shomareh_SelectionChanged()
    End Sub

    Private Sub faktor_badi()

        ' Moves forward one and has no upper bound check of its own.
        combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex + 1
        combo__shomareh_SelectionChanged()
    End Sub
    Private Sub avalin_faktor()

        combo__shomareh.SelectedIndex = 0
        combo__shomareh_SelectionChanged()
    End Sub
    Private Sub akharin_faktor()


        ' An empty list gives -1, which combo__shomareh_SelectionChanged ignores.
        combo__shomareh.SelectedIndex = combo__shomareh.Items.Count - 1
        combo__shomareh_SelectionChanged()
    End Sub


    Private Sub tarikh_persianDatePicker_SelectedDateChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles tarikh_persianDatePicker.SelectedDateChanged
        Try


            ' A date outside the fiscal year shows its start and end, puts focus back on the
            ' picker and skips the reload.
            If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.Text) Then
                msgbox1("تاریخ فوق در محدوده سال مالی  " + shoroe_sal + " تا " + payan_sal + "  نمی باشد", "پیام سیستم", 1)
                tarikh_persianDatePicker.Focus()


                Exit Sub

            End If

            namayesh_factor()

        Catch ex As Exception
        End Try

    End Sub


    Private Sub shomareh_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles shomareh.KeyDown
        ' Both Enter branches run. Focus moves to the date picker, then the typed number is copied
        ' into the combo text and loaded.
        If e.Key = Key.Enter Then
            tarikh_persianDatePicker.Focus()
        End If
        If e.Key = Key.Enter Then
            combo__shomareh.Text = shomareh.Text
            namayesh_factor()
        End If

    End Sub

    Private Sub namayesh_factor()

        Try
            ' Skips repeat loads. For example, date text "D" with number "12" gives the key "D12",
            ' and nothing reloads until that text changes.
            If tarikh_persianDatePicker.Text & shomareh.Text = tarikh_shomareh_old Then Exit Sub


            grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.vouch_filter_for_asnad('" & shomareh.Text.Replace("'", "''") & "','" & sal_mali & "')")
        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " + shomareh.Text & " تاریخ " & tarikh, "پیام سیستم", 1)
        End Try

        ' The key is stored even after a failed load, so a retry with the same pair does nothing
        ' until the number or the date changes.
        tarikh_shomareh_old = tarikh_persianDatePicker.Text & shomareh.Text

    End Sub
    Dim tarikh_shomareh_old As String
    Dim _Content As Object 'baraye zakhire moghade control ghably
    ''' <summary>
    ''' Puts back the view saved in _Content when the opened view's exit image is clicked.
    ''' </summary>
    Private Sub exit_form(sender As System.Object, e As System.Windows.RoutedEventArgs)

        Me.Content = _Content
    End Sub
    Private Sub namayesh_daftar_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_daftar.MouseDown
        ' The current view is saved before the access check, so a refused request still overwrites
        ' _Content.
        _Content = Content
        Dim N_form As New dafdar_tafzil
        If Not dasrasi_user_form_loaded(N_form.Uid) Then Exit Sub
        AddHandler N_form.image_exit.MouseDown, AddressOf exit_form
        ' Double-clicking the ledger grid opens a fresh ledger view through namayesh_daftar1.
        AddHandler N_form.grid.MouseDoubleClick, AddressOf namayesh_daftar1
        Me.Content = N_form
    End Sub
    Private Sub namayesh_daftar1()
        ' _Content now holds the first ledger view, so leaving the second one returns to the
        ' first; only one level is kept.
        _Content = Content
        Dim N_form As New dafdar_tafzil
        If Not dasrasi_user_form_loaded(N_form.Uid) Then Exit Sub

        AddHandler N_form.image_exit.MouseDown, AddressOf exit_form
        Me.Content = N_form
    End Sub

    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            ' The label shows for noe from 1 to 1000 and for negative values, and hides for 0 or
            ' above 1000. An error, such as when there is no current row, leaves the label as it
            ' was.
            If CType(grid.CurrentItem, System.Data.DataRowView)("noe") = 0 Or CType(grid.CurrentItem, System.Data.DataRowView)("noe") > 1000 Then
                label_auto.Visibility = Windows.Visibility.Hidden
            Else
                label_auto.Visibility = Windows.Visibility.Visible
            End If


        Catch ex As Exception
        End Try

    End Sub
    Dim old_key As Key
    ''' <summary>
    ''' Ctrl with an arrow steps vouchers. Left means next and Right means previous because the
    ''' layout is RightToLeft.
    ''' </summary>
    Private Sub stack_vorod_data_1_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles MyBase.PreviewKeyDown
        ' Fires for the whole control before child handlers, so Enter anywhere advances focus like
        ' Tab.
        If e.Key = Key.Enter Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)


        ' A bitwise test, so Ctrl still counts when Shift or Alt is also held.
        If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
            If e.Key = Key.Left Then
                faktor_badi()
                Exit Sub
            ElseIf e.Key = Key.Right Then
                faktor_ghabli()
                Exit Sub
            ElseIf e.Key = Key.Home Then
                avalin_faktor()
                Exit Sub
            ElseIf e.Key = Key.End Then
                akharin_faktor()
                Exit Sub

            End If

        End If
        ' Keeps the last key that was not a Ctrl navigation key.
        old_key = e.Key


    End Sub

    Private Sub image_asnad_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_asnad.MouseDown
        ' Opens the voucher list the same way as the ledger view, with the exit image returning to
        ' the saved view.
        _Content = Content
        Dim N_form As New form_asnad
        If Not dasrasi_user_form_loaded(N_form.Uid) Then Exit Sub

        AddHandler N_form.image_exit.MouseDown, AddressOf exit_form
        Me.Content = N_form
    End Sub

End Class
