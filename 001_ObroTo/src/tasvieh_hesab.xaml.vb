' For one account picked in comboashkhas and the year in sal_mali, lists its dbo.frosh rows (noe
' 2) and dbo.kharid rows (noe 1) in a DevExpress grid, flags each row that has a matching
' dbo.tasfieh_factor row, and shows totals of the unflagged rows and a net balance. namayesh does
' all loading and totalling. The navigation images, the run button and the Loaded handler only
' change the combo selection and then call it. The row image adds or removes a row's
' tasfieh_factor entry and reloads, and image_tic repeats that for every unflagged row.
Imports System.Windows.Controls
Imports takdata_execute_table
Imports DevExpress.Xpf.Grid


Public Class tasvieh_hesab

    Sub New()
        InitializeComponent()
        Uid = "صورتحساب اشخاص"
    End Sub
    Private ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' Virtual-key code for Tab, sent by view_PreviewKeyDown.
    ''' </summary>
    Private Const VK_TAB As Byte = 9
    Private _taghir_sal As Boolean = False
    Property taghir_sal As Boolean
        Get
            Return _taghir_sal
        End Get
        Set(ByVal value As Boolean)
            _taghir_sal = value
        End Set
    End Property

    ''' <summary>
    ''' Account id to preselect; a caller must set it before the window's Loaded event, because
    ''' page_Loaded reads it only once.
    ''' </summary>
    Private _kod_ashkhas As String
    Property kod_ashkhas As String
        Get
            Return _kod_ashkhas
        End Get
        Set(ByVal value As String)
            _kod_ashkhas = value
        End Set
    End Property

     

    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' The combo's rows come from ashkhas together with tafzil rows whose tepe is 4, so both
        ' kinds of id can be chosen.
        comboashkhas.sql_data_String = "select    name,id FROM ashkhas union all select name,id from tafzil where tepe=4"
        ' The selection is cleared before value_combo is set, so an id that is not in the list
        ' leaves nothing selected.
        comboashkhas.SelectedIndex = -1
        comboashkhas.value_combo = kod_ashkhas
        ' Going through the run button's handler keeps its refusal check for the excluded account
        ' name on first load too.
        butt_ejra_Click(Nothing, Nothing)  'nmayesh adat
    End Sub
    ''' <summary>
    ''' Dispatches on the clicked image's Name. Any Name not listed does nothing apart from clearing
    ''' the image's Effect.
    ''' </summary>
    Private Sub Image_MouseDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        DirectCast(e.Source, Image).Effect = Nothing
        If DirectCast(e.Source, Image).Name.ToString = "ghbli" Then
            faktor_ghabli()
        End If
        If DirectCast(e.Source, Image).Name.ToString = "badi" Then
            faktor_badi()
        End If
        If DirectCast(e.Source, Image).Name.ToString = "factor_jadid" Then
            factorjadid()
        End If
        If DirectCast(e.Source, Image).Name.ToString = "avalin_factor" Then
            avalin_faktor()
        End If
        If DirectCast(e.Source, Image).Name.ToString = "akharin_factor" Then
            akharin_faktor()
        End If
    End Sub
    ''' <summary>
    ''' Moves the combo one account back, stops at the first entry, and reloads. Example: from index
    ''' 0 the step gives -1, which the clamp resets to 0.
    ''' </summary>
    Private Sub faktor_ghabli()
        Try
            Dim index_cur As Integer = comboashkhas.SelectedIndex
            comboashkhas.SelectedIndex = comboashkhas.SelectedIndex - 1
            ' If the assignment left the index unchanged, one more step back is tried.
            If index_cur = comboashkhas.SelectedIndex Then
                comboashkhas.SelectedIndex = comboashkhas.SelectedIndex - 1
            End If
            If comboashkhas.SelectedIndex < 0 Then
                comboashkhas.SelectedIndex = 0
            End If
        Catch ex As Exception
            comboashkhas.SelectedIndex = 0
        End Try
        namayesh()
    End Sub

    ''' <summary>
    ''' Moves one account forward, clamped to the last item, then reloads. An error jumps to index 0
    ''' instead.
    ''' </summary>
    Private Sub faktor_badi()
        Try
            Dim index_cur As Integer = comboashkhas.SelectedIndex
            comboashkhas.SelectedIndex = comboashkhas.SelectedIndex + 1
            If index_cur = comboashkhas.SelectedIndex Then
                comboashkhas.SelectedIndex = comboashkhas.SelectedIndex + 1
            End If
            If comboashkhas.SelectedIndex > comboashkhas.Items.Count - 1 Then
                comboashkhas.SelectedIndex = comboashkhas.Items.Count - 1
            End If
        Catch ex As Exception
            comboashkhas.SelectedIndex = 0
        End Try
        namayesh()
    End Sub

    ''' <summary>
    ''' Selects the first account and reloads. An error is ignored, and the current selection is
    ''' reloaded.
    ''' </summary>
    Private Sub avalin_faktor()
        Try
            comboashkhas.SelectedIndex = 0
        Catch ex As Exception
        End Try
        namayesh()

    End Sub

    ''' <summary>
    ''' Selects the last account and reloads. Errors are ignored as in avalin_faktor.
    ''' </summary>
    Private Sub akharin_faktor()
        Try
            comboashkhas.SelectedIndex = comboashkhas.Items.Count - 1
        Catch ex As Exception
        End Try
        namayesh()

    End Sub

    Private Sub factorjadid()

    End Sub

    Private Sub image_excel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        Call model_print_grid.printgrid(grid, "صورت حساب ", comboashkhas.Text)
    End Sub
    ''' <summary>
    ''' Turns Enter into a Tab press so focus moves to the next control.
    ''' </summary>
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Windows.Input.Key.Enter Then
            ' Flag 0 sends the key-down and flag 2 the key-up, so one full Tab keystroke is
            ' produced.
            Module_dadeha.keybd_event(VK_TAB, 0, 0, 0)
            Module_dadeha.keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal. Example: O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function matn_sql(ByVal meghdar As Object) As String
        Return Replace(CStr(meghdar), "'", "''")
    End Function
    ''' <summary>
    ''' Rebuilds the grid, the unflagged counts and sums, and the balance labels for the selected
    ''' account and sal_mali. On any error the four total labels are blanked and the message is
    ''' shown.
    ''' </summary>
    Private Sub namayesh()
        Try
            ' Rows from one invoice are grouped on noe, tarikh, shomareh, bayegani and the
            ' account, with tedad and ril summed. The join also matches on ril, so a flag is lost
            ' if the invoice total later differs from the stored ril.
            grid.ItemsSource = databasetable("SELECT " & _
                                              "factorha.noe, factorha.nam, factorha.tarikh, factorha.shomareh, factorha.bayegani, factorha.kod_kharidar, factorha.tedad, factorha.ril, " & _
                                              " CASE WHEN dbo.tasfieh_factor.id > 0 THEN 1 ELSE 0 END AS tasvieh," & _
                                              "case when factorha.noe=2 then factorha.ril else 0 end AS ril_bed," & _
                                              "case when factorha.noe=1 then factorha.ril else 0 end AS ril_bes" & _
                                              "   FROM (SELECT noe, max(nam) as nam, tarikh, shomareh, bayegani, kod_kharidar, SUM(tedad) AS tedad, SUM(ril) AS ril " & _
                                                        " FROM (SELECT CONVERT(int, 2) AS noe, 'فاکتور فروش' AS nam, tarikh_frosh AS tarikh, frosh_shomareh_factor AS shomareh, bayegani, kod_kharidar, ISNULL(tedad, 0) AS tedad, ISNULL(arzesh_kol, 0)  " & _
                                                                                   " AS ril FROM dbo.frosh WHERE (bayegani = N'" & matn_sql(sal_mali) & "') AND (kod_kharidar =N'" & matn_sql(comboashkhas.value_combo) & "')" & _
                                                        " UNION ALL SELECT CONVERT(int, 1) AS noe, 'فاکتور خرید / '+convert(nvarchar(10),shomareh_factor_froshandeh) AS nam, tarikh, shomareh_factor, bayegani, kod_froshandeh, ISNULL(tedad, 0) AS tedad, ISNULL(arzesh_kol, 0) AS ril " & _
                                                                                   " FROM dbo.kharid WHERE (bayegani = N'" & matn_sql(sal_mali) & "') AND (kod_froshandeh =N'" & matn_sql(comboashkhas.value_combo) & "')) AS factor " & _
                                                        " GROUP BY noe, tarikh, shomareh, bayegani, kod_kharidar) AS factorha LEFT OUTER JOIN " & _
                                                        " dbo.tasfieh_factor ON factorha.noe = dbo.tasfieh_factor.noe AND factorha.tarikh = dbo.tasfieh_factor.tarikh " & _
                                                        " AND factorha.shomareh = dbo.tasfieh_factor.shomareh AND factorha.ril = dbo.tasfieh_factor.ril" & _
                                              " ORDER BY factorha.tarikh, factorha.shomareh")


            Dim manded_bedehi, manded_talab As Double
            ' Balance from a database function for this year and account. Its text result is
            ' converted to Double.
            manded_bedehi = tak_Data("select dbo.maneh_hesab_daryaft_pardakht_bargashti ('" & matn_sql(sal_mali) & "','" & _
                                                       matn_sql(comboashkhas.value_combo) & "')").ToString
            ' Sum of ril_bed minus ril_bes over flagged rows only. Example: flagged sales of 1000
            ' and purchases of 400 give 600.
            manded_talab = tak_Data("SELECT isnull(SUM(ril_bed - ril_bes),0) AS jam_tasfieh FROM (SELECT CASE WHEN factorha.noe = 2 THEN factorha.ril ELSE 0 END AS ril_bed, CASE WHEN factorha.noe = 1" & _
                                  " THEN factorha.ril ELSE 0 END AS ril_bes FROM (SELECT noe,  tarikh, shomareh, bayegani, kod_kharidar, SUM(ril) AS ril " & _
                                                            " FROM (SELECT CONVERT(int, 2) AS noe, tarikh_frosh AS tarikh, frosh_shomareh_factor AS shomareh, bayegani, kod_kharidar," & _
                                                            "  ISNULL(arzesh_kol, 0) AS ril " & _
                                                                                       " FROM dbo.frosh " & _
                                                                                       " WHERE (bayegani = '" & matn_sql(sal_mali) & "' ) AND (kod_kharidar = '" & matn_sql(comboashkhas.value_combo) & "')" & _
                                                            " UNION ALL" & _
                                                                                       " SELECT CONVERT(int, 1) AS noe, tarikh, shomareh_factor, bayegani, kod_froshandeh, " & _
                                                            " ISNULL(arzesh_kol, 0) AS ril " & _
                                                                                       " FROM dbo.kharid WHERE (bayegani = '" & matn_sql(sal_mali) & "' ) AND (kod_froshandeh = '" & matn_sql(comboashkhas.value_combo) & "')) AS factor" & _
                                                             " GROUP BY noe, tarikh, shomareh, bayegani, kod_kharidar) AS factorha LEFT OUTER JOIN " & _
                                                              " dbo.tasfieh_factor ON factorha.noe = dbo.tasfieh_factor.noe AND factorha.tarikh = dbo.tasfieh_factor.tarikh AND" & _
                                                              " factorha.shomareh = dbo.tasfieh_factor.shomareh AND   factorha.ril = dbo.tasfieh_factor.ril" & _
                                                              " WHERE (CASE WHEN dbo.tasfieh_factor.id > 0 THEN 1 ELSE 0 END > 0)) AS dd").ToString

            Dim ted_bed, ted_bes As Integer
            Dim bed, bes As Double
            bed = 0 : ted_bes = 0 : bes = 0 : ted_bed = 0
            ' Counts and sums only unflagged rows. noe 2 goes to the sales side, and every other
            ' noe goes to the purchase side.
            For i As Integer = 0 To grid.DataController.VisibleListSourceRowCount - 1
                If grid.GetCellValue(i, "tasvieh") = 0 Then
                    If grid.GetCellValue(i, "noe") = 2 Then 'bed
                        ted_bed += 1
                        bed += grid.GetCellValue(i, "ril_bed")
                    Else
                        ted_bes += 1
                        bes += grid.GetCellValue(i, "ril_bes")
                    End If
                End If
            Next
            group_frosh.Header = "بدهی ایشان : " & _
                "فاکتور های فروش تسویه نشده" & "(" & ted_bed & ")"
            group_kharid.Header = "طلب ایشان : " & "فاکتور های  خرید تسویه نشده" & "(" & ted_bes & ")"
            lab_frosh.Content = format_number_ril(bed)
            lab_kharid.Content = format_number_ril(bes)


            ' The combined balance decides which label shows a value. Example: 500 + (-800) = -800
            ' + 500 = -300, so lab_talab shows 300 and lab_bedehi shows 0.
            If manded_bedehi + manded_talab < 0 Then
                lab_talab.Content = format_number_ril(-(manded_bedehi + manded_talab))
                lab_bedehi.Content = "0"
            Else
                lab_talab.Content = "0"
                lab_bedehi.Content = format_number_ril(manded_bedehi + manded_talab)
            End If

        Catch ex As Exception
            lab_frosh.Content = ""
            lab_kharid.Content = ""
            lab_talab.Content = ""
            lab_bedehi.Content = ""
            payam_msgbox(ex.Message)
        End Try
     
    End Sub
    ''' <summary>
    ''' For noe 2 the row's shomareh and tarikh are stored in shared variables before
    ''' wind_nemoneh_box.Text is set. Errors, for example when there is no current row, are ignored.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            Dim noe As Integer = CType(grid.CurrentItem, Data.DataRowView)("noe")
            Dim shomareh As Object = CType(grid.CurrentItem, Data.DataRowView)("shomareh")
            Dim tarikh As Object = CType(grid.CurrentItem, Data.DataRowView)("tarikh")
            If noe = 1 Then
                wind_nemoneh_box.Text = "خرید"
            End If
            If noe = 2 Then
                shomareh_factor_frosh = shomareh.ToString
                tarikh_factor_frosh = tarikh.ToString
                wind_nemoneh_box.Text = "فروش"

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Only the two amount columns get ril formatting; all other columns keep the grid's default
    ''' text.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "ril_bed" Or e.Column.FieldName = "ril_bes" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub

    ''' <summary>
    ''' Flips the flag of the current row. If it is flagged, its tasfieh_factor row is deleted.
    ''' Otherwise a row is inserted with the amount that the join in namayesh compares.
    ''' </summary>
    Private Sub Image_PreviewMouseDown_1(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Dim index_selected As Integer = view.FocusedRowHandle
        Dim tasviehsh, tarikh, shomareh, noe As String
        Dim ril As Object
        tasviehsh = CType(grid.CurrentItem, Data.DataRowView)("tasvieh").ToString
        tarikh = CType(grid.CurrentItem, Data.DataRowView)("tarikh").ToString
        shomareh = CType(grid.CurrentItem, Data.DataRowView)("shomareh").ToString
        ' One of the two columns is always 0 for a row, so their sum is that row's ril. Example: 0
        ' + 1200 = 1200.
        ril = CType(grid.CurrentItem, Data.DataRowView)("ril_bed") + CType(grid.CurrentItem, Data.DataRowView)("ril_bes")
        noe = CType(grid.CurrentItem, Data.DataRowView)("noe").ToString
        If tasviehsh = "1" Then 'agar tasvieh shodeh bude hazf shavad
            ' The delete matches on tarikh, shomareh and noe but not ril, so it also removes
            ' entries whose amount no longer matches.
            sqlExecute("delete tasfieh_factor where tarikh='" & matn_sql(tarikh) & "' and shomareh='" & matn_sql(shomareh) & "' and noe=" & noe)
        Else 'az hesab kharej va dar jadol ezafeh shavad
            sqlExecute("INSERT INTO tasfieh_factor " & " (noe,tarikh,shomareh,ril) " & _
                       "VALUES" & " (" & noe & ",'" & matn_sql(tarikh) & "','" & matn_sql(shomareh) & "'," & ril & ")")
        End If
        ' Reloading recomputes the flags and totals. Focus then moves one row down, so repeated
        ' clicks walk down the list.
        namayesh()
        view.MoveFocusedRow(index_selected + 1)
        grid.SelectItem(view.FocusedRowHandle)
    End Sub
    ''' <summary>
    ''' After confirmation, flags every row that is currently unflagged.
    ''' </summary>
    Private Sub image_tic_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_tic.MouseDown

        ' The loop runs only when msgbox_eslah returns 6.
        If msgbox_eslah(" آیا مایلید تمام فاکتور ها تیک بزنید ؟ ", 6, "انتخاب همه فاکتورها") = 6 Then
            For i As Integer = 0 To grid.DataController.VisibleListSourceRowCount - 1
                If grid.GetCellValue(i, "tasvieh") = 0 Then
                    ' The row is focused and selected first, because the toggle reads
                    ' grid.CurrentItem rather than the index. Each toggle also reloads the grid
                    ' through namayesh.
                    view.FocusedRowHandle = i
                    grid.SelectItem(view.FocusedRowHandle)
                    Call Image_PreviewMouseDown_1(Nothing, Nothing)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Refuses to load an account whose displayed text contains the fixed word shown and gives a
    ''' message instead. Every other account is loaded through namayesh.
    ''' </summary>
    Private Sub butt_ejra_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles butt_ejra.Click
        If InStr(comboashkhas.Text, "متفرقه") > 0 Then
            payam_msgbox("برای حساب متفرقه در این فرم  امکان تسویه وجود ندارد")
        Else
            namayesh()
        End If

    End Sub

  
  
End Class
