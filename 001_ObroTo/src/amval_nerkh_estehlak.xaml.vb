Imports System.Data
Imports System.Data.SqlClient
Imports PosPcLib.PosPcLib
Imports Sabt_Ahval
''' <summary>
''' A WPF user control that loads depreciation rate rows from amval_nerkh, left-joined to hesab_moi
''' for the account title, into a DevExpress grid and sends each edited cell back as an UPDATE.
''' view_CellValueChanged stores the old value, new value, row handle and column in shared fields,
''' then calls save_chang, which reads those fields to check permission, build the statement and
''' pass it to tak_Data. Before any code-driven SetCellValue, item_chang is set so that the echoed
''' CellValueChanged event is skipped once. A checkbox switches between editable cell navigation and
''' read-only row navigation, and Enter becomes Tab except while new_record is set.
''' </summary>
Public Class amval_nerkh_estehlak
    Dim ww As New Win_Nemoneh
    ''' <summary>
    ''' Win32 virtual-key code for Tab, which me_PreviewKeyDown sends through keybd_event.
    ''' </summary>
    Const VK_TAB As Byte = 9

    Dim _eslah As Boolean
    ''' <summary>
    ''' Shared state that view_CellValueChanged fills and save_chang reads. item_chang is a one-shot
    ''' flag that suppresses the next cell-change event.
    ''' </summary>
    Dim _Changing As Boolean, item_chang As Boolean, old_value As String, new_value As String, col_chang_name As String, row_chang As Integer, _id As String, new_record As Boolean

    Sub New()
        ' This call is required by the designer.

        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Uid = "اسناد حسابداری"
        ww.user_control = Me
    End Sub
    Private Sub me_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        view.ShowSearchPanelMode = DevExpress.Xpf.Grid.ShowSearchPanelMode.Always
        view.AllowEditing = True
        _eslah = True
        view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell

        ' The CASE gives each row its ravesh label from the rate. For example, 0.5 is at most 1
        ' and gets 'نزولی', while 10 gets 'مستقیم'.
        grid.ItemsSource = databasetable("SELECT dbo.amval_nerkh.id, dbo.amval_nerkh.kod_daraei, dbo.amval_nerkh.estehlak_nerkh, CONVERT(int, dbo.amval_nerkh.moein_zakhireh) AS moein_zakhireh,CASE WHEN estehlak_nerkh <= 1 THEN 'نزولی' ELSE 'مستقیم' END AS ravesh, dbo.hesab_moi.moi_title FROM  dbo.amval_nerkh LEFT OUTER JOIN  dbo.hesab_moi ON dbo.amval_nerkh.moein_zakhireh = dbo.hesab_moi.id").DefaultView
    End Sub
    Private Sub me_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = System.Windows.Input.Key.Enter And Not new_record Then
            ' Flag 0 presses Tab and flag 2 (key-up) releases it, so Enter moves focus to the next
            ' cell.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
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

    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        ' This change came from this class's own SetCellValue, so it is consumed without being
        ' saved.
        If item_chang = True Then
            item_chang = False
            Exit Sub
        End If

        ' Negative handles are not data rows.
        If e.RowHandle < 0 Then Exit Sub
        If e.Column.FieldName = "estehlak_nerkh" Then
            Dim asli As Double = 0
            Dim Meghdar As Double = 0

            If Not DBNull.Value.Equals(e.OldValue) Then asli = e.OldValue
            If Not DBNull.Value.Equals(e.Value) Then Meghdar = e.Value
            ' This is set before the ravesh cell is written below, so that write does not trigger
            ' another save. The label is computed from the current item with the same rule as the
            ' SELECT.
            item_chang = True
            Dim ravesh As String
            If num(CType(grid.CurrentItem, DataRowView).Item("estehlak_nerkh").ToString) <= 1 Then
                ravesh = "نزولی"
            Else
                ravesh = "مستقیم"
            End If
            grid.SetCellValue(view.FocusedRowHandle, "ravesh", ravesh)
        End If

        _id = CType(e.Row, DataRowView).Item("id")

        Try

            ' The cell had a value. A null OldValue throws here and falls through to the second
            ' block; DBNull gives "" and also falls through.
            If e.OldValue.ToString > "" Then

                If e.Value.ToString = "" Then
                    new_value = ""
                Else
                    new_value = e.Value.ToString
                End If

                ' The cell is saved only when its text actually changed.
                If Not (e.OldValue.ToString = new_value) Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                    save_chang()
                    old_value = new_value
                End If

                Exit Sub
            End If

        Catch ex2 As Exception
            new_value = ""
        End Try

        Try
            ' A previously empty cell that received a value is saved with an empty old_value.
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
    Private Sub save_chang()
        ' When permission is denied, the old value is restored. An empty old value becomes
        ' Nothing, so the cell is cleared.
        If Not dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            item_chang = True
            grid.SetCellValue(row_chang, col_chang_name, If(old_value = "", Nothing, old_value))
            grid.RefreshRow(row_chang)
            Exit Sub
        End If

        If col_chang_name = Nothing Then Exit Sub
        ' When the id column itself is edited, the WHERE clause uses the old id.
        If col_chang_name = "id" Then _id = old_value
        Dim udp_str As String

        ' Single quotes in the value are doubled. The column name and id are inserted as-is.
        udp_str = "update amval_nerkh set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & _id

        Try
            tak_Data(udp_str)

        Catch ex As Exception
            ' When the update fails, the grid cell is reverted to its old value, and item_chang
            ' keeps that revert from being saved.
            msgbox1(ex.Message, "پیام 5 سیستم", MsgBoxStyle.ApplicationModal)
            item_chang = True
            grid.SetCellValue(row_chang, col_chang_name, If(old_value = "", Nothing, old_value))
            grid.RefreshRow(row_chang)
        End Try

        grid.RefreshRow(row_chang)
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, "روش و نرخ  استهلاک گیری اموال و دارئیها", "")
    End Sub
    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "estehlak_nerkh" Then
            ' Only the rate column is reformatted for display; the stored value is unchanged.
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub
End Class
