' Shows purchase-order rows in a DevExpress grid, loaded from the SQL function
' dbo.sefaresh_kharid_data. The first argument is either 0 or the number typed in text_adad, and
' the second is combo_noe_kamtarin's index plus one. combo_noe picks which of the two loaders
' runs, and Loaded enables loading before showing the 0 variant.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Docking


Public Class sefaresh_kharid
    ''' <summary>
    ''' Stays False until Loaded, so selection events raised during InitializeComponent load
    ''' nothing.
    ''' </summary>
    Dim start As Boolean = False
    ''' <summary>
    ''' True only while namayesh2 runs from an Enter key press; it is reset afterwards either way.
    ''' </summary>
    Dim text_edit As Boolean

    Private Sub sefaresh_kharid_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        start = True
        namayesh()
    End Sub

   
    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)

    End Sub

    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)

    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "سفارش خرید"
    End Sub
    Private Sub namayesh()
        If start = False Then Exit Sub
        Try
            ' The row handle is saved before ItemsSource is replaced and restored afterwards, so
            ' focus returns to the same position rather than the same record.
            Dim foc As Integer = view.FocusedRowHandle
            ' Index 0 sends '1'; with nothing selected (-1) it sends '0'.
            grid.ItemsSource = databasetable("select * from dbo.sefaresh_kharid_data(0, '" & (combo_noe_kamtarin.SelectedIndex + 1) & "')")
            view.MoveFocusedRow(foc)
            grid.SelectItem(view.FocusedRowHandle)

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub
    Private Sub namayesh2()
        If start = False Then Exit Sub
        Try
            Dim foc As Integer = view.FocusedRowHandle
            ' Empty or non-numeric text makes Convert.ToInt32 throw before ItemsSource is
            ' assigned, so the message box appears and the grid keeps its old rows.
            grid.ItemsSource = databasetable("select * from dbo.sefaresh_kharid_data('" & Convert.ToInt32(text_adad.Text) & "','" & (combo_noe_kamtarin.SelectedIndex + 1) & "')")
            view.MoveFocusedRow(foc)
            grid.SelectItem(view.FocusedRowHandle)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Me.Uid, "")
    End Sub

    Private Sub text_adad_KeyDown(sender As Object, e As KeyEventArgs) Handles text_adad.KeyDown
        If e.Key = Key.Enter Then
            text_edit = True
            namayesh2()
            text_edit = False
        End If
    End Sub

    Private Sub combo_noe_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles combo_noe.SelectionChanged
        ' While Enter in text_adad is being handled, a combo_noe change is skipped without reloading.
        If text_edit = True Then
            text_edit = False
            Exit Sub
        End If
        ' Any combo_noe index other than 0 or 1 leaves the grid unchanged.
        If combo_noe.SelectedIndex = 0 Then
            namayesh()
        End If
        If combo_noe.SelectedIndex = 1 Then
            namayesh2()
        End If
    End Sub

    Private Sub combo_noe_kamtarin_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles combo_noe_kamtarin.SelectionChanged
        If combo_noe.SelectedIndex = 0 Then
            namayesh()
        End If
        If combo_noe.SelectedIndex = 1 Then
            namayesh2()
        End If
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "مانده" Or e.Column.FieldName = "fi_kharid" Then
            e.DisplayText = format_number_ril(CDbl(e.Value))
        End If
    End Sub
End Class
