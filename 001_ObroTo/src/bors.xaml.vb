' A WPF window, built on DevExpress grids and charts, that records dated capital values in the
' bors table and breaks stored entries for a set of people down by group and name. The top grid
' lists bors rows by date. Selecting a row runs namayesh3, which fills grid3 with per-name totals,
' and filters grid2, which holds the raw entries. Both of those redraw the pie chart from the SQL
' text kept in sql2 or sql3. Adding or deleting a row, or clicking the refresh image, runs
' dbo.bors_update and then reloads all three grids and both charts, while start and jadval3
' control when and from which query those views load.
Imports System.Windows
Imports System.Drawing
Imports DevExpress.Xpf.Charts

Partial Public Class bors

    ''' <summary>
    ''' Stays False until bors_Loaded has filled the grids; grid_SelectedItemChanged exits while it
    ''' is False, so akhar's row-by-row selection during loading runs no queries.
    ''' </summary>
    Private start As Boolean
    Dim noe As Boolean
    ''' <summary>
    ''' Last query text built by namayesh2; chart reuses it as a subquery when jadval3 is False.
    ''' </summary>
    Private sql2 As String
    ''' <summary>
    ''' The quote-escaped date embedded in sql2, kept so chart can swap it for another date by plain
    ''' text replacement.
    ''' </summary>
    Private tarikh_2 As String

    ''' <summary>
    ''' Last aggregate query built by namayesh3; chart and chap wrap it as a subquery, and chap
    ''' builds it first if it is still empty.
    ''' </summary>
    Dim sql3 As String
    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' True shows grid3 and feeds chart and the report from sql3; False shows grid2 and charts from
    ''' sql2. Double-clicking lab_a toggles it.
    ''' </summary>
    Private jadval3 As Boolean = True
    ''' <summary>
    ''' Set after the first toggle, so later toggles only swap visibility without requerying.
    ''' </summary>
    Dim namayesh_aval As Boolean    
    ''' <summary>
    ''' Image path the report is exported to in chap mode 2, then loaded onto the clipboard.
    ''' </summary>
    Private strJPGFile As String

    Dim group_str As String
    Public Sub New()
        start = False

        InitializeComponent()
        Me.Uid = "تراز ماهیانه حساب ها"
    End Sub
    ''' <summary>
    ''' The order matters: the grids load and akhar moves the selection to the last row while start
    ''' is still False, and only then is start set and grid3 filled for the current row. If there is
    ''' no current row the cast throws, and namayesh2 runs with tarikh_roz instead.
    ''' </summary>
    Private Sub bors_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        text_kargozar.Text = read_Write_IniFile("bors", "kod_kargozar", "1003", False)


        grid.Focus()
        grid2.GroupBy("_group")
        grid2.GroupBy("name")
        grid3.GroupBy("_group")
        namayesh()
        akhar()

        start = True
        Try
            namayesh3(CType(grid.CurrentItem, DataRowView)("tarikh").ToString)
        Catch ex As Exception
            namayesh2(tarikh_roz)
        End Try

        chart_taghir_rozareh()
    End Sub

    ''' <summary>
    ''' Focuses and selects each visible row from first to last, leaving the last row (the latest
    ''' date, given namayesh's ordering) selected. Once start is True, each of these selection
    ''' changes can trigger namayesh3, which is why bors_Loaded calls it before setting start.
    ''' </summary>
    Private Sub akhar()
        For i As Integer = 0 To grid.VisibleRowCount - 1
            view.MoveFocusedRow(i)
            grid.SelectItem(view.FocusedRowHandle)
        Next i
    End Sub


    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "ril" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub

    Private Sub namayesh()


        ' Ordered by date and then id, so the last row holds the latest date, which akhar relies
        ' on.
        Dim sql As String = "SELECT id,tarikh,sarmayeh FROM bors order by tarikh,id"

        grid.ItemsSource = databasetable(sql).DefaultView


    End Sub
    ''' <summary>
    ''' An empty date returns without touching grid2 or the chart. The CASE turns a nonzero debit
    ''' into a negative amount and otherwise takes credit: debit 500 gives ril -500, and credit 300
    ''' with debit 0 gives 300. People without a fax value fall into the fixed group label.
    ''' </summary>
    Private Sub namayesh2(ByVal tarikh As String)
        If tarikh = "" Then Exit Sub

        sql2 = "SELECT hesab_asnad_auto.tarikh, hesab_asnad_auto.shomareh, isnull(ashkhas.fax,'سایر سرمایه گذاران') as _group, ashkhas.name, hesab_asnad_auto.sharh, case when  hesab_asnad_auto.debit<>0 then  -hesab_asnad_auto.debit else  hesab_asnad_auto.credit end as ril " &
                       "FROM  hesab_asnad_auto RIGHT OUTER JOIN  ashkhas ON hesab_asnad_auto.tafzil_1 = ashkhas.id " &
                       "WHERE  (NOT (hesab_asnad_auto.noe = 10)) AND (hesab_asnad_auto.moi_id  in (SELECT id  FROM hesab_moi  where sanad_auto in (23902,339))) AND (ashkhas.noe = 4) " &
                       "and (hesab_asnad_auto.tarikh<='" & Replace(tarikh, "'", "''") & "') order by name,tarikh "
        grid2.ItemsSource = databasetable(sql2).DefaultView
        ' Stored in the same escaped form as in sql2, so chart's Replace can find this exact text.
        tarikh_2 = Replace(tarikh, "'", "''")

        chart(tarikh)


    End Sub
    ''' <summary>
    ''' Makes one row per group and name. Entries with an empty atf count as deposits (credit) or
    ''' withdrawals (debit), entries with atf '9899' count as adjustments, and mandeh sums credit
    ''' minus debit. min_sarmayeh is the day-weighted net deposit divided by the total deposit days
    ''' up to tarikh; darsad is the net adjustment divided by that figure, and NULLIF turns a zero
    ''' divisor into NULL instead of an error. Example: a deposit of 1000 made 10 days before tarikh
    ''' gives ril_roz_mosbat 10000, roz_mosbat 10 and min_sarmayeh 1000, and an adjustment credit of
    ''' 50 then gives darsad of 50 over 1000.
    ''' </summary>
    Private Sub namayesh3(ByVal tarikh As String)
        If tarikh = "" Then Exit Sub
        Dim tarikh_sql As String = Replace(tarikh, "'", "''")

        sql3 = "select _group,name,min(tarikh) as tarikh_shoroe,sum(afzayesh_sahm) as afzayesh_sahm ,sum(bardash_sahm) as bardash_sahm,sum(tadil_mosbat) as tadil_mosbat, sum(tadil_manfi) as tadil_manfi,sum(tadil_mosbat)-sum(tadil_manfi) as khales_sod,sum(mandeh) as mandeh,sum(roz_mosbat) as tedad_roz,sum((ril_roz_mosbat-ril_roz_manfi))/(nullif(sum(roz_mosbat),0)) as min_sarmayeh, (sum(tadil_mosbat)-sum(tadil_manfi))/nullif((sum((ril_roz_mosbat-ril_roz_manfi))/(nullif(sum(roz_mosbat),0))),0) as darsad  from ( " _
                & "SELECT        hesab_asnad_auto.tarikh, hesab_asnad_auto.shomareh_update, isnull(ashkhas.fax,'سایر سرمایه گذاران') as _group, ashkhas.name, hesab_asnad_auto.sharh,  " _
                & "case when  hesab_asnad_auto.debit<>0 then  -hesab_asnad_auto.debit else  hesab_asnad_auto.credit end as ril,atf ,case when isnull(atf,'')='' and credit>0 then credit else 0 end as afzayesh_sahm," _
                & "case when isnull(atf,'')='' and debit>0 then debit else 0 end as bardash_sahm ,case when isnull(atf,'')='9899' and credit>0 then credit else 0 end as tadil_mosbat  ,case when isnull(atf,'')='9899' and debit>0 then debit else 0 end as tadil_manfi," _
                & "case when isnull(atf,'')='' and credit>0 then credit* DATEDIFF(y,dbo.engdate(tarikh),dbo.engdate('" & tarikh_sql & "' ))  else 0 end as ril_roz_mosbat ," _
                & "case when isnull(atf,'')='' and debit>0 then debit* DATEDIFF(y,dbo.engdate(tarikh),dbo.engdate('" & tarikh_sql & "' ))  else 0 end as ril_roz_manfi   ," _
                & "case when isnull(atf,'')='' and credit>0 then  DATEDIFF(y,dbo.engdate(tarikh),dbo.engdate('" & tarikh_sql & "' ))  else 0 end as roz_mosbat   ,case when isnull(atf,'')='' and debit>0 then  DATEDIFF(y,dbo.engdate(tarikh),dbo.engdate('" & tarikh_sql & "' ))  else 0 end as roz_manfi ,credit-debit as mandeh " _
                & " FROM  hesab_asnad_auto RIGHT OUTER JOIN  ashkhas ON hesab_asnad_auto.tafzil_1 = ashkhas.id " _
                & " WHERE  hesab_asnad_auto.tarikh<='" & tarikh_sql & "' and (NOT (hesab_asnad_auto.noe = 10)) AND (hesab_asnad_auto.moi_id  in (SELECT id  FROM hesab_moi  where sanad_auto in (23902,339))) AND (ashkhas.noe = 4) " _
                & " ) a group by _group,name"

        grid3.ItemsSource = databasetable(sql3).DefaultView

        chart(tarikh)
    End Sub
    Private Sub chart(ByVal tarikh)
        Try
            Dim pieDiagram0 As New XYDiagram2D()
            Dim d As New DevExpress.Xpf.Charts.SimpleDiagram2D
            d.Series.Clear()
            chart1.Diagram = d
            Dim barSeries As BarSideBySideSeries2D = New BarSideBySideSeries2D()
            Dim rangeBarSeries As RangeBarSideBySideSeries2D = New RangeBarSideBySideSeries2D()
            Dim pieSeries As PieSeries2D = New PieSeries2D()
            d.Series.Add(pieSeries)

            Dim sql As String
            If jadval3 = True Then
                sql = "select _group,sum(mandeh) from (" & sql3 & ") chart group by _group"
            Else
                ' The ORDER BY is stripped because SQL Server rejects it in a derived table
                ' without TOP. Swapping tarikh_2 lets the grid2 chart follow a new date without
                ' rerunning namayesh2: sql2 built for date A and charted with date B sums entries
                ' up to B.
                sql = "select _group,sum(ril) from (" & Replace(Replace(sql2, "order by name,tarikh", ""), tarikh_2, Replace(tarikh, "'", "''")) & ") chart group by _group "
            End If
            Dim dt As DataTable = databasetable(sql)
            Dim mylist As New List(Of DataRow)(dt.Select())
            For Each dr As DataRow In mylist

                Dim _group As String = dr.ItemArray(0).ToString
                Dim tedad As Double = Convert.ToDouble(dr.ItemArray(1).ToString)
                pieSeries.Points.Add(New DevExpress.Xpf.Charts.SeriesPoint(_group, tedad))
            Next
            chart1.Visibility = Windows.Visibility.Visible

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' An empty date falls back to shoroe_sal. After the procedure runs, the method reloads the top
    ''' grid, selects its last row, clears both lower-grid filters and rebuilds both lower views at
    ''' the latest bors date, whatever date was passed in. Any failure shows the exception message
    ''' instead of the success text.
    ''' </summary>
    Private Sub update_bors(ByVal tarikh As String)
        Try


            If tarikh = "" Then tarikh = shoroe_sal

            Dim kargozar As String = text_kargozar.Text
            ' The broker code is passed only when it has at least four characters and chek_karmozd
            ' is ticked; otherwise an empty string is sent.
            If Len(kargozar) < 4 Or chek_karmozd.IsChecked = False Then kargozar = ""

            sqlExecute("exec dbo.bors_update '" & Replace(tarikh, "'", "''") & "','" & Replace(kargozar, "'", "''") & "','" & id_user & "'")
            namayesh()
            akhar()
            grid2.FilterString = Nothing
            grid3.FilterString = Nothing
            namayesh2(tak_Data("select max(tarikh) from bors "))
            namayesh3(tak_Data("select max(tarikh) from bors "))
            chart_taghir_rozareh()
            payam_msgbox(" سود سهامداران تا تاریخ" & tarikh & "  محاسبه گردید و سند تعدیلات سود و زیان سرمایه صادر شد .تاریخ های بعدی هم آپدیت شد")
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub
    Private Sub afzodan_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click
        Try
            ' A row is inserted only for a positive value, but update_bors runs either way, so a
            ' zero value just recomputes from the picked date.
            If arzesh.EditValue > 0 Then sqlExecute("INSERT INTO bors  (tarikh,sarmayeh) VALUES ('" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'," & arzesh.EditValue & ")")
            update_bors(tarikh_persianDatePicker.text)
            arzesh.Focus()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' After confirmation, Delete removes the bors row and the matching adjustment entries on that
    ''' same date, then recomputes from the nearest earlier bors date.
    ''' </summary>
    Private Sub grid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles grid.KeyDown
        Try
            If e.Key = System.Windows.Input.Key.Delete Then
                Dim moj As String = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
                If msgbox_eslah(" آیا مایلید استعلام تاریخ   " & moj & " حذف شود ؟ ", 4, "حذف استعلام بورسی") = Windows.Forms.DialogResult.Yes Then
                    sqlExecute("delete bors where id ='" & Replace(CType(grid.CurrentItem, DataRowView)("id").ToString, "'", "''") & "'")
                    sqlExecute("delete hesab_asnad_auto where tarikh='" & Replace(moj, "'", "''") & "' and atf='9899' and id_other ='13'")
                    Dim tarikh = tak_Data("select top(1) tarikh from bors where tarikh<'" & Replace(moj, "'", "''") & "' order by tarikh DESC")
                    update_bors(tarikh)
                End If

            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Requeries grid3 for the new date but only filters grid2 to rows up to that date, without
    ''' reloading it.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        If grid.VisibleRowCount = 0 Or Not start Then Exit Sub
        namayesh3(CType(e.NewItem, DataRowView)("tarikh").ToString)

        grid2.FilterString = "tarikh <='" & CType(e.NewItem, DataRowView)("tarikh").ToString & "'"
    End Sub


    ''' <summary>
    ''' Enter becomes a simulated Tab press and release (flag 2 is key-up), which moves focus to the
    ''' next control.
    ''' </summary>
    Private Sub arzesh_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles arzesh.KeyDown

        If e.Key = System.Windows.Input.Key.Enter Then

            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub


    ''' <summary>
    ''' Recomputes from the selected row's date; with no current row the cast throws and nothing
    ''' happens.
    ''' </summary>
    Private Sub image_refresh_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        Try

            update_bors(CType(grid.CurrentItem, DataRowView)("tarikh").ToString)
            akhar()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub lab_a_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles lab_a.MouseDoubleClick
        jadval3 = Not jadval3
        If jadval3 = True Then
            grid2.Visibility = Windows.Visibility.Collapsed
            grid3.Visibility = Windows.Visibility.Visible
            ' Only the first toggle requeries; after that, each grid keeps whatever it last
            ' loaded.
            If namayesh_aval = False Then namayesh3(CType(grid.CurrentItem, DataRowView)("tarikh").ToString)
        Else
            grid3.Visibility = Windows.Visibility.Collapsed
            grid2.Visibility = Windows.Visibility.Visible
            If namayesh_aval = False Then namayesh2(CType(grid.CurrentItem, DataRowView)("tarikh").ToString)
        End If
        namayesh_aval = True
    End Sub

    ''' <summary>
    ''' Plots one point per top-grid row: the summed credit minus debit of adjustment entries on
    ''' exactly that date, with one query per row. Any failure ends the loop and keeps the points
    ''' already added.
    ''' </summary>
    Private Sub chart_taghir_rozareh()
        Dim pieDiagram0 As New XYDiagram2D()
        pieDiagram0.Series.Clear()
        chart0.Diagram = pieDiagram0

        Dim lineSeries As PointSeries2D = New PointSeries2D()
        lineSeries.LabelsVisibility = False
        pieDiagram0.Series.Add(lineSeries)
        Try
            For x As Integer = 0 To grid.VisibleRowCount - 1
                Dim _tarikh As String = grid.GetCellValue(x, "tarikh").ToString
                Dim tedad As Double = tak_Data("SELECT  sum(credit-debit) " &
                    "FROM  hesab_asnad_auto RIGHT OUTER JOIN  ashkhas ON hesab_asnad_auto.tafzil_1 = ashkhas.id " &
                    "WHERE atf='9899' and (NOT (hesab_asnad_auto.noe = 10)) AND " &
                    " (hesab_asnad_auto.moi_id  in (SELECT id  FROM hesab_moi  where sanad_auto in (23902,339))) AND (ashkhas.noe = 4) and  (hesab_asnad_auto.tarikh='" & Replace(_tarikh, "'", "''") & "') ")
                lineSeries.Points.Add(New DevExpress.Xpf.Charts.SeriesPoint(_tarikh, tedad))

            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mode 1 opens the ribbon print preview.
    ''' </summary>
    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        chap(1)
    End Sub
    ''' <summary>
    ''' The path to the Telegram executable comes from the ini file, or is asked for and saved when
    ''' missing. The report is exported to strJPGFile and loaded with OnLoad caching, so the file is
    ''' read fully at EndInit. It is then put on the clipboard and Telegram is started, ready for
    ''' pasting.
    ''' </summary>
    Private Sub image_telegram_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_telegram.MouseDown
        If grid.VisibleRowCount = 0 Then payam_msgbox("اطلاعات وجود ندارد") : Exit Sub

        Dim tel As String = read_Write_IniFile("frosh", "telegram", "", False)
        If tel = "" Then
            tel = Open_Files_telegram()
            read_Write_IniFile("frosh", "telegram", tel, True)
        End If


        ' An empty path here means nothing was chosen, so nothing is exported.
        If tel = "" Then Exit Sub
        Clipboard.Clear()
        strJPGFile = get_strJPGFile()
        chap(2)
        Try
            Dim b As New System.Windows.Media.Imaging.BitmapImage()
            b.BeginInit()
            b.CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad
            b.UriSource = New System.Uri(strJPGFile)
            b.EndInit()
            Clipboard.SetImage(b)
            ' tel holds "folder***exe". For "C:\T\a.exe***a.exe", dirapp is "C:\T\a.exe" and
            ' appname is "a.exe". Without "***", InStr returns 0, Left throws, and the Catch clears
            ' the stored entry and shows the error.
            Dim dirapp As String = Left(tel, InStr(tel, "***") - 1)
            Dim appname As String = Right(tel, Len(tel) - (Len(dirapp) + 3))
            If appname.ToString = "" Then
                read_Write_IniFile("frosh", "telegram", "", True)
                payam_msgbox("مشکل در نام فایل اجرایی تلگرام ..دوباره اقدام شود")
                Exit Sub
            End If
            Dim proc As New Process
            proc.StartInfo.UseShellExecute = True
            ' Removing the exe name from dirapp leaves its folder, e.g. "C:\T\a.exe" becomes
            ' "C:\T\".
            proc.StartInfo.WorkingDirectory = Replace(dirapp, appname, "")
            proc.StartInfo.FileName = appname
            proc.Start()
        Catch ex As Exception
            khata_telegram(tel, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the report for the group of the current row in whichever lower grid is showing. The
    ''' rows always come from sql3 filtered to that group, even when grid2 is showing. Mode 2
    ''' exports an image and returns; any other value opens a preview. Any error, including having
    ''' no current row, shows the message asking the user to choose from within a group.
    ''' </summary>
    Private Sub chap(ByVal noe)
        Try

            Dim rprt As New print_bors
            Dim _pic As String = ""
            Dim _group As String = ""
            If jadval3 = True Then
                _group = CType(grid3.CurrentItem, DataRowView)("_group").ToString


            Else
                _group = CType(grid2.CurrentItem, DataRowView)("_group").ToString
            End If
            Try

                _pic = tak_Data("SELECT TOP 1 image_kod froM View_ashkhas  where  isnull(fax,'سایر سرمایه گذاران')  =N'" & Replace(_group, "'", "''") & "'")
            Catch ex As Exception
            End Try
            ' An empty image code, or only the folder part, falls back to picture 0.png.
            If _pic = "" Or _pic = "\pic_People\" Then _pic = "\pic_People\" & "0" & ".png"


            _pic = server_dir() & _pic
            rprt.pic.Image = New Bitmap(_pic)

            rprt.t_gozaresh.Text = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
            If sql3 = "" Then namayesh3(CType(grid.CurrentItem, DataRowView)("tarikh").ToString)
            Dim sql As String = "select _group as name,name as sharh,tarikh_shoroe as tarikh,afzayesh_sahm as variz ,bardash_sahm as bardasht,khales_sod as sood,mandeh ,tedad_roz as tedad,min_sarmayeh as min,darsad from  (" & sql3 & ") chap  where chap._group=N'" & Replace(_group, "'", "''") & "' order by tarikh_shoroe"
            rprt.DataSource = databasetable(sql)


            Dim printTool As New DevExpress.XtraReports.UI.ReportPrintTool(rprt)
            Try

                If noe = 2 Then
                    printTool.Report.CreateDocument(False)
                    printTool.PrintingSystem.ExportToImage(strJPGFile)
                    ' Exit Sub inside Try still runs Finally, so the tool and the picture are
                    ' disposed in both modes.
                    Exit Sub
                End If
                printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                printTool.ShowRibbonPreviewDialog()

            Finally
                If printTool IsNot Nothing Then
                    CType(printTool, IDisposable).Dispose()

                End If
                ' A Bitmap loaded from a file keeps that file open until it is disposed.
                rprt.pic.Image.Dispose()
            End Try
        Catch ex As Exception
            payam_msgbox("برای چاپ لطفا از داخل گروه انتخاب بفرمایید")
        End Try

    End Sub
  

    ''' <summary>
    ''' The &gt; "" test is a string comparison, true for any non-empty text, so only a non-empty
    ''' code is written back to the ini file.
    ''' </summary>
    Private Sub text_kargozar_LostFocus(sender As Object, e As RoutedEventArgs) Handles text_kargozar.LostFocus
        If text_kargozar.Text > "" Then
            Dim x As String = read_Write_IniFile("bors", "kod_kargozar", text_kargozar.Text, True)
        End If
    End Sub


End Class
