' Binds a list of items to a grid and, when a row is selected, fills three chart series for that
' item with monthly figures from one year back: average unit price from sales, average unit price
' from purchases, and sales volume. Each month is formed from the first seven characters of a date
' and labelled with dbo.name_mah of its last two characters plus its first four. A mouse press on
' image_ask captures the primary screen and offers to save it as a JPEG.
Imports DevExpress.Xpf.Charts
Imports sharik_sql

Public Class nemodar_ravand_ghimatha

    ''' <summary>
    ''' Stays False until Loaded has bound the grid, so only selections after loading collapse
    ''' neshaneh.
    ''' </summary>
    Dim start As Boolean
    Private Sub nemodar_ravand_ghimatha_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' Items whose full_kod starts with '999' are left out; DefaultView yields the DataRowView
        ' items the selection handler casts.
        grid.ItemsSource = databasetable("select full_kod,name from kala where  LEFT(full_kod, 3) <> '999' ").DefaultView

        start = True

    End Sub
    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged

        If start = True Then
            neshaneh.Visibility = Windows.Visibility.Collapsed
        End If

        Try

            ' Clearing first keeps the previous item's points out of the new charts; if anything
            ' below throws, the empty Catch leaves the series cleared.
            kharid.Points.Clear()
            frosh.Points.Clear()
            frosh_tedad.Points.Clear()

            ' The key is placed in SQL text by concatenation, so single quotes are doubled.
            Dim kod_kala = (DirectCast(DirectCast(e, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs).NewItem, DataRowView))("full_kod").ToString.Replace("'", "''")


            ' Every occurrence of sal_mali in the current date string is replaced by the year
            ' before, e.g. "1402/05/10" with sal_mali 1402 becomes "1401/05/10".
            Dim start_tarikh = Replace(tarikh_roz_sal(), sal_mali.ToString, (sal_mali - 1).ToString)


            Dim name = (DirectCast(DirectCast(e, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs).NewItem, DataRowView))("name").ToString

            Dim tabl As DataTable
            Dim row As DataRow

            ' If any row of a month has frosh_ba_tala = 1, fi is SUM(arzesh_kol)/SUM(tedad),
            ' otherwise SUM(ojrat_ril)/SUM(vazn); e.g. arzesh_kol 1000 and 3000 with tedad 1 and 3
            ' give 1000. NULLIF turns a zero divisor into NULL.
            Dim str1 As String = "SELECT  kod_kala, dbo.name_mah(RIGHT(mah1,2)) + left(mah1,4) as mah , CASE WHEN MAX(ba_tala) = 1 THEN SUM(arzesh_kol) / NULLIF (SUM(tedad), 0) " & _
                                 "ELSE SUM(ojrat_ril) / NULLIF (SUM(vazn), 0) END AS fi  FROM  (SELECT  kod_kala, arzesh_kol, tedad, ojrat_ril, vazn, frosh_ba_tala, LEFT(tarikh_frosh, 7) AS mah1, " & _
                                "CASE WHEN frosh_ba_tala = 1 THEN 1 ELSE 0 END AS ba_tala  FROM dbo.frosh  WHERE  kod_kala='" & kod_kala & "' AND (tarikh_frosh >= '" & start_tarikh & "')) AS derivedtbl_1 GROUP BY kod_kala, mah1 order by derivedtbl_1.mah1"

            tabl = databasetable(str1)

            Dim qList = tabl.Select.ToList
            For Each row In qList
                ' Months whose fi is NULL are skipped; column 1 is the month label, column 2 the
                ' price.
                If Not IsDBNull(row.ItemArray(2)) Then frosh.Points.Add(New SeriesPoint(row.ItemArray(1).ToString, System.Convert.ToDouble(row.ItemArray(2).ToString)))
            Next


            ' Same calculation on dbo.kharid, keyed on tarikh and kharid_ba_tala.
            Dim str2 As String = "SELECT kod_kala, dbo.name_mah(RIGHT(mah1,2)) + left(mah1,4) as mah , CASE WHEN MAX(ba_tala) = 1 THEN SUM(arzesh_kol) / NULLIF (SUM(tedad), 0) " & _
                                 "ELSE SUM(ojrat_ril) / NULLIF (SUM(vazn), 0) END AS fi  FROM (SELECT kod_kala, arzesh_kol, tedad, ojrat_ril, vazn, kharid_ba_tala, LEFT(tarikh, 7) AS mah1, " & _
                                 "CASE WHEN kharid_ba_tala = 1 THEN 1 ELSE 0 END AS ba_tala  FROM dbo.kharid  WHERE (kod_kala = '" & kod_kala & "') AND (tarikh >= '" & start_tarikh & "')) " & _
                                 "AS derivedtbl_1 GROUP BY kod_kala, mah1 order by derivedtbl_1.mah1"

            tabl = databasetable(str2)

            Dim qList1 = tabl.Select.ToList
            For Each row In qList1
                If Not IsDBNull(row.ItemArray(2)) Then kharid.Points.Add(New SeriesPoint(row.ItemArray(1).ToString, System.Convert.ToDouble(row.ItemArray(2).ToString)))
            Next


            title1.Content = "روند قیمت های فی خرید و فروش  ( " & name & " ) در 12 ماهه گذشته"

            ' Volume is the summed tedad when any row of the month is flagged, else summed vazn;
            ' isnull makes an empty sum 0, so the loop below needs no NULL check.
            Dim str5 As String = "SELECT  kod_kala, dbo.name_mah(RIGHT(mah1,2)) + left(mah1,4) as mah , CASE WHEN MAX(ba_tala) = 1 THEN  isnull(sum(tedad),0) " & _
                                 "ELSE  isnull(SUM(vazn), 0) END AS tedad  FROM  (SELECT  kod_kala, arzesh_kol, tedad, ojrat_ril, vazn, frosh_ba_tala, LEFT(tarikh_frosh, 7) AS mah1, " & _
                                 "CASE WHEN frosh_ba_tala = 1 THEN 1 ELSE 0 END AS ba_tala  FROM dbo.frosh  WHERE  kod_kala='" & kod_kala & "' AND (tarikh_frosh >= '" & start_tarikh & "')) AS " & _
                                 "derivedtbl_1 GROUP BY kod_kala, mah1 order by derivedtbl_1.mah1"

            tabl = databasetable(str5)

            Dim qList2 = tabl.Select.ToList
            For Each row In qList2
                frosh_tedad.Points.Add(New SeriesPoint(row.ItemArray(1).ToString, System.Convert.ToDouble(row.ItemArray(2).ToString)))
            Next


            title2.Content = " میزان حجمی فروش  ( " & name & " )  در 12 ماهه گذشته"


        Catch ex As Exception

        End Try

    End Sub
    Private Sub image_ask_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ask.MouseDown

        Dim pc As New System.Windows.Forms.PictureBox()

        Dim rec As System.Drawing.Rectangle
        With System.Windows.Forms.Screen.PrimaryScreen
            rec = .Bounds
        End With

        ' The bitmap matches the primary screen bounds, and CopyFromScreen draws it at the bitmap
        ' origin.
        Dim win As New System.Drawing.Bitmap(rec.Width, rec.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim gr As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(win)
        gr.CopyFromScreen(rec.X, rec.Y, 0, 0, rec.Size, System.Drawing.CopyPixelOperation.SourceCopy)
        gr.Dispose()
        pc.Image = win

        With New System.Windows.Forms.SaveFileDialog
            .Title = "Save File"
            .FileName = "*.jpg"
            .Filter = "Jpeg |*.jpg"
            Dim dr As System.Windows.Forms.DialogResult

            dr = .ShowDialog

            If dr = System.Windows.Forms.DialogResult.OK Then
                ' The file is written only when the dialog returns OK.
                pc.Image.Save(.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            End If

            .Dispose()
        End With
        pc.Dispose()
        win.Dispose()

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "گزارش های جامع مدیریتی"

    End Sub
End Class
