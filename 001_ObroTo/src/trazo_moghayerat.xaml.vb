' Reconciles trazo rows with frosh rows in a WPF screen that has two grids, several confirmation
' prompts and four switchable report panels. update_grid clears old trazo rows and then reloads
' both grids; every action that writes to the database calls it again so the grids match the
' tables. When a cell is edited in grid, view_CellValueChanged copies the row's trazo and id, the
' typed value and the column name into fields, then calls save_chang, which reads those fields to
' link the trazo row to a frosh id. The two chart routines read frosh totals for the date in their
' own picker and fill three series each.
Imports DevExpress.Xpf.Core.Commands
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Windows.Media.Animation
Imports System.Text.RegularExpressions


Imports System.Data.SqlClient
Imports System.Windows.Input
Imports System.Linq

Public Class trazo_moghayerat


    Dim row_chang As Object
    ''' <summary>
    ''' These fields hold only the most recent edit, so save_chang must run straight after
    ''' view_CellValueChanged sets them.
    ''' </summary>
    Dim new_value As String = "", col_chang_name As String = ""
    ''' <summary>
    ''' These are Integers but are assigned the ToString of grid cells, so VB converts them; a value
    ''' that is not numeric throws before save_chang is reached.
    ''' </summary>
    Dim _trazo, id_trazo As Integer

    Private ReadOnly mScanKeyConverter As Object = New KeyConverter()
    ''' <summary>
    ''' Number of the visible report panel, from 1 to 4; the image handler wraps it back to 1 after
    ''' 4.
    ''' </summary>
    Dim safheh As Integer = 1

    Private Sub trazo_moghayerat_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            ' update_grid catches its own errors, so a failed load only leaves the grids empty.
            update_grid()

        Catch ex As Exception

        End Try

    End Sub

    Public Sub update_grid()
        Try
            ' Removes trazo rows older than the eleven-day window before reading, so grid and
            ' grid1 cover about the same span of dates.
            takdata_execute_table.sqlExecute(" delete FROM trazo  where dbo.fardate(time)< dbo.fardate(GETDATE()-11)")

            ' Shows only unlinked rows (id_frosh = 0) whose fardate year prefix equals sal_mali;
            ' time is displayed as the last two fardate characters in brackets, then hh:mi from
            ' CONVERT style 114 cut to CHAR(5), for example (07)14:35.
            grid.ItemsSource = takdata_execute_table.databasetable("SELECT [id],[ghorfeh],[trazo],[factor],[code],[name],[vazn],[fi],[ril],[jam],'('+right(dbo.Fardate(time),2)+')'+CONVERT(CHAR(5),[time],114)  as [time],[id_frosh]  FROM trazo  where id_frosh=0  and left(dbo.fardate([time]),4)='" & Module_dadeha.sal_mali & "'")

            ' fi is arzesh_kol divided by tedad, so a row whose tedad is zero makes the query fail
            ' and the Catch leaves grid1 unchanged.
            grid1.ItemsSource = takdata_execute_table.databasetable("SELECT dbo.frosh.id, dbo.kala.name, dbo.kala.barcode, dbo.frosh.tarikh_frosh, dbo.frosh.frosh_shomareh_factor, dbo.frosh.tedad,dbo.frosh.arzesh_kol/dbo.frosh.tedad as fi, dbo.frosh.arzesh_kol, dbo.frosh.bayegani  FROM  dbo.frosh LEFT OUTER JOIN  dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod  WHERE ((dbo.frosh.sharh_kala_dar_in_kharid = N'ترازو نامشخص') or (dbo.frosh.sharh_kala_dar_in_kharid = N'ترازو')) AND (dbo.frosh.bayegani = N'" & Module_dadeha.sal_mali & "') and   dbo.frosh.tarikh_frosh > dbo.fardate(GETDATE()-11) ")

        Catch ex As Exception

        End Try
    End Sub
    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        row_chang = e.Row
        ' row_chang has already been stored at this point; negative handles, such as the new-item
        ' or group rows, go no further.
        If e.RowHandle < 0 Then Exit Sub
        Try

            _trazo = DirectCast(e.Row, System.Data.DataRowView).Item("trazo").ToString
            id_trazo = DirectCast(e.Row, System.Data.DataRowView).Item("id").ToString

            Try
                ' A null e.Value becomes an empty string, which save_chang treats as nothing to
                ' save, but only after its confirmation prompt has been shown.
                new_value = e.Value.ToString

            Catch ex As Exception
                new_value = ""
            End Try
            col_chang_name = e.Column.FieldName


            save_chang()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Links the edited trazo row to a frosh id. Users whose noe_user is above 2 are refused. The
    ''' confirmation is asked before new_value is checked, so the prompt appears even for an empty
    ''' edit.
    ''' </summary>
    Private Sub save_chang()
        If Module_dadeha.noe_user > 2 Then
            module_payamha.payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Exit Sub
        End If
        If module_payamha.msgbox_eslah("آیا مطمئن هستید که این فروش (ترازو) با فروش ( حسابداری ) با آی دی   " + new_value + " یکسان است ؟ ", 4, "تطبیق فروش ترازو با حسابداری") <> MessageBoxResult.Yes Then Exit Sub

        If col_chang_name > "" And new_value > "" Then
            Try

                Dim id_frosh As Long
                If Not Long.TryParse(new_value, id_frosh) Then
                    module_payamha.payam_msgbox("شماره آی دی پیدا نشد")
                    Exit Sub
                End If
                ' The value is rebuilt from the parsed Long so only a plain number reaches the
                ' SQL; for example, " 0042" becomes 42.
                new_value = id_frosh.ToString

                ' isnull(sum(1),0) returns 0 rather than null when nothing matches. The id must
                ' belong to this sal_mali and still carry one of the two marker descriptions.
                If takdata_execute_table.tak_Data("select isnull(sum(1),0)  from   frosh  WHERE  (dbo.frosh.bayegani = N'" & Module_dadeha.sal_mali & "') and ((dbo.frosh.sharh_kala_dar_in_kharid = N'ترازو نامشخص') or (dbo.frosh.sharh_kala_dar_in_kharid = N'ترازو')) AND  id=" & new_value) = "0" Then
                    module_payamha.payam_msgbox("شماره آی دی پیدا نشد")
                    Exit Sub
                End If

                ' The description is rewritten to the marker, a space and the trazo number; for
                ' example, trazo 3 gives the marker followed by " 3". It then no longer equals
                ' either marker, so the row drops out of grid1.
                Dim c_9 As String = "update frosh set sharh_kala_dar_in_kharid =N'ترازو " + _trazo.ToString + "' where id = '" + new_value + "'"
                takdata_execute_table.sqlExecute(c_9)

                ' The two updates run as separate statements; if this one fails, the frosh row
                ' keeps its new description, the trazo row stays unlinked and the error is shown.
                c_9 = "update trazo set id_frosh='" + new_value + "' where id = " & id_trazo

                takdata_execute_table.sqlExecute(c_9)


                update_grid()
            Catch ex As Exception
                module_payamha.payam_msgbox(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Delete removes the current row by its id after the permission check and a confirmation. With
    ''' no current row, reading Item throws and the message is shown.
    ''' </summary>
    Private Sub grid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles grid.PreviewKeyDown
        If (e.Key = Key.Delete) Then

            If Module_dadeha.noe_user > 2 Then
                module_payamha.payam_msgbox("دسترسی برای شما تعریف نشده است ")
                Exit Sub
            End If
            If module_payamha.msgbox_hazf("آیا مایلید که این فروش (ترازو) را حذف کنید  ؟ ", 4, "حذف فروش ترازو") <> MessageBoxResult.Yes Then Exit Sub

            Try

                Dim c_9 As String = "delete trazo where  id =" + DirectCast(grid.CurrentItem, System.Data.DataRowView).Item("id").ToString
                takdata_execute_table.sqlExecute(c_9)


                update_grid()
            Catch ex As Exception
                module_payamha.payam_msgbox(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Runs after the permission check and two confirmations. It deletes every trazo row of any
    ''' year, then empties the description of this year's frosh rows still carrying either marker;
    ''' rows already linked keep their "marker number" text.
    ''' </summary>
    Private Sub image_ok_frosh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ok_frosh.MouseDown

        If Module_dadeha.noe_user > 2 Then
            module_payamha.payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Exit Sub
        End If
        If module_payamha.msgbox_eslah("آیا  همه ترازوها غیر فعال هستند و تمام فروش ها ثبت شده است   ؟ ", 4, " کنترل ترازوها") <> MessageBoxResult.Yes Then Exit Sub

        If module_payamha.msgbox_hazf("آیا مایلید اطلاعات  مغایرت ترازو حذف شود  ؟ ", 6, "حذف مغایرات ترازو ها") <> MessageBoxResult.Yes Then Exit Sub

        ' These statements run outside any Try, so a database error here is not caught in this
        ' handler.
        takdata_execute_table.sqlExecute("delete trazo ")
        takdata_execute_table.sqlExecute("update  frosh  set sharh_kala_dar_in_kharid=''  WHERE  (dbo.frosh.bayegani = N'" & Module_dadeha.sal_mali & "') and ((dbo.frosh.sharh_kala_dar_in_kharid = N'ترازو نامشخص') or (dbo.frosh.sharh_kala_dar_in_kharid = N'ترازو')) ")


        update_grid()


    End Sub

    ''' <summary>
    ''' All four images share this handler: each click moves 1 to 2 to 3 to 4 and back to 1, and
    ''' only the matching panel is made visible.
    ''' </summary>
    Private Sub image_sayer_gozaresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_sayer_gozaresh.MouseDown, image_sayer_gozaresh_2.MouseDown, image_sayer_gozaresh_3.MouseDown, image_sayer_gozaresh_4.MouseDown
        safheh += 1
        If safheh > 4 Then safheh = 1

        If safheh = 1 Then
            stack_gogaresh_4.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_3.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_2.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_1.Visibility = Windows.Visibility.Visible
        End If
        If safheh = 2 Then
            stack_gogaresh_4.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_3.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_1.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_2.Visibility = Windows.Visibility.Visible

            ' Reloaded on every visit. Because the filter uses frosh columns, trazo rows with no
            ' matching frosh give a null difference and are dropped. Example: arzesh_kol 50000 and
            ' ril 48500 gives ekhtelaf 1500 and the row is shown; 49500 gives 500 and it is
            ' hidden.
            grid_2.ItemsSource = takdata_execute_table.databasetable("SELECT  dbo.trazo.time, dbo.trazo.trazo, dbo.trazo.factor, dbo.trazo.name, dbo.trazo.vazn, dbo.trazo.ril, dbo.frosh.frosh_shomareh_factor, dbo.frosh.tedad, dbo.frosh.arzesh_kol,  dbo.frosh.arzesh_kol - dbo.trazo.ril AS ekhtelaf FROM  dbo.trazo LEFT OUTER JOIN  dbo.frosh ON dbo.trazo.id_frosh = dbo.frosh.id  WHERE  (dbo.frosh.arzesh_kol - dbo.trazo.ril  > 1000  or  dbo.frosh.arzesh_kol - dbo.trazo.ril  <- 1000  )")
        End If

        If safheh = 3 Then
            stack_gogaresh_4.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_2.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_1.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_3.Visibility = Windows.Visibility.Visible
            namayesh_chart()
        End If

        If safheh = 4 Then
            stack_gogaresh_3.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_2.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_1.Visibility = Windows.Visibility.Collapsed
            stack_gogaresh_4.Visibility = Windows.Visibility.Visible
            namayesh_chart2()
        End If


    End Sub

    ''' <summary>
    ''' Clears S1 to S3 first, so a repeated call replaces the points instead of adding to them.
    ''' </summary>
    Private Sub namayesh_chart()


        S1.Points.Clear()
        S2.Points.Clear()
        S3.Points.Clear()

        ' Only rows without tarikh_bargasht are counted. Descriptions containing the marker keep
        ' their own label and all others share one fixed label, but grouping is on the raw
        ' description, so several different descriptions can give points with the same label.
        Dim m_1 As String = "SELECT  case when    (sharh_kala_dar_in_kharid LIKE N'%' + N'ترازو' + N'%')  then sharh_kala_dar_in_kharid  else  'سایر فروش'  end AS trazo, SUM(arzesh_kol) AS frosh, SUM(ghimat_tamam_shodeh_frosh) AS kharid, SUM(arzesh_kol - ghimat_tamam_shodeh_frosh) AS sod  FROM dbo.frosh WHERE  (ISNULL(tarikh_bargasht, N'') = N'') AND  (tarikh_frosh = N'" & sql_matn(tarikh_persianDatePicker.text) & "') GROUP BY sharh_kala_dar_in_kharid   ORDER BY trazo"

        Try


            Dim ss = From row In takdata_execute_table.databasetable(m_1)
            For Each roow In ss.ToList
                Dim ser_name As String = roow.ItemArray(0).ToString
                Dim ser_data1, ser_data2, ser_data3 As Double
                ser_data1 = Convert.ToDouble(roow.ItemArray(1).ToString)
                ser_data2 = Convert.ToDouble(roow.ItemArray(2).ToString)
                ser_data3 = Convert.ToDouble(roow.ItemArray(3).ToString)
                S1.Points.Add(New DevExpress.Xpf.Charts.SeriesPoint(ser_name, ser_data1))
                S2.Points.Add(New DevExpress.Xpf.Charts.SeriesPoint(ser_name, ser_data2))
                S3.Points.Add(New DevExpress.Xpf.Charts.SeriesPoint(ser_name, ser_data3))
            Next
        Catch ex As Exception

        End Try


    End Sub

    Private Sub namayesh_chart2()


        S11.Points.Clear()
        S12.Points.Clear()
        S13.Points.Clear()

        ' Groups by kod_kala with MAX(kala.name) as the label; returned rows are included here,
        ' unlike in namayesh_chart, and a code with no kala row gets an empty label.
        Dim m_1 As String = "SELECT  MAX(kala.name) AS name, SUM(frosh.arzesh_kol) AS frosh, SUM(frosh.ghimat_tamam_shodeh_frosh) AS kharid, SUM(frosh.arzesh_kol - frosh.ghimat_tamam_shodeh_frosh) AS sod FROM  frosh LEFT OUTER JOIN  kala ON frosh.kod_kala = kala.full_kod WHERE   (frosh.tarikh_frosh = N'" & sql_matn(tarikh_persianDatePicker2.text) & "') GROUP BY frosh.kod_kala"

        Try


            Dim ss = From row In takdata_execute_table.databasetable(m_1)
            For Each roow In ss.ToList
                Dim ser_name As String = roow.ItemArray(0).ToString
                Dim ser_data1, ser_data2, ser_data3 As Double
                ser_data1 = Convert.ToDouble(roow.ItemArray(1).ToString)
                ser_data2 = Convert.ToDouble(roow.ItemArray(2).ToString)
                ser_data3 = Convert.ToDouble(roow.ItemArray(3).ToString)
                S11.Points.Add(New DevExpress.Xpf.Charts.SeriesPoint(ser_name, ser_data1))
                S12.Points.Add(New DevExpress.Xpf.Charts.SeriesPoint(ser_name, ser_data2))
                S13.Points.Add(New DevExpress.Xpf.Charts.SeriesPoint(ser_name, ser_data3))
            Next
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Doubles each single quote so the text stays inside the N'...' literal; for example, ab'c
    ''' becomes ab''c.
    ''' </summary>
    Private Shared Function sql_matn(ByVal matn As Object) As String
        If matn Is Nothing Then Return ""
        Return CStr(matn).Replace("'", "''")
    End Function

    Private Sub butt_chart_Click(sender As Object, e As RoutedEventArgs) Handles butt_chart.Click
        namayesh_chart()
    End Sub

    Private Sub butt_chart2_Click(sender As Object, e As RoutedEventArgs) Handles butt_chart2.Click
        namayesh_chart2()
    End Sub


    ''' <summary>
    ''' Moves the first picker by +1 through Class_date.date_add and redraws chart 1; the ghabl
    ''' handler below does the same with -1.
    ''' </summary>
    Private Sub image_tarikh_badi_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_tarikh_badi.MouseDown
        Dim cls_d = New Class_date
        tarikh_persianDatePicker.text = cls_d.date_add(tarikh_persianDatePicker.text, 1)
        namayesh_chart()
    End Sub

    Private Sub image_tarikh_ghabli_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_tarikh_ghabl.MouseDown
        Dim cls_d = New Class_date
        tarikh_persianDatePicker.text = cls_d.date_add(tarikh_persianDatePicker.text, -1)
        namayesh_chart()
    End Sub


    ''' <summary>
    ''' These two handlers do the same for the second picker and chart 2.
    ''' </summary>
    Private Sub image_tarikh_badi2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_tarikh_badi2.MouseDown
        Dim cls_d = New Class_date
        tarikh_persianDatePicker2.text = cls_d.date_add(tarikh_persianDatePicker2.text, 1)
        namayesh_chart2()
    End Sub

    Private Sub image_tarikh_ghabli2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_tarikh_ghabl2.MouseDown
        Dim cls_d = New Class_date
        tarikh_persianDatePicker2.text = cls_d.date_add(tarikh_persianDatePicker2.text, -1)
        namayesh_chart2()
    End Sub


End Class
