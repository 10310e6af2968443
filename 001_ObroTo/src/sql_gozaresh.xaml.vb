Imports DevExpress.Utils.Drawing.Helpers
Imports System
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.IO
Imports DevExpress.Xpf.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPdfViewer
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Charts





Imports System.Data.OleDb


''' <summary>
''' Interaction logic for sql_gozaresh.xaml
''' </summary>
Partial Public Class sql_gozaresh

    Sub New(ByVal noe As Integer)
        ' This call is required by the designer.
        InitializeComponent()
        _noe = noe
        If _noe = 1 Then
            stack_sql_list.Visibility = Windows.Visibility.Collapsed
        Else
            stack_sql_chart.Visibility = Windows.Visibility.Collapsed
        End If


        Me.Uid = "سند حسابداری"

    End Sub

    ''' <summary>
    ''' Fixed at construction: 1 means chart mode, anything else list mode.
    ''' </summary>
    ReadOnly _noe As Integer

    ''' <summary>
    ''' Last query text after placeholder substitution; the Loaded handler declares its own local
    ''' `sql`, which hides this field there.
    ''' </summary>
    Dim sql As String
    ''' <summary>
    ''' Stays False until the first list selection, so date changes before any file is chosen run no
    ''' query.
    ''' </summary>
    Dim start As Boolean
    Private Sub sql_gozaresh_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Setting the date here can raise `SelectedDateChanged`, but `start` is still False, so
        ' nothing runs.
        tarikh_persianDatePicker.Text = tarikh_roz_sal()
        Dim sql As String

        ' A one-row placeholder query gives the grid an initial column layout; in chart mode its
        ' `adad`/`name` order matches what `namayesh` reads (value first, label second).
        If _noe = 1 Then
            ListBox1.Height = 150
            chart1.Height = 550
            text_tilt.Text = "نمایش نمودار  بر اساس  انتخاب  SQL"
            sql = "SELECT 1 as adad, 'نمودار' as name"
        Else
            sql = "SELECT  '' as [ساخت گزارش]  "
        End If

        Try
            grid.ItemsSource = databasetable(sql).DefaultView
        Catch ex As Exception
            ' If the placeholder query fails, the handler returns before the file list is filled,
            ' leaving the list empty.
            Exit Sub
        End Try


        Try
            Dim files As System.IO.FileInfo
            Dim di As DirectoryInfo = New DirectoryInfo(CurDir())

            ' Chart mode keeps names containing "نمودار"; list mode keeps names containing
            ' "گزارش", "لیست" or "صورت". The extension is stripped for display and re-added when
            ' the file is opened; errors while listing are swallowed.
            For Each files In di.GetFiles("*.sql")

                If _noe = 1 Then
                    If InStr(files.Name, "نمودار") > 0 Then
                        ListBox1.Items.Add(Replace(files.Name, ".sql", ""))
                    End If
                Else
                    If InStr(files.Name, "گزارش") > 0 Or InStr(files.Name, "لیست") > 0 Or InStr(files.Name, "صورت") > 0 Then
                        ListBox1.Items.Add(Replace(files.Name, ".sql", ""))
                    End If
                End If


            Next files
        Catch ex As Exception

        End Try


    End Sub


    Private Sub grid_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Dim uc As dafdar_tafzil


        ' Wraps a new `dafdar_tafzil` control in a maximized `Win_Nemoneh` window.
        uc = New dafdar_tafzil


        Dim wi As Win_Nemoneh = New Win_Nemoneh
        wi.WindowState = Windows.WindowState.Maximized
        wi.user_control = uc
    End Sub

    Private Sub grid_SelectedItemChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)
        ' Copies the current row's `tafzil_1_name` value into `name_hesab_daftar`, so the current
        ' result must contain that column.
        name_hesab_daftar = CType(grid.CurrentItem, System.Data.DataRowView)("tafzil_1_name").ToString
    End Sub

    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown


        Try
            ' Hands the grid and the selected file name to `printgrid`; any failure is shown in a
            ' message box.
            printgrid(grid, ListBox1.SelectedItem, "")
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        ' Only Decimal columns get `format_number_ril` text; other types keep their default
        ' display.
        If e.Column.FieldType.Name = "Decimal" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub

    Private Sub format_col()
        ' Numeric columns are left-aligned and others centered; this runs after each new result
        ' set because the columns come from whichever query was loaded.
        For i As Integer = 0 To grid.Columns.Count - 1
            If grid.Columns(i).FieldType.Name = "Decimal" Or grid.Columns(i).FieldType.Name = "Int32" Or grid.Columns(i).FieldType.Name = "Int64" Then
                grid.Columns(i).EditSettings = New DevExpress.Xpf.Editors.Settings.TextEditSettings() With {.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Left}
            Else
                grid.Columns(i).EditSettings = New DevExpress.Xpf.Editors.Settings.TextEditSettings() With {.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Center}
            End If
        Next

        grid.HorizontalAlignment = Windows.HorizontalAlignment.Center

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ListBox1.SelectedIndexChanged

        Dim msg As msgbox_wait = New msgbox_wait("دریافت اطلاعات ...", 2, "")
        start = True
        Try

            ' Rebuilds the path from the display name, e.g. item "x" becomes `CurDir()\x.sql`.
            Dim path As String = CurDir() & "\" & ListBox1.SelectedItem & ".sql"

            sql = File.ReadAllText(path).ToString

            ' Plain text replacement pastes the values straight into the SQL, so the file itself
            ' must supply any quotes the values need.
            sql = Replace(sql, "@sal_mali", sal_mali.ToString)
            sql = Replace(sql, "@tarikh_roz", tarikh_persianDatePicker.Text)
            sql = Replace(sql, "@user", id_user.ToString)


            If _noe = 1 Then
                label_chart.Content = ListBox1.SelectedItem
                namayesh(sql)
            Else
                grid.ItemsSource = databasetable(sql).DefaultView
                format_col()

            End If


        Catch ex As Exception
            payam_msgbox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Each call replaces the chart's diagram with a fresh one holding a single bar series. Column
    ''' 0 of each row is the bar value and column 1 its label, e.g. row (12, 'a') gives a bar
    ''' labelled a with height 12. Every value must convert to Double.
    ''' </summary>
    Private Sub namayesh(ByVal sql As String)
        Dim chart_diagram As New XYDiagram2D
        chart_diagram.Series.Clear()
        chart1.Diagram = chart_diagram

        Dim series1 As New BarSideBySideSeries2D
        chart_diagram.Series.Add(series1)


        Dim data As DataTable = databasetable(sql)

        Dim list_row = data.Select().ToList()
        For Each row As DataRow In list_row
            Dim name As String = row.ItemArray(1).ToString
            Dim adad As Double = Convert.ToDouble(row.ItemArray(0).ToString)
            series1.Points.Add(New SeriesPoint(name, adad))

        Next

    End Sub

    Private Sub image_ask_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ask.MouseDown


        ' Captures the whole primary screen, not just this window, and writes it as JPEG only if
        ' the save dialog returns OK. The drawing objects are disposed either way.
        Dim pic As System.Windows.Forms.PictureBox = New System.Windows.Forms.PictureBox
        Dim bmp As System.Drawing.Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        Dim memoryImage As System.Drawing.Bitmap = New System.Drawing.Bitmap(bmp.Width, bmp.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim memoryGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(memoryImage)
        memoryGraphics.CopyFromScreen(bmp.X, bmp.Y, 0, 0, bmp.Size, System.Drawing.CopyPixelOperation.SourceCopy)
        pic.Image = memoryImage

        Dim fileDlg As New System.Windows.Forms.SaveFileDialog
        fileDlg.Title = "Save File"
        fileDlg.FileName = "*.jpg"
        fileDlg.Filter = "Jpeg |*.jpg"
        With fileDlg
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                pic.Image.Save(.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
        End With
        fileDlg.Dispose()
        memoryGraphics.Dispose()
        pic.Image = Nothing
        memoryImage.Dispose()
        pic.Dispose()
    End Sub

    Private Sub tarikh_persianDatePicker_SelectedDateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles tarikh_persianDatePicker.SelectedDateChanged
        ' Once a file has been chosen, a new date reruns it through the selection handler. That
        ' handler ignores its arguments and catches its own errors.
        If start = False Then
            Exit Sub
        End If
        Try
            ListBox1_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub
End Class
