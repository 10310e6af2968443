' A reusable grid control runs the SQL text passed to its constructor when loaded, shows the rows,
' and formats every generated column. Decimal cells are displayed through format_number_ril. The
' name given at construction switches on extra behaviour: hiding a column, fixed widths, and a
' double-click that swaps the control's content for a stock-card form. The exit_Event lets a host
' react when the user leaves or the control unloads.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraPrinting
Public Class datagrid_public
    Private ReadOnly _sql As String
    Private ReadOnly _name As String
    Public Sub New(name As String, text_title As String, sql_text As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _name = name
        text_titl.Text = text_title
        _sql = sql_text

    End Sub

    Private Sub datagrid_public_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' The grid binds to the table's DefaultView, so format_col has to run after this line or
        ' it would find no columns to format.
        grid.ItemsSource = takdata_execute_table.databasetable(_sql).DefaultView
        format_col()
        view.SearchString = ""
        If _name = "insert_tolid" Then
            grid.Columns("tarikh").Visible = False
        End If
    End Sub
    Private Sub grid_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        ' DBNull cells are skipped, so empty values keep the grid's default text instead of
        ' failing in CDbl.
        If e.Column.FieldType.Name = "Decimal" AndAlso Not IsDBNull(e.Value) Then
            e.DisplayText = format_number_ril(CDbl(e.Value))
        End If
        grid.Visibility = Windows.Visibility.Visible

    End Sub
    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, text_titl.Text, "")
    End Sub
    ''' <summary>
    ''' The event is raised both from the exit image and from Unloaded, so a host hears it however
    ''' the control goes away.
    ''' </summary>
    Public Sub exitEvent()
        RaiseEvent exit_Event()
    End Sub
    Public Event exit_Event()
    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        exitEvent()
    End Sub
    Private Sub datagrid_public_Unloaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        exitEvent()
    End Sub
    Private Sub format_col()
        Try

            If grid.Columns.Count = 0 Then Exit Sub
            For i = 0 To grid.Columns.Count - 1
                ' Numeric columns are aligned left and all other columns right; headers are
                ' centred either way.
                If grid.Columns(i).FieldType.Name = "Decimal" Or grid.Columns(i).FieldType.Name = "Int32" Or grid.Columns(i).FieldType.Name = "Int64" Then
                    grid.Columns(i).EditSettings = New DevExpress.Xpf.Editors.Settings.TextEditSettings() With {
                            .HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Left
                        }
                Else
                    grid.Columns(i).EditSettings = New DevExpress.Xpf.Editors.Settings.TextEditSettings() With {
                                               .HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Right
                                           }
                End If

                grid.Columns(i).HorizontalHeaderContentAlignment = Windows.HorizontalAlignment.Center


                ' For this report name, columns 0 and 2 get width 300 and columns 4 and 5 get
                ' width 80. Column 2 is also named fild_name.
                If _name = "گزارش پروژه" And (i = 0 Or i = 2) Then
                    grid.Columns(i).Width = 300
                End If
                If _name = "گزارش پروژه" And i = 2 Then
                    grid.Columns(i).Name = "fild_name"
                End If
                If _name = "گزارش پروژه" And (i = 4 Or i = 5) Then
                    grid.Columns(i).Width = 80
                End If

            Next
            grid.HorizontalAlignment = Windows.HorizontalAlignment.Center
        Catch ex As Exception

        End Try
    End Sub
    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try

            If _name = "گزارش پروژه" Then
                If msgbox_eslah(" آیا مایلید کارت کالا نمایش داده شود ؟  ", MsgBoxStyle.YesNo, "نمایش کارت کالا") <> vbYes Then Exit Sub
                Dim ss As New WaitWind
                ' The current content is kept so the exit handler below can put it back after the
                ' card form is shown.
                Dim mz = Content
                ' The current row's item name is looked up in kala, with single quotes doubled so
                ' an apostrophe in the name cannot end the literal. The first full_kod found goes
                ' into shared state that the card form reads.
                kod_kala_kod_kart_anbar = tak_Data("select top(1) full_kod from kala where name=N'" & Replace(CType(grid.CurrentItem, DataRowView)("نام لوازم").ToString(), "'", "''") & "'")
                kod_anbar_kart_anbar = "351"
                Dim frm = New form_kart_anbar_riz
                ' If the user lacks access to the form, the content is never swapped.
                If Not dasrasi_user_form_loaded(frm.Uid) Then Exit Sub
                AddHandler frm.image_exit.MouseDown, Sub()
                                                         Content = mz
                                                     End Sub
                Content = frm
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
