' Loads rows from dbo.mohasebat_anbar_ayar for the current sal_mali into a DevExpress grid and
' shows tarikh_roz as the balance date. Double-clicking a row puts its codes in shared variables
' and swaps this page's content for a form_kart_anbar_riz page. The old content is kept so that
' page's exit image can bring the grid back.
Imports DevExpress.Xpf.Grid

Public Class form_mojodi_anabarha_tala
    Private ReadOnly start As Boolean = True
    Private my_Content As Object

    Sub New()
        ' This call is required by the InitializeComponent method.
        InitializeComponent()
        ' در این قسمت نام فرم را برای پاسخگویی به منوی پچ می فرستیم
        Me.Uid = "موجودی انبارها"

        ' The weight column is shown for every noe_hesabdari value except 1.
        If noe_hesabdari = 1 Then
            fild_vazn.Visible = False
        Else
            fild_vazn.Visible = True
        End If
        ' Add any initialization after the InitializeComponent() call.
        grid.ItemsSource = databasetable("select * from dbo.mohasebat_anbar_ayar('" & sal_mali.ToString & "')")
        start = False
        tarikh_mojodi.Content = tarikh_roz
    End Sub


    Private Sub page_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        grid.Focus()
    End Sub


    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        CType(e.Source, System.Windows.Controls.Image).Effect = Nothing
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' Any exception here, such as when there is no current row, is caught and ignored, so
            ' the double-click does nothing.
            kod_kala_kod_kart_anbar = CType(grid.CurrentItem, DataRowView)("full_kod").ToString()
            kod_anbar_kart_anbar = CType(grid.CurrentItem, DataRowView)("kod_anbar").ToString()
            tarikh_kart_anbar = tarikh_roz
            ' The content is saved before the access check and the swap, so namayesh_menu_asli can
            ' restore it. If access is denied, the grid stays on screen.
            my_Content = Me.Content
            Dim Page As New form_kart_anbar_riz
            If Not dasrasi_user_form_loaded(Page.Uid) Then Exit Sub
            AddHandler Page.image_exit.MouseDown, AddressOf namayesh_menu_asli
            Me.Content = Page
        Catch ex As Exception
        End Try
    End Sub

    Private Sub namayesh_menu_asli()
        Me.Content = Nothing
        Me.Content = my_Content
    End Sub


    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Me.Uid, "")
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        ' Only the two weight columns get text from format_number_ril. All other columns keep
        ' their default display.
        If e.Column.FieldName = "mandeh_vazn" Or e.Column.FieldName = "standard_vazn" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub
End Class
