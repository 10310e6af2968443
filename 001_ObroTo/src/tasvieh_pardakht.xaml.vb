Imports System.Windows.Input
Imports DevExpress.Xpf.Grid

''' <summary>
''' Matches payments to a person against that person's purchase invoices for the current fiscal year
''' (sal_mali) and records each match as a row in the tasvihe table. grid shows existing matches,
''' grid1 shows payments still available (whole unmatched payments plus leftover balances), and
''' grid2 shows purchase invoices that are unpaid or still have a balance. All three queries are
''' filtered by the person chosen in comboashkhas and by sal_mali. Every write (manual add, edit of
''' a matched amount, automatic matching, bulk removal) ends by reloading the three grids in the
''' order namayesh, namayesh_pardakht, namayesh_kharid, so that what is shown reflects the tasvihe
''' table.
''' </summary>
Public Class tasvieh_pardakht

    ''' <summary>
    ''' Person code used to preselect comboashkhas; it must be set before the Loaded event fires to
    ''' take effect.
    ''' </summary>
    Public Property kod_ashkhas As String

    Private Const VK_TAB As Byte = &H9

    Sub New()
        InitializeComponent()

        ' Insert code required on object creation below this point.
        If noe_user > 2 Then
            payam_msgbox("دسترسی برای شما تعریف نشده است ")
            IsEnabled = False
        Else
            Uid = "فرم تسویه حساب"
        End If

    End Sub
    ''' <summary>
    ''' Holds the last edited cell value as text, written by view_CellValueChanged and read by
    ''' save_chang.
    ''' </summary>
    Dim new_value As String
    ''' <summary>
    ''' Field name of the last edited grid column; save_chang acts only when this is
    ''' "ril_manzor_shodeh".
    ''' </summary>
    Dim col_chang_name As String
    Private Sub tasvieh_pardakht_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        view.AllowEditing = True

        view.NavigationStyle = GridViewNavigationStyle.Cell

        ' The person is assigned before the three loads because every query reads
        ' comboashkhas.value_combo.
        comboashkhas.value_combo = kod_ashkhas

        namayesh()
        namayesh_pardakht()
        namayesh_kharid()


        comboashkhas.Focus()
    End Sub

    Private Sub stac_vrod_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles stac_vrod.PreviewKeyDown

        If e.Key = Key.Enter Then
            ' Turns Enter into a Tab key press (flags 0) and release (flag 2, key up), so focus
            ' moves to the next control inside stac_vrod.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub button_namayesh_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_namayesh.Click

        namayesh()

        namayesh_pardakht()

        namayesh_kharid()

    End Sub
    Private Sub namayesh()
        Try
            ' Existing matches: rows of the tasvieh_kharid table function where ril_pardakht is
            ' above zero, with null treated as zero. A failed query is swallowed and the grid
            ' keeps its previous rows.
            grid.ItemsSource = databasetable("select * from  dbo.tasvieh_kharid ('" & matn_sql(comboashkhas.value_combo) & "','" & matn_sql(sal_mali) & "') where isnull(ril_pardakht,0)>0 ")

        Catch ex As Exception

        End Try

    End Sub
    Private Sub namayesh_pardakht()
        Try

            ' The first part lists payments to this person in the year whose id is not yet in
            ' tasvihe. The second part adds partly used payments from tasvieh_kharid with their
            ' remaining ezafeh_kasr_manzori as the amount, aliased to the same column names so
            ' both parts appear as one list of id, tarikh, shomareh, sharh, mablagh.
            grid1.ItemsSource = databasetable("select id,tarikh,shomareh,'پرداختی به ایشان ' as sharh,mablagh from pardakht " & _
                                              " where bayegani='" & matn_sql(sal_mali) & "' and kod_daryaft_konandeh='" & matn_sql(comboashkhas.value_combo) & _
                                              "' and id not in (select id_pardakht from tasvihe)" & _
                                              " union all select distinct id_pardakht,tarikh_pardakht,shomareh_pardakht,'الباقی قبض ' +'('+dbo.format_number(ril_pardakht) + ') ریالی'  as sharh,ezafeh_kasr_manzori " & _
                                             " from  dbo.tasvieh_kharid ('" & matn_sql(comboashkhas.value_combo) & "','" & matn_sql(sal_mali) & "')" & _
                                              " where   ezafeh_kasr_manzori<>0")


        Catch ex As Exception
        End Try
    End Sub
    Private Sub namayesh_kharid()
        Try

            ' Invoices with no payment at all, or with a remaining mandeh_factor, are listed. When
            ' mandeh_factor is positive the remainder is shown as ril_factor instead of the full
            ' invoice amount, so later comparisons use what is still open.
            grid2.ItemsSource = databasetable("select tarikh,shomareh_factor ," & vbTab & _
                                                                    "shomareh_factor_froshandeh," & _
                                              " case when mandeh_factor>0 " & _
                                              " then 'الباقی فاکتور ' + +'('+dbo.format_number(ril_factor) + ') ریالی'" & _
                                              " else 'فاکتور خرید' end " & _
                                              " as sharh," & vbTab & _
                                              "case when mandeh_factor>0 then mandeh_factor else ril_factor end as ril_factor " & _
                                             " from  dbo.tasvieh_kharid ('" & matn_sql(comboashkhas.value_combo) & "','" & matn_sql(sal_mali) & "') where " & _
                                              " isnull(ril_pardakht,0)=0 or mandeh_factor<>0 ")


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, for example
    ''' O'Neil becomes O''Neil; Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Private Shared Function matn_sql(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    Private Sub grid1_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) _
        Handles grid1.SelectedItemChanged
        Try

            ' The label and payment amount are set before the comparison, so they still update
            ' when grid2 has no current row and the comparison below throws into the empty Catch.
            lab_pardakht.Content = CType(grid1.CurrentItem, System.Data.DataRowView)("sharh").ToString _
                & " تاریخ (" & CType(grid1.CurrentItem, System.Data.DataRowView)("tarikh").ToString _
                & ") شماره " & CType(grid1.CurrentItem, System.Data.DataRowView)("shomareh").ToString
            ril_pardakht.Text = CType(grid1.CurrentItem, System.Data.DataRowView)("mablagh").ToString
            ' The proposed amount is the smaller of the open invoice amount and the payment: an
            ' invoice of 500 with a payment of 300 gives 300, and an invoice of 300 with a payment
            ' of 500 gives 300.
            If CType(grid2.CurrentItem, System.Data.DataRowView)("ril_factor") <= _
                CType(grid1.CurrentItem, System.Data.DataRowView)("mablagh") Then
                ril_manzori.Text = CType(grid2.CurrentItem, System.Data.DataRowView)("ril_factor").ToString
            Else

                ril_manzori.Text = CType(grid1.CurrentItem, System.Data.DataRowView)("mablagh").ToString

            End If

        Catch ex As Exception

        End Try

    End Sub

 
    Private Sub grid2_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) _
        Handles grid2.SelectedItemChanged
        Try
            lab_factor.Content = CType(grid2.CurrentItem, System.Data.DataRowView)("sharh").ToString _
                & " تاریخ (" & CType(grid2.CurrentItem, System.Data.DataRowView)("tarikh").ToString _
                & ") شماره " & CType(grid2.CurrentItem, System.Data.DataRowView)("shomareh_factor").ToString _
                & "(" & CType(grid2.CurrentItem, System.Data.DataRowView)("shomareh_factor_froshandeh").ToString & ")"
            ril_factor.Text = CType(grid2.CurrentItem, System.Data.DataRowView)("ril_factor").ToString
            ' Same rule as in grid1_SelectedItemChanged, so the proposal is refreshed whichever of
            ' the two grids changes selection.
            If CType(grid2.CurrentItem, System.Data.DataRowView)("ril_factor") <= _
                CType(grid1.CurrentItem, System.Data.DataRowView)("mablagh") Then
                ril_manzori.Text = CType(grid2.CurrentItem, System.Data.DataRowView)("ril_factor").ToString
            Else

                ril_manzori.Text = CType(grid1.CurrentItem, System.Data.DataRowView)("mablagh").ToString

            End If
      
        Catch ex As Exception

        End Try
    End Sub

    Private Sub image_excel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown

        model_print_grid.printgrid(grid, Uid, comboashkhas.Text)

    End Sub
    ''' <summary>
    ''' Set just before the handler writes a cell back with SetCellValue, so the change event that
    ''' write raises is skipped once instead of being validated and saved again.
    ''' </summary>
    Private cheng_cel As Boolean

    ''' <summary>
    ''' Receives the row's id_pardakht; with _shomareh_factor it identifies the tasvihe row that
    ''' save_chang updates.
    ''' </summary>
    Private _kod_kala As String
    Private _shomareh_factor As String
    Private Sub view_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        If cheng_cel Then
            cheng_cel = False
        Else

            ' Negative row handles are not data rows, so there is no DataRowView to read.
            If CType(e, RowEventArgs).RowHandle < 0 Then
                Exit Sub
            End If
            Try
                _kod_kala = CType(CType(e, RowEventArgs).Row, System.Data.DataRowView)("id_pardakht").ToString
                _shomareh_factor = CType(CType(e, RowEventArgs).Row, System.Data.DataRowView)("shomareh_factor").ToString

                Try
                    new_value = CType(CType(e, CellValueEventArgs).Value, Object).ToString


                Catch
                    new_value = ""
                End Try
            
                col_chang_name = CType(e, CellValueEventArgs).Column.FieldName

                ' Only matched-amount edits are checked. A value above either the invoice amount
                ' or the payment amount is rejected and the old value is restored: with ril_factor
                ' 1000, entering 1200 shows the message and puts back the old value.
                If col_chang_name = "ril_manzor_shodeh" Then
                    If new_value > CType(grid.CurrentItem, System.Data.DataRowView)("ril_factor") Then
                        payam_msgbox("مبلغ منظور شده نباید از مبلغ فاکتور بزرگتر باشد")
                        cheng_cel = True
                        grid.SetCellValue(CType(e, DevExpress.Xpf.Grid.RowEventArgs).RowHandle, CType(e, DevExpress.Xpf.Grid.CellValueEventArgs).Column.FieldName, e.OldValue)
                        Exit Sub
                    End If
                    If new_value > CType(grid.CurrentItem, System.Data.DataRowView)("ril_pardakht") Then
                        payam_msgbox("مبلغ منظور شده نباید از مبلغ پرداخت بزرگتر باشد")
                        cheng_cel = True
                        grid.SetCellValue(CType(e, DevExpress.Xpf.Grid.RowEventArgs).RowHandle, CType(e, DevExpress.Xpf.Grid.CellValueEventArgs).Column.FieldName, e.OldValue)
                        Exit Sub
                    End If
                End If

                save_chang()

            Catch ex As Exception


            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes an edited matched amount back to tasvihe, then deletes matches that are zero or point
    ''' to an invoice number no longer in kharid for the year. Setting an amount to 0 therefore
    ''' removes that match entirely, which butt_hazf uses.
    ''' </summary>
    Private Sub save_chang()
        If col_chang_name > "" Then
            Try
                If col_chang_name = "ril_manzor_shodeh" Then

                    tak_Data("update tasvihe set " & _
                               "ril=N'" & _
                               Replace(new_value, "'", "''") & "'" & _
                               " where id_pardakht = '" & matn_sql(_kod_kala) & "' and shomareh_froshandeh ='" & matn_sql(_shomareh_factor) & "'")
                    sqlExecute("delete tasvihe where ril=0 or ( bayegani='" & matn_sql(sal_mali) & "' and shomareh_froshandeh not in (select shomareh_factor from kharid where bayegani='" & matn_sql(sal_mali) & "' ))")
                           

                    namayesh()

                    namayesh_pardakht()

                    namayesh_kharid()

                End If

            Catch ex As Exception

                ' Unlike the display methods, a failure here is reported to the user instead of
                ' being ignored.
                payam_msgbox(ex.Message)


            End Try
        End If

    End Sub

    Private Sub afzodan_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click

        Try
            If Convert.ToDouble(ril_manzori.Text) > Convert.ToDouble(ril_factor.Text) Then
                payam_msgbox("مبلغ منظور شده از مبلغ فاکتور بزرگتر است")
                Exit Sub
            ElseIf Convert.ToDouble(ril_manzori.Text) > Convert.ToDouble(ril_pardakht.Text) Then
                payam_msgbox("مبلغ منظور شده از مبلغ پرداختی بزرگتر است")
                Exit Sub
            End If
            ' The match links the current payment's id in grid1 with the current invoice number in
            ' grid2, so both grids must have a selected row.
            Dim _kod_pardakht As String = CType(grid1.CurrentItem, System.Data.DataRowView)("id").ToString
            Dim _shomareh_fcator As String = CType(grid2.CurrentItem, System.Data.DataRowView)("shomareh_factor").ToString

            tak_Data("INSERT INTO tasvihe " & " (id_pardakht,bayegani,shomareh_froshandeh,ril) " & _
                   " VALUES(" & _
                  "'" & matn_sql(_kod_pardakht) & "'," & _
                  "'" & matn_sql(sal_mali) & "'," & _
                  "'" & matn_sql(_shomareh_fcator) & "'," & _
                  "'" & Replace(CStr(ril_manzori.EditValue), "'", "''") & "'" & _
                  ")")

            namayesh()

            namayesh_pardakht()

            namayesh_kharid()
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub butt_popup_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles butt_exit_popup.Click, butt_popup.Click

        popup1.IsOpen = Not popup1.IsOpen
    End Sub

    ''' <summary>
    ''' Automatically matches each payment whose amount equals an invoice's open amount and whose
    ''' date is not earlier than the invoice date. The dates are compared as text, so the order
    ''' follows their character order. Anything other than 6 from the confirmation dialog cancels.
    ''' </summary>
    Private Sub butt_auto_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles butt_auto.Click

        If msgbox_hazf("آیا مایلید پرداخت هایی که مبلغ آنها با  مبلغ فاکتور های خرید برابر هستند به صورت اتومات تسویه شوند ؟" _
                       , 4, "تسویه اتومات فاکتور ها") <> 6 Then
            Exit Sub
        End If
        Try

osh:

            For i As Integer = 0 To grid1.VisibleRowCount - 1
                Dim p_tarikh As String = grid1.GetCellValue(i, "tarikh").ToString
                Dim p_mablagh = grid1.GetCellValue(i, "mablagh")
                Dim p_id = grid1.GetCellValue(i, "id")

                For j As Integer = 0 To grid2.VisibleRowCount - 1
                    Dim f_shomareh = grid2.GetCellValue(j, "shomareh_factor")

                    Dim f_tarikh As String = grid2.GetCellValue(j, "tarikh").ToString

                    Dim f_mablag = grid2.GetCellValue(j, "ril_factor")

                    ' Because the grids are reloaded after each insert, row indexes change. The
                    ' GoTo restarts both loops from the first row, and the procedure ends only
                    ' after a full pass finds no equal pair.
                    If p_mablagh = f_mablag And p_tarikh >= f_tarikh Then


                        tak_Data("INSERT INTO tasvihe " & " (id_pardakht,bayegani,shomareh_froshandeh,ril) " & _
                                    " VALUES(" & _
                                    "'" & matn_sql(p_id) & "'," & _
                                    "'" & matn_sql(sal_mali) & "'," & _
                                    "'" & matn_sql(f_shomareh) & "'," & _
                                    "'" & p_mablagh & "'" & _
                                    ")")
                        namayesh()

                        namayesh_pardakht()

                        namayesh_kharid()

                        GoTo osh

                        Else
                            Continue For
                    End If
                Next

            Next
            payam_msgbox("تسویه اتومات انجام شد")
        Catch ex As Exception
            payam_msgbox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' A double-click on an invoice column (number, seller number, date, amount) selects the
    ''' invoice; any other column except the matched amount selects the payment. The choice is
    ''' passed through the shared variables set before each nanayesh call.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            If grid.CurrentColumn.FieldName = "ril_manzor_shodeh" Then
                Exit Sub

            ElseIf grid.CurrentColumn.FieldName = "shomareh_factor" _
                Or grid.CurrentColumn.FieldName = "shomareh_factor_froshandeh" _
                Or grid.CurrentColumn.FieldName = "tarikh" _
                Or grid.CurrentColumn.FieldName = "ril_factor" Then
                shomareh_factor_kharid = CType(grid.CurrentItem, System.Data.DataRowView)("shomareh_factor").ToString
                tarikh_factor_kharid = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh").ToString
                nanayesh_factor()

            Else
                shomareh_factor_pardakht = CType(grid.CurrentItem, System.Data.DataRowView)("shomareh_pardakht").ToString
                tarikh_factor_pardakht = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh_pardakht").ToString
                nanayesh_parsakht()
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub grid1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid1.MouseDoubleClick
        shomareh_factor_pardakht = CType(grid1.CurrentItem, System.Data.DataRowView)("shomareh").ToString
        tarikh_factor_pardakht = CType(grid1.CurrentItem, System.Data.DataRowView)("tarikh").ToString
        nanayesh_parsakht()
    End Sub

    Private Sub grid2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid2.MouseDoubleClick
        shomareh_factor_kharid = CType(grid2.CurrentItem, System.Data.DataRowView)("shomareh_factor").ToString
        tarikh_factor_kharid = CType(grid2.CurrentItem, System.Data.DataRowView)("tarikh").ToString
        nanayesh_factor()
    End Sub
    ''' <summary>
    ''' Only sets the text of wind_nemoneh_box; any further effect depends on that control.
    ''' </summary>
    Private Sub nanayesh_parsakht()

        wind_nemoneh_box.Text = "پرداخت ها"

    End Sub
    Private Sub nanayesh_factor()

        wind_nemoneh_box.Text = "خرید"

    End Sub

    ''' <summary>
    ''' Sets every matched amount in grid to 0. Each write goes through view_CellValueChanged and
    ''' save_chang, which delete zero matches and reload the grid, so rows vanish while the loop
    ''' runs.
    ''' </summary>
    Private Sub butt_hazf_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles butt_hazf.Click
        If msgbox_hazf("آیا مایلید کلیه پرداختهای اختصاص داده شده به فاکتورهای خرید (جدول شماره 3) حذف شوند ؟", 4, "حذف فاکتور های تسویه شده") <> 6 Then
            Exit Sub
        End If

osh:
        Dim i As Integer
        Dim n As Integer = grid.VisibleRowCount
        For i = 0 To grid.VisibleRowCount - 1

            grid.SetCellValue(i, "ril_manzor_shodeh", 0)

            ' When the row count has dropped, the indexes have shifted, so the pass restarts with
            ' n recounted. It ends once a whole pass leaves the count unchanged.
            If grid.VisibleRowCount < n Then GoTo osh

        Next


    End Sub

    Private Sub namayesh_sorat_hesab_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        name_hesab_daftar = comboashkhas.Text
        ' sorat_hesab_tasvihe is true only while the text assignment runs, so only code that
        ' reacts to that change synchronously sees it set.
        sorat_hesab_tasvihe = True
        wind_nemoneh_box.Text = "صورت حساب"
        sorat_hesab_tasvihe = False
    End Sub

    Private Sub image_tasvieh_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_tasvieh.MouseDown
        ' Builds a Win_Nemoneh host with a new tasvieh_hesab as its user_control.
        Dim usercontrol As New tasvieh_hesab
        Dim w As New Win_Nemoneh
        w.user_control = usercontrol

    End Sub
End Class
