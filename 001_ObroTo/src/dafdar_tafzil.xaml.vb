' A ledger window for one detail account. On load it fills a combo with the entries a database
' function returns for the shared account name, then shows the selected entry's vouchers in a
' grid. namayesh finds the group and account ids by lookup queries, fills the header labels,
' stores its query in the shared sql_where_daftar, loads the grid and writes running balances. The
' print handler reuses that stored query, so it depends on namayesh having run first. Shared
' values carry a preset account in and the chosen voucher out, and unloading clears the preset.
Imports System
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Ink
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Grid
Imports System.Data
Imports System.Windows.Forms
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports Microsoft.Win32
Imports System.Management
Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports Intek.PcPosLibrary.Printer
Imports System.Drawing.Printing

Public Class dafdar_tafzil

    Sub New()
        InitializeComponent()
        ' Uid doubles as the title that image_excel passes to the grid export.
        Me.Uid = "دفتر حساب"

    End Sub

    Private Sub dafdar_tafzil_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
        ' The shared grid filter gets the date column name and this grid.
        filter_grid.n_fild = "tarikh"
        filter_grid.n_grid = grid
        grid.Focus()
        Try
            ' Single quotes in the name are doubled so it can sit inside the N'...' literal. The
            ' column is aliased as name.
            combo_tafzil.ItemsSource = takdata_execute_table.databasetable("Select  moi_title  as name  from  dbo.moinhaye_tafzili_moshakhas (N'" & Replace(name_hesab_daftar, "'", "''") & "' ) ").DefaultView
            ' An account with no entries this year gives an empty list and an empty ledger.
            If combo_tafzil.Items.Count = 0 Then Exit Try
            ' In VB a non-empty string compares greater than "", and Nothing counts as empty, so
            ' this tests for a preset account.
            If name_hesab_moein > "" Then
                combo_tafzil.SelectedValue = name_hesab_moein
                namayesh(name_hesab_moein, name_hesab_daftar)
            Else
                ' With no preset, the first entry is shown.
                combo_tafzil.SelectedIndex = 0
                Dim moein As String = combo_tafzil.SelectedValue.ToString
                namayesh(moein, name_hesab_daftar)
            End If


        Catch ex As Exception
            System.Windows.MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the ledger for an account title (moein) and a detail account name (tafzili). It fills
    ''' the header labels and sets column captions to match the account.
    ''' </summary>
    Private Sub namayesh(moein As String, tafzili As String)
        Dim sum_ As Double
        Dim row_ As Integer
        Dim moein_id, kol_id, tafzili_id, deletequery As String
        Dim m_bed As Integer
        deletequery = ""
        ' The group id is the first four characters of the matching account id, so an account id
        ' starting 1101 looks up group 1101.
        kol_id = takdata_execute_table.tak_Data("select top(1) kol_title from hesab_kol where id in ( select left(id,4) from hesab_moi where moi_title=N'" & Replace(moein, "'", "''") & "' ) ")

        ' The all-accounts entry shows fixed group text and passes account id 0 to the voucher
        ' filter.
        If combo_tafzil.SelectedValue.ToString = "کل حساب" Then
            kol_id = "کل حسابها"
            moein_id = "0"
        Else
            ' Titles starting with this 19-character prefix skip the lookup and use the fixed id
            ' 239.
            If Microsoft.VisualBasic.Left(moein, 19) = "صورت حساب طلب و بده" Then
                kol_id = "کل حسابهای دریافتی و پرداختی"
                moein_id = "239"
            Else
                moein_id = takdata_execute_table.tak_Data("select top(1) id from hesab_moi  where moi_title=N'" & Replace(moein, "'", "''") & "' order by id")
            End If
        End If
        ' A preset account overrides the all-accounts entry's title and id. The group label keeps
        ' the all-accounts text set above.
        If name_hesab_moein > "" And combo_tafzil.SelectedValue.ToString = "کل حساب" Then
            moein = name_hesab_moein
            moein_id = takdata_execute_table.tak_Data("select top(1) id from hesab_moi  where moi_title=N'" & Replace(moein, "'", "''") & "' order by id")
        End If

        label_kol.Content = kol_id
        label_moein.Content = moein
        ' When several rows share a name, the lowest id wins because of the ordering.
        tafzili_id = takdata_execute_table.tak_Data("SELECT TOP(1) id  FROM View_hesab_tafzili  where name=N'" & Replace(tafzili, "'", "''") & "' order by id")
        label_tafzili.Content = tafzili

        deletequery = " where moi_title=N'" & moein & "' and tafzil_1_name=N'" & tafzili & "'"
        ' With a preset account and no matching detail id, only rows whose tafzil_1 is 0 are kept
        ' (-1, inside the function, so its running balance counts those rows alone).
        If name_hesab_moein > "" And tafzili_id = "0" Then
            sql_where_daftar = "select * from dbo.vouch_filter_for_dafater('" & moein_id & "','-1',0,0)"
        Else
            sql_where_daftar = "select * from dbo.vouch_filter_for_dafater('" & moein_id & "','" & tafzili_id & "',0,0)"
        End If
        ' The query is also kept in sql_where_daftar, because the print handler re-runs it for the
        ' report and its balance.
        grid.ItemsSource = takdata_execute_table.databasetable(sql_where_daftar)
        ' Running balance over all rows in grid order: debit 100 then credit 30 gives 70, and a
        ' further credit 50 gives 20. It is written only here, so re-sorting or filtering the grid
        ' later leaves the stale values in place.
        For row_ = 0 To grid.DataController.VisibleListSourceRowCount - 1
            sum_ = sum_ + grid.GetCellValue(row_, grid.Columns("debit")) - grid.GetCellValue(row_, grid.Columns("credit"))
            grid.SetCellValue(row_, "mandeh", sum_)
        Next

        ' Captions change only when noe_hesabdari is 0. Otherwise they keep whatever an earlier
        ' call set. The first accounts flagged 901 and 902 get weight captions, and every other
        ' account gets amount captions.
        If noe_hesabdari = 0 Then

            Dim mozoiat_sath_1 = takdata_execute_table.tak_Data("SELECT TOP (1) id  FROM  dbo.hesab_moi  WHERE  (sanad_auto = 901)").ToString
            Dim mozoiat_sath_2 = takdata_execute_table.tak_Data("SELECT TOP (1) id  FROM  dbo.hesab_moi  WHERE  (sanad_auto = 902)").ToString

            If moein_id = mozoiat_sath_1 Or moein_id = mozoiat_sath_2 Then
                fild_debit.Header = "وزن بدهکار به سوت"
                fild_credit.Header = "وزن بستانکار به سوت"

            Else
                fild_debit.Header = "مبلغ بدهکار"
                fild_credit.Header = "مبلغ بستانکار"
                m_bed = 0

            End If
        End If

    End Sub

    Private Sub combo_tafzil_SelectionChanged(sender As Object, e As Windows.Controls.SelectionChangedEventArgs) Handles combo_tafzil.SelectionChanged
        Try
            ' Empty combo text means nothing is chosen yet. Errors from namayesh are swallowed
            ' silently here.
            If combo_tafzil.Text = "" Then Exit Sub
            Dim moein = combo_tafzil.SelectedValue
            namayesh(moein, name_hesab_daftar)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub grid_MouseDoubleClick(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' Stores the current row's voucher number, date and detail name in shared values. Any
            ' failure, such as no current row, is silently ignored.
            shomareh_sanad_namayesh = Convert.ToInt32(CType(grid.CurrentItem, System.Data.DataRowView)("shomareh").ToString())
            tarikh_sanad_hesabdari = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh").ToString()
            name_hesab_daftar = label_tafzili.Content.ToString

            shomareh_sanad_hesabdari = shomareh_sanad_namayesh
            wind_nemoneh_box.Text = "اسناد حسابداری"
        Catch ex As Exception

        End Try

    End Sub

    Private Sub image_print_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles image_print.MouseDown
        Try

            Dim rep As New print_hesab
            Dim bedehi As Double
            Dim image_tafzili As String = ""
            Try
                ' The picture comes from the person whose id matches the current row's tafzil_1. A
                ' lookup failure leaves the path empty.
                image_tafzili = takdata_execute_table.tak_Data("SELECT TOP 1 image_kod froM View_ashkhas  where id ='" & Replace(CType(grid.CurrentItem, System.Data.DataRowView)("tafzil_1").ToString, "'", "''") & "'")
            Catch ex As Exception
            End Try
            ' An empty path or a bare folder falls back to 0.png, and the server directory is put
            ' in front. A missing file makes the Bitmap throw, which reaches the outer message
            ' box.
            If image_tafzili = "" Or image_tafzili = "\pic_People\" Then
                image_tafzili = "\pic_People\0.png"
            End If
            image_tafzili = serverdir.server_dir() & image_tafzili
            rep.XrPictureBox1.Image = New System.Drawing.Bitmap(image_tafzili)

            Dim sql_ As String = sql_where_daftar & " order by tarikh,shomareh,moi_id,tafzil_1,debit,credit,id"
            rep.DataSource = takdata_execute_table.databasetable(sql_)
            ' Balance is total debit minus total credit over the same query. For example, debits
            ' 100 and credits 130 give -30, shown as 30 with the creditor word. N0 groups
            ' thousands with no decimals.
            bedehi = Convert.ToDouble(takdata_execute_table.tak_Data("SELECT sum(debit)-sum(credit) from  ( " & sql_where_daftar & " ) tt"))
            If bedehi < 0 Then
                rep.XrLabel14.Text = " مانده " & String.Format("{0:N0}", bedehi * -1) & " بستانکار "
            Else
                rep.XrLabel14.Text = " مانده " & String.Format("{0:N0}", bedehi) & " بدهکار "
            End If

            ' The preview dialog is modal, so the image and report are disposed only after it
            ' closes.
            Using tool As ReportPrintTool = New ReportPrintTool(rep)
                tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                tool.ShowRibbonPreviewDialog()
            End Using
            rep.XrPictureBox1.Image.Dispose()
            rep.Dispose()
        Catch ex As Exception
            System.Windows.MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        model_print_grid.printgrid(grid, Me.Uid, label_tafzili.Content)
    End Sub


    Private Sub dafdar_tafzil_Unloaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Unloaded
        ' Clearing the preset means the next opening without one shows the combo's first entry.
        name_hesab_moein = ""
    End Sub
End Class
