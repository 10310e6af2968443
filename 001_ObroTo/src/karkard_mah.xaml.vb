Imports System
Imports System.ComponentModel
Imports System.Linq
Imports System.Windows.Automation
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports System.Windows.Threading

Partial Public Class karkard_mah
    Inherits UserControl

    Private ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' Windows virtual-key code for Tab, which me_PreviewKeyDown sends to the system in place of
    ''' Enter.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
#Region ""

    ''' <summary>
    ''' Uid is the key passed to dasrasi_sabt_save and dasrasi_sabt_delete, so the permission checks
    ''' in this control depend on it.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Uid = "پرداختها"
        ww.user_control = Me
    End Sub

    ''' <summary>
    ''' Fills the combos and sets the grid to editable cell navigation. The person list gets a first
    ''' row with id 0 that afzodan_Click treats as every person of noe 3 or 4. A change to
    ''' combo_mah's selection here raises combo_mah_SelectionChanged, which loads the grid.
    ''' </summary>
    Private Sub me_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Me.combo_ashkhas.sql_data_String = "select 'کل کارکنان' as name , 0 as id union all SELECT name,id  FROM ashkhas  where noe in(4,3)"
        Me.combo_ashkhas.SelectedIndex = 0
        combo_mah.ItemsSource = takdata_execute_table.databasetable("SELECT convert(int,SCode) as id ,SDesc as name   FROM koding_jadid   where MCode =4").DefaultView
        ' Takes the last five characters of tarikh_roz_sal, then their first two, as a 1-based
        ' month. For example, "07" gives index 6, the seventh month in the list.
        combo_mah.SelectedIndex = (Convert.ToInt32(Left(Right(tarikh_roz_sal, 5), 2).ToString) - 1)
        combo_mah2.ItemsSource = takdata_execute_table.databasetable("SELECT convert(int,SCode) as id ,SDesc as name   FROM koding_jadid   where MCode =4").DefaultView
        Me.view.ShowSearchPanelMode = DevExpress.Xpf.Grid.ShowSearchPanelMode.Always
        Me.view.AllowEditing = True
        _eslah = True

        view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
    End Sub
    ''' <summary>
    ''' Enter becomes a Tab key-down (flag 0) followed by a key-up (flag 2), so focus moves to the
    ''' next field or cell. Because e.Handled is not set, the Enter key still goes on to the focused
    ''' control.
    ''' </summary>
    Private Sub me_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Enter Then
            Module_dadeha.keybd_event(VK_TAB, 0, &H0, 0)
            Module_dadeha.keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
    ''' <summary>
    ''' Adds payroll rows for the fiscal year sal_mali and the selected month, then reloads the
    ''' grid. With id 0 selected, the insert skips people who already have a row for that year and
    ''' month, so clicking again adds nothing new. For a single person, a positive count from the
    ''' sum(1) query means the row exists, and the method leaves without adding it or reloading.
    ''' </summary>
    Private Sub afzodan_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click
        If Not dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            Call module_payamha.payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If

        If combo_ashkhas.value_combo = 0 Then
            Dim sabtsql As String

            sabtsql = " insert hoghogh_karkard(kod_karkonan,sal, mah) select  id as kod_karkonan,'" & sal_mali & "' as sal,'" & combo_mah.SelectedValue & "' as mah  FROM ashkhas  " & _
                        " where noe in(4,3) and id not in (select kod_karkonan from hoghogh_karkard where sal='" & sal_mali & "' and mah='" & combo_mah.SelectedValue & "')"
            takdata_execute_table.sqlExecute(sabtsql)
        Else
            If num(takdata_execute_table.tak_Data("select sum(1) from hoghogh_karkard where sal='" & sal_mali & "' and kod_karkonan = '" & combo_ashkhas.value_combo & "' and mah='" & combo_mah.SelectedValue & "'").ToString) > 0 Then
                Exit Sub
            End If
            Dim sabtsql As String
            sabtsql = "insert into hoghogh_karkard (kod_karkonan,sal,mah)  VALUES ('" & combo_ashkhas.value_combo & "','" & sal_mali & "','" & combo_mah.SelectedValue & "')"

            takdata_execute_table.sqlExecute(sabtsql)

        End If
        grid.ItemsSource = takdata_execute_table.databasetable("SELECT dbo.hoghogh_karkard.*, dbo.ashkhas.name FROM " & _
                                                               " dbo.hoghogh_karkard LEFT OUTER JOIN  " & _
                    " dbo.ashkhas ON dbo.hoghogh_karkard.kod_karkonan = dbo.ashkhas.id  WHERE dbo.hoghogh_karkard.sal = '" & sal_mali & "'" & _
                    " and  dbo.hoghogh_karkard.mah = '" & combo_mah.SelectedValue & "'")
        new_record = False
    End Sub
    Private Sub Button_Click_delete(sender As Object, e As RoutedEventArgs)
        _delete()
    End Sub

    ''' <summary>
    ''' Ties editing to the check box: cell navigation while it is editable, row navigation when it
    ''' is not. The Boolean fields take the value of the nullable IsChecked.
    ''' </summary>
    Private Sub checkBox1_Click(sender As Object, e As RoutedEventArgs) Handles checkBox1.Click
        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked
        If checkBox1.IsChecked = True Then
            view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
        End If

        If checkBox1.IsChecked = False Then
            view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Row
        End If
    End Sub
    ''' <summary>
    ''' item_chang guards against re-entry. SetCellValue on "jam" raises this event again, and the
    ''' flag makes that second call return at once.
    ''' </summary>
    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        If item_chang Then
            item_chang = False
            Exit Sub
        End If
        If e.RowHandle < 0 Then Exit Sub
        ' For columns whose names start with "item", jam is adjusted by the new value minus the
        ' old one, with DBNull counted as 0. For example, jam 100 with an item going from 20 to 35
        ' becomes 115.
        If Left(e.Column.FieldName, 4) = "item" Then
            Dim Am As Double = 0
            Dim fix As Double = 0
            If Not DBNull.Value.Equals(e.OldValue) Then fix = e.OldValue
            If Not DBNull.Value.Equals(e.Value) Then Am = e.Value
            item_chang = True

            grid.SetCellValue(view.FocusedRowHandle, "jam", num(CType(grid.CurrentItem, System.Data.DataRowView)("jam").ToString) + Am - fix)
        End If
        __id = CType(e.Row, System.Data.DataRowView)("id")

        ' If the old value is not empty, the method saves only when the text actually changed,
        ' then exits. When OldValue is Nothing, ToString throws, the Catch swallows it, and
        ' control falls through to the next block.
        Try
            If e.OldValue.ToString > "" Then
                If e.Value.ToString = "" Then
                    new_value = ""
                Else
                    new_value = e.Value.ToString
                End If
                If e.OldValue.ToString <> new_value Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                    save_chang()
                    old_value = new_value
                End If
                Exit Sub
            End If
        Catch ex As Exception
            new_value = ""
        End Try
        ' This block handles a cell that was empty before: it saves any non-empty new value with
        ' old_value set to "".
        Try
            If e.Value.ToString > "" Then
                _Changing = True
                old_value = ""
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName
                new_value = e.Value.ToString
                save_chang()
                old_value = new_value
                Exit Sub
            End If
        Catch ex As Exception
            new_value = ""
        End Try
    End Sub
    ''' <summary>
    ''' These fields carry one edit from view_CellValueChanged into save_chang, which reads them
    ''' instead of taking parameters.
    ''' </summary>
    Private _eslah As Boolean
    Private _Changing As Boolean
    Private item_chang As Boolean
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Private row_chang As Integer
    Private __id As String
    Private new_record As Boolean
    ''' <summary>
    ''' Writes one changed cell to hoghogh_karkard, using col_chang_name, new_value and __id set by
    ''' the caller. If permission is missing or the update throws, bargasht_cell puts old_value back
    ''' into the grid cell. Single quotes in the value are doubled before it goes into the SQL
    ''' literal.
    ''' </summary>
    Private Sub save_chang()
        If Not dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            Call module_payamha.payam_msgbox("این امکان برای شما تعریف نشده")
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
            Exit Sub
        End If
        Dim sql As String
        If col_chang_name = Nothing Then Exit Sub
        ' When the id column itself was edited, the row is found by its previous id.
        If col_chang_name = "id" Then
            __id = old_value
        End If
        sql = "update hoghogh_karkard set " & col_chang_name & "='" & Replace(new_value, "'", "''") _
                & "' where id = " & __id
        Try
            takdata_execute_table.tak_Data(sql)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 5 سیستم", 0)
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
        End Try
        grid.RefreshRow(row_chang)

    End Sub
    ''' <summary>
    ''' Deletes the focused row after a permission check and a Yes/No confirmation. It then reloads
    ''' the month's rows and puts focus on the row above the one that was deleted, never below 0.
    ''' For example, a focused row of 3 moves to 2, and 0 stays 0.
    ''' </summary>
    Private Sub _delete()
        If Not dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) Then
            Call module_payamha.payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", MessageBoxButton.YesNo, "حذف رکورد") = vbYes Then

            Try

                Dim str_ As String = "delete  hoghogh_karkard  where id = " & CType(grid.CurrentItem, System.Data.DataRowView)("id")
                takdata_execute_table.sqlExecute(str_)
                Dim foc_row = view.FocusedRowHandle
                grid.ItemsSource = takdata_execute_table.databasetable("SELECT dbo.hoghogh_karkard.*, dbo.ashkhas.name FROM " & _
                                                               " dbo.hoghogh_karkard LEFT OUTER JOIN  " & _
                             " dbo.ashkhas ON dbo.hoghogh_karkard.kod_karkonan = dbo.ashkhas.id  WHERE dbo.hoghogh_karkard.sal = '" & sal_mali & "'" & _
                             " and  dbo.hoghogh_karkard.mah = '" & combo_mah.SelectedValue & "'")
                grid.SelectedItem = Nothing
                view.MoveFocusedRow(Math.Max(foc_row - 1, 0))
                grid.SelectItem(view.FocusedRowHandle)
            Catch ex As Exception
                msgbox1(ex.Message, "پیام6 سیستم", 0)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sends the current grid contents to the shared print or export routine, with a fixed title.
    ''' </summary>
    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        Call model_print_grid.printgrid(grid, "بیمه و سرفصل های مشمول و نرخ بیمه در قسمت حقوق و دستمزد", "")
    End Sub

    ''' <summary>
    ''' Reloads the grid with the rows for sal_mali and the selected month. afzodan_Click and
    ''' _delete repeat the same query, so a change to its columns must be made in all three places.
    ''' </summary>
    Private Sub combo_mah_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles combo_mah.SelectionChanged
        grid.ItemsSource = takdata_execute_table.databasetable("SELECT dbo.hoghogh_karkard.*, dbo.ashkhas.name FROM " & _
                                                               " dbo.hoghogh_karkard LEFT OUTER JOIN  " & _
                     " dbo.ashkhas ON dbo.hoghogh_karkard.kod_karkonan = dbo.ashkhas.id  WHERE dbo.hoghogh_karkard.sal = '" & sal_mali & "'" & _
                     " and  dbo.hoghogh_karkard.mah = '" & combo_mah.SelectedValue & "'")
    End Sub

#End Region
End Class
