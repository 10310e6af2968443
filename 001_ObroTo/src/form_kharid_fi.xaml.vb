' Shows a grid of goods for setting sale prices and writes each cell edit straight back to the
' kala, kala_new_barcode and kharid tables. On load, page_Loaded syncs kharid rows for sal_mali
' from kala, recomputes the profit ratio, then fills the grid through update_grid. An edit flows
' through view_CellValueChanged, which copies the row, column and values into fields. save_chang
' then reads those fields and runs the SQL for that column. The _Changing flag is shared between
' the two: code that writes a cell itself sets it first, so the next change event skips saving.
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid

Partial Public Class form_kharid_fi
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' True until page_Loaded finishes its first fill, then set to False for the rest of the
    ''' control's life.
    ''' </summary>
    Private start As Boolean = True
    ''' <summary>
    ''' Windows virtual-key code for Tab, sent through keybd_event so that Enter moves focus like
    ''' Tab.
    ''' </summary>
    Private Const VK_TAB As Byte = 9
    ''' <summary>
    ''' Holds the RowHandle of the last edited row as Object; save_chang converts it back with CInt
    ''' for every grid call.
    ''' </summary>
    Private row_chang As Object

    ''' <summary>
    ''' When True, the next CellValueChanged only resets it and saves nothing. It is set just before
    ''' the code itself writes a cell, such as a reverted value or a mirrored price.
    ''' </summary>
    Private _Changing As Boolean

    ''' <summary>
    ''' old_data, new_value, col_chang_name and _kod_kala are filled by view_CellValueChanged and
    ''' read by save_chang, so they only hold meaning for the edit in progress.
    ''' </summary>
    Private old_data As String
    Private new_value As String
    Private col_chang_name As String
    Private _kod_kala As String


    ''' <summary>
    ''' Keeps its default False here, so the Enter checks in both PreviewKeyDown handlers always
    ''' pass.
    ''' </summary>
    Private ReadOnly new_record As Boolean
    Public Sub New()
        InitializeComponent()
        ' save_chang passes this Uid to dasrasi_sabt_eslah as the key for the edit permission
        ' check.
        Me.Uid = "قیمت گذاری فروش"
    End Sub

    Private my_Content As Object


    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' When noe_faaliat is 9, the sale price column gets a new header and the N3 mask, allowing
        ' three decimals. GridView1_CustomColumnDisplayText formats it to match.
        If noe_faaliat = 9 Then
            fild_pish_farz_1_frosh.Header = "مبلغ ارزی فروش برای هر واحد "
            pishfarzfrosh2.Mask = "N3"
        End If
        ' Shows the current rounding step; text_round_LostFocus writes it back when it is changed.
        text_round.Text = noe_round.ToString
        Try
            ' Copies ril, darsad_sood and barcode from kala into this year's kharid rows, matching
            ' kod_kala to full_kod. Any error is swallowed, so loading goes on.
            sqlExecute("update kharid set pish_farz_1_frosh =a.ril,darsad_sood =a.darsad_sood,barcode_kala=a.barcode from (select ril,darsad_sood,barcode,full_kod from kala) a  where bayegani ='" & sal_mali & "'  and kharid.kod_kala =a.full_kod ")
        Catch ex As Exception

        End Try
        Try


            ' Sets darsad_sood to (sale price − cost) / cost. When arzesh_roz_tala > 0, cost is
            ' ojrat_ril / vazn + ojrat_darsad_tala * arzesh_roz_tala; otherwise it comes from
            ' fi_ghabl_az_takhfif. NULLIF turns a zero cost into NULL rather than a divide error.
            ' The filter uses arzesh_kol / tedad as the cost. Example: price 1200, cost 1000 gives
            ' 0.2.
            sqlExecute("update kharid set darsad_sood =( pish_farz_1_frosh- CONVERT(money, CASE WHEN arzesh_roz_tala > 0 THEN ((ojrat_ril / vazn) + (ojrat_darsad_tala * arzesh_roz_tala)) * (1)  ELSE  dbo.fi_ghabl_az_takhfif(kharid.arzesh_kol,darsad_takhfif,kod_bed_bes_va_raygan,tedad)  * (1) END)  )/NULLIF(CONVERT(money, CASE WHEN arzesh_roz_tala > 0 THEN ((ojrat_ril / vazn) + (ojrat_darsad_tala * arzesh_roz_tala)) * (1)   ELSE  dbo.fi_ghabl_az_takhfif(kharid.arzesh_kol,darsad_takhfif,kod_bed_bes_va_raygan,tedad)  * (1) END),0)  where bayegani='" & sal_mali & "' and  pish_farz_1_frosh>0     and   ( pish_farz_1_frosh- CONVERT(money, CASE WHEN arzesh_roz_tala > 0 THEN ((ojrat_ril / vazn) + (ojrat_darsad_tala * arzesh_roz_tala)) * (1)  ELSE (arzesh_kol / nullif(tedad, 0)) * (1) END)  )/NULLIF(CONVERT(money, CASE WHEN arzesh_roz_tala > 0 THEN ((ojrat_ril / vazn) + (ojrat_darsad_tala * arzesh_roz_tala)) * (1)   ELSE (arzesh_kol / nullif(tedad, 0)) * (1) END),0) <100")
        Catch ex As Exception

        End Try
        grid.Focus()

        Call update_grid()
        ' label_rahrama is collapsed once more than 50 rows are visible after the fill.
        If grid.DataController.VisibleListSourceRowCount > 50 Then
            label_rahrama.Visibility = Windows.Visibility.Collapsed
        End If
        ' Cleared only after the first fill, so anything that checks start can tell loading apart
        ' from later use.
        start = False
        If noe_faaliat = 5 Then
            image_trazo.Visibility = Windows.Visibility.Visible
        End If
    End Sub
    Private Sub update_grid()
        ' Unions three selects, which must keep the same 23-column order. First come priced rows
        ' from ghimat_gozari_kalaha, excluding codes starting with '999'. Next come kala items
        ' whose latest kharid bayegani is below sal_mali - 1, with filler values. Last come
        ' kala_2_barcode rows marked 'بارکدجدید' in frosher_name, the marker save_chang uses to
        ' route new-barcode edits.
        grid.ItemsSource = databasetable("select * from dbo.ghimat_gozari_kalaha('', 0) where left(kod_kala,3)<>'999'       union all SELECT 1,'" & tarikh_roz & "',0,'ندارد','ندارد','1','0',full_kod  ,'',barcode,tafzil_hesab_2.name ,tafzil_hesab_3.name,kala.name ,vahed_meghdari_1.name,darsad_sood,kala.ril,0,[image_kod],0,0,0,isnull(fi_hamkar,0),isnull(fi_karkhaneh,0) from  kala   LEFT OUTER JOIN  dbo.tafzil_hesab AS tafzil_hesab_3 ON kala.groh_kala_id  = tafzil_hesab_3.id LEFT OUTER JOIN  dbo.tafzil_hesab AS tafzil_hesab_2 ON kala.dasteh_kala_id  = tafzil_hesab_2.id LEFT OUTER JOIN  dbo.vahed_meghdari  AS vahed_meghdari_1 ON kala.vahed_meghdari  = vahed_meghdari_1.id   where left(full_kod,3) <> '999' and  full_kod  in (Select kod_kala  FROM dbo.kharid GROUP BY kod_kala HAVING (MAX(bayegani) < N'" & sal_mali & "'-1))  union all SELECT 1,'" & tarikh_roz & "',0,N'بارکدجدید','ندارد','1','0',full_kod  ,'',barcode,tafzil_hesab_2.name ,tafzil_hesab_3.name,kala.name ,vahed_meghdari_1.name,darsad_sood,kala.ril,0,[image_kod],0,0,0,isnull(fi_hamkar,0),isnull(fi_karkhaneh,0) from kala_2_barcode('" & new_ril_in_barcode_dovom & "') as kala   LEFT OUTER JOIN  dbo.tafzil_hesab AS tafzil_hesab_3 ON kala.groh_kala_id  = tafzil_hesab_3.id LEFT OUTER JOIN  dbo.tafzil_hesab AS tafzil_hesab_2 ON kala.dasteh_kala_id  = tafzil_hesab_2.id LEFT OUTER JOIN  dbo.vahed_meghdari  AS vahed_meghdari_1 ON kala.vahed_meghdari  = vahed_meghdari_1.id  ")
    End Sub
    Private Sub view_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) _
    Handles view.CellValueChanged
        ' A code-driven change is consumed here: the flag is reset and the save is skipped exactly
        ' once.
        If _Changing Then
            _Changing = False
        Else
            ' The value before the edit is kept so save_chang can put it back if the user declines
            ' the change.
            old_data = e.OldValue.ToString

            row_chang = e.RowHandle
            ' Negative handles, as used for group rows and the new-item row, are not data rows and
            ' are ignored.
            If e.RowHandle < 0 Then
                Exit Sub
            End If
            Try
                _kod_kala = CType(e.Row, System.Data.DataRowView)("kod_kala").ToString
                Try
                    ' A null new value becomes an empty string, so save_chang always receives a
                    ' string.
                    new_value = e.Value.ToString
                Catch
                    new_value = ""
                End Try

                col_chang_name = e.Column.FieldName
                call save_chang()

            Catch
            End Try
        End If
    End Sub


    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) _
    Handles view.PreviewKeyDown
        ' Enter is turned into a Tab press and release (flag 2 is key-up), moving focus to the
        ' next cell.
        If e.Key = Key.Enter And Not new_record Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Doubles single quotes so text can be placed inside the quoted SQL literals below; Nothing is
    ''' returned unchanged.
    ''' </summary>
    Private Function sql_matn(ByVal matn As String) As String
        If matn Is Nothing Then
            Return matn
        End If
        Return matn.Replace("'", "''")
    End Function

    Private Sub save_chang()
        ' Without edit permission for this form's Uid, a message is shown and nothing is written.
        If Not dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) Then
            payam_msgbox("امکان تغییر برای شما تعریف نشده")
            Exit Sub
        End If

        Dim barcode_jadid As Boolean
        ' Rows from the third select of update_grid carry this marker; they are saved to
        ' kala_new_barcode instead of only kala.
        If grid.GetCellValue(CInt(row_chang), "frosher_name").ToString = "بارکدجدید" Then
            barcode_jadid = True
        End If
        ' A String compared with > "" is True only when it is non-empty, so an edit with no column
        ' name is ignored.
        If col_chang_name > "" Then

            Try
                If col_chang_name = "fi_hamkar" Then
                    ' A value under 100 on a row whose sale price is over 1000 is read as a
                    ' percent off that price.
                    If IsNumeric(new_value) AndAlso IsNumeric(grid.GetCellValue(CInt(row_chang), "pish_farz_1_frosh").ToString) AndAlso Convert.ToDouble(new_value) < 100 AndAlso Convert.ToDouble(grid.GetCellValue(CInt(row_chang), "pish_farz_1_frosh").ToString) > 1000 Then
                        ' Example: sale price 200000 and entry 10 give 200000 − 200000 × 0.10 =
                        ' 180000. That result replaces the typed value in the cell and in the SQL
                        ' below.
                        new_value = grid.GetCellValue(CInt(row_chang), "pish_farz_1_frosh").ToString - (grid.GetCellValue(CInt(row_chang), "pish_farz_1_frosh").ToString * (new_value / 100))
                        grid.SetCellValue(CInt(row_chang), col_chang_name, new_value)
                        Call grid.RefreshRow(CInt(row_chang))
                    End If
                    ' For new-barcode rows the kala_new_barcode copy is updated as well; kala is
                    ' updated in either case.
                    If barcode_jadid And new_ril_in_barcode_dovom Then
                        sqlExecute("update kala_new_barcode set fi_hamkar=N'" & sql_matn(new_value) & "' where full_kod = '" & sql_matn(_kod_kala) & "'")
                    Else
                    End If
                    sqlExecute("update kala set fi_hamkar=N'" & sql_matn(new_value) & "' where full_kod = '" & sql_matn(_kod_kala) & "'")
                    Call grid.RefreshRow(CInt(row_chang))
                End If
                If col_chang_name = "fi_karkhaneh" Then
                    If barcode_jadid And new_ril_in_barcode_dovom Then
                        sqlExecute("update kala_new_barcode set fi_karkhaneh=N'" & sql_matn(new_value) & "' where full_kod = '" & sql_matn(_kod_kala) & "'")
                    Else
                    End If
                    sqlExecute("update kala set fi_karkhaneh=N'" & sql_matn(new_value) & "' where full_kod = '" & sql_matn(_kod_kala) & "'")
                End If
                If col_chang_name = "pish_farz_1_frosh" Then

                    If barcode_jadid And new_ril_in_barcode_dovom Then
                        ' New-barcode rows have no fi_kharid cell of their own, so the unit
                        ' purchase price is fetched from dbo.fi_vahed_kharid.
                        Dim fi_kharid As String = tak_Data("select dbo.fi_vahed_kharid('" & sql_matn(_kod_kala) & "')").ToString
                        ' A positive purchase price above the new sale price asks for
                        ' confirmation. Any answer other than Yes restores old_data, with empty
                        ' treated as 0, and stops before saving.
                        If fi_kharid > Convert.ToDouble(new_value) And fi_kharid > 0 Then
                            If msgbox_hazf(" قیمت فروش کمتر از قیمت خرید است  . آیا مایلید کالا را به قیمت کمتر از خرید قیمت گذاری کنید  ؟ ", MessageBoxButton.YesNo, "خطا در قیمت گذاری") <> MessageBoxResult.Yes Then
                                _Changing = True
                                If old_data.ToString = "" Then
                                    old_data = "0"
                                End If
                                grid.SetCellValue(CInt(row_chang), col_chang_name, Convert.ToDouble(old_data.ToString))
                                Call grid.RefreshRow(CInt(row_chang))
                                Exit Sub
                            End If

                        End If

                    Else

                        ' A missing or DBNull fi_kharid, or a non-numeric entry, skips the check
                        ' and lets the price save as entered.
                        If grid.GetCellValue(CInt(row_chang), "fi_kharid") Is Nothing OrElse IsDBNull(grid.GetCellValue(CInt(row_chang), "fi_kharid")) OrElse Not IsNumeric(new_value) Then

                        ElseIf grid.GetCellValue(CInt(row_chang), "fi_kharid").ToString > Convert.ToDouble(new_value) And grid.GetCellValue(CInt(row_chang), "fi_kharid").ToString > "0" Then
                            If msgbox_hazf(" قیمت فروش کمتر از قیمت خرید است  . آیا مایلید کالا را به قیمت کمتر از خرید قیمت گذاری کنید  ؟ ", MessageBoxButton.YesNo, "خطا در قیمت گذاری") <> MessageBoxResult.Yes Then
                                _Changing = True
                                If old_data.ToString = "" Then
                                    old_data = "0"
                                End If
                                grid.SetCellValue(CInt(row_chang), col_chang_name, Convert.ToDouble(old_data.ToString))
                                Call grid.RefreshRow(CInt(row_chang))
                                Exit Sub
                            End If
                        End If
                    End If
                    ' New-barcode rows are matched on both full_kod and the row's barcode, since
                    ' one item can have several such rows.
                    If barcode_jadid And new_ril_in_barcode_dovom Then
                        sqlExecute("update kala_new_barcode set ril=N'" & sql_matn(new_value) & "' where full_kod = '" & sql_matn(_kod_kala) & "' and barcode ='" & sql_matn(Convert.ToString(grid.GetCellValue(CInt(row_chang), "barcode_kala"))) & "'")
                    Else
                        sqlExecute("update kala set ril=N'" & sql_matn(new_value) & "' where full_kod = '" & sql_matn(_kod_kala) & "'")
                        sqlExecute("update kharid set pish_farz_1_frosh=N'" & sql_matn(new_value) & "' where kod_kala = '" & sql_matn(_kod_kala) & "'")
                        ' kharid is updated for every row with this kod_kala, across all years.
                        ' Then each visible grid row with the same code shows the new price, with
                        ' _Changing set so that write is not saved again.
                        For kh As Integer = 0 To grid.VisibleRowCount - 1
                            If grid.GetCellValue(kh, "kod_kala") = _kod_kala Then
                                _Changing = True
                                grid.SetCellValue(kh, "pish_farz_1_frosh", new_value)
                            End If
                        Next
                    End If


                End If

                If col_chang_name = "darsad_sood" Then
                    ' Profit ratio edits are refused for new-barcode rows, and no write is made.
                    If barcode_jadid Then
                        payam_msgbox("ردیف انتخاب شده مربوط به بارکد های جدید است ")
                        Exit Sub
                    Else
                        sqlExecute("update kala set darsad_sood=N'" & sql_matn(new_value) & "' where full_kod = '" & sql_matn(_kod_kala) & "'")
                        sqlExecute("update kharid set darsad_sood=N'" & sql_matn(new_value) & "' where kod_kala = '" & sql_matn(_kod_kala) & "'")
                    End If
                End If
                If col_chang_name = "barcode_kala" Then
                    ' The entry passes through ToEnglishNumber; an empty result becomes "0", which
                    ' the check below skips.
                    new_value = ToEnglishNumber(new_value)
                    If new_value = "" Then
                        new_value = "0"
                    End If
                    ' An equal barcode or item code counts as a clash. The '0'
                    ' comparison makes an empty or "0" entry skip the check.
                    If tak_Data("select sum(1) from dbo.kala_search()  where  '" & sql_matn(new_value) & "'>'0' and ( barcode = N'" & sql_matn(new_value) & "'   or  full_kod = N'" & sql_matn(new_value) & "' ) ") > "0" Then
                        If msgbox_eslah(" این بارکد قبلا برای کالای دیگری استفاده شده است . آیا مایلید که این بارکد را به این کالا اختصاص دهید  ؟ ", MessageBoxButton.YesNo, "حذف و جایگزینی بارکد") = MessageBoxResult.Yes Then
                            ' On Yes, the barcode is removed from every other holder before this
                            ' item takes it. kala rows get '0', kala_new_barcode rows are deleted,
                            ' and this year's kharid rows are blanked.
                            sqlExecute(" update kala set barcode='0' where barcode ='" & sql_matn(new_value) & "'")
                            sqlExecute("delete kala_new_barcode where barcode  ='" & sql_matn(new_value) & "'")
                            Dim s As String = "update kharid set barcode_kala='' where bayegani='" & sal_mali & "' and barcode_kala = '" & sql_matn(new_value) & "'"
                            sqlExecute(s)
                        Else
                            _Changing = True

                            ' On No, the old barcode goes back into the cell with _Changing set,
                            ' and nothing is written.
                            grid.SetCellValue(CInt(row_chang), col_chang_name, old_data)
                            Call grid.RefreshRow(CInt(row_chang))
                            Exit Sub
                        End If
                    End If

                    ' A new-barcode row is found by its old barcode, so old_data must still hold
                    ' the value before the edit.
                    If barcode_jadid Then
                        sqlExecute("update kala_new_barcode set barcode=N'" & sql_matn(new_value) & "' where full_kod = '" & sql_matn(_kod_kala) & "' and barcode='" & _
                                   sql_matn(old_data) & "'")
                    Else
                        sqlExecute("update kala set barcode=N'" & sql_matn(new_value) & "' where full_kod = '" & sql_matn(_kod_kala) & "'")
                    End If

                    ' Only this year's kharid rows for the item receive the new barcode.
                    sqlExecute("update kharid set barcode_kala=N'" & sql_matn(new_value) & "' where bayegani='" & sal_mali & "' and kod_kala = '" & sql_matn(_kod_kala) & "'")


                End If

            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub Image_MouseDown_1(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        ' Clears any effect on the clicked image.
        CType(e.Source, Image).Effect = Nothing
    End Sub

    Private Sub TextEditSettings_ProcessActivatingKey(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        ' Plus and minus keys map to slider commands run on the editor; other keys give Nothing
        ' and are ignored.
        Dim command As RoutedCommand = GetCommand(e)
        If command Is Nothing Then
            Return
        End If
        command.Execute(Nothing, e.EditCore)
    End Sub

    Private Sub TextEditSettings_GetIsActivatingKey(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                ' Only plain or Ctrl-modified plus/minus activate the editor; other modifier
                ' combinations leave IsActivatingKey unchanged.
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub



    Private Sub TextEditSettings_ProcessActivatingKey2(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command Is Nothing Then
            Return
        End If
        command.Execute(Nothing, e.EditCore)
    End Sub

    Private Sub TextEditSettings_GetIsActivatingKey2(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub

    ''' <summary>
    ''' No modifier gives the small step and Ctrl gives the large one. Example: Ctrl+Plus returns
    ''' Slider.IncreaseLarge.
    ''' </summary>
    Private Function GetCommand(ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs) As RoutedCommand
        Select Case e.Key
            Case Key.Add, Key.OemPlus
                Return (If(e.Modifiers = ModifierKeys.None, Slider.IncreaseSmall, Slider.IncreaseLarge))
            Case Key.Subtract, Key.OemMinus
                Return (If(e.Modifiers = ModifierKeys.None, Slider.DecreaseSmall, Slider.DecreaseLarge))
        End Select
        Return Nothing
    End Function

    Private Sub col_error_value(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        ' Accepts only values above 0 up to 999000000000; zero and negative values are rejected
        ' too.
        If value <= 0.0 OrElse 999000000000.0 < value Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub
    Private Sub col_error_darsad_sood(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        ' The ratio is stored as a fraction, so 0.25 passes and 25 is rejected; the limit is 10.
        If value > 10 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub

    Private Sub group_kol_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group_kol.PreviewKeyDown
        If e.Key = Key.Enter And Not new_record Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub chap_barcode_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) _
    Handles chap_barcode.Click
        ' The handler does nothing but construct print_barcode_data with these arguments.
        Dim rahrahama_chap_barcode As New print_barcode_data("", 0, 1)
    End Sub

    Private Sub form_kharid_fi_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            ' Escape switches the view to whole-row navigation and sets the shared _Escape flag; a
            ' mouse click on the grid switches back to cell navigation.
            view.NavigationStyle = GridViewNavigationStyle.Row
            _Escape = True
        End If
    End Sub

    Private Sub grid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDown
        ' Any click brings back cell navigation after Escape chose row navigation.
        view.NavigationStyle = GridViewNavigationStyle.Cell

    End Sub

    Private Sub mohasebeh_darsad_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) _
    Handles mohasebeh_darsad.Click
        Try


            ' sqlExecute hides every error, so the update runs here and a failure reaches the catch.
            Using con As New SqlClient.SqlConnection(Module_conection.ConnectionString)
                Dim cmd As New SqlClient.SqlCommand("update kharid set darsad_sood =( pish_farz_1_frosh- CONVERT(money, CASE WHEN arzesh_roz_tala > 0 THEN ((ojrat_ril / vazn) + (ojrat_darsad_tala * arzesh_roz_tala)) * (1)  ELSE  dbo.fi_ghabl_az_takhfif(kharid.arzesh_kol,darsad_takhfif,kod_bed_bes_va_raygan,tedad)  * (1) END)  )/NULLIF(CONVERT(money, CASE WHEN arzesh_roz_tala > 0 THEN ((ojrat_ril / vazn) + (ojrat_darsad_tala * arzesh_roz_tala)) * (1)   ELSE  dbo.fi_ghabl_az_takhfif(kharid.arzesh_kol,darsad_takhfif,kod_bed_bes_va_raygan,tedad)  * (1) END),0)  where bayegani='" & sal_mali & "' and  pish_farz_1_frosh>0   and   ( pish_farz_1_frosh- CONVERT(money, CASE WHEN arzesh_roz_tala > 0 THEN ((ojrat_ril / vazn) + (ojrat_darsad_tala * arzesh_roz_tala)) * (1)  ELSE (arzesh_kol / nullif(tedad, 0)) * (1) END)  )/NULLIF(CONVERT(money, CASE WHEN arzesh_roz_tala > 0 THEN ((ojrat_ril / vazn) + (ojrat_darsad_tala * arzesh_roz_tala)) * (1)   ELSE (arzesh_kol / nullif(tedad, 0)) * (1) END),0) <100", con)
                ' The timeout is in seconds, so this long update may run up to 3000 seconds before
                ' failing.
                cmd.CommandTimeout = 3000
                con.Open()
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        ' The grid is reloaded whether or not the update succeeded.
        grid.Focus()

        Call update_grid()
    End Sub

    Private Sub image_excel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        Try
            ' Exports to ghimat_kala.xls in the current directory, then opens it with the shell's
            ' default program; errors are ignored.
            view.ExportToXls(CurDir() & "\ghimat_kala.xls")
            Call Process.Start(CurDir() & "\ghimat_kala.xls")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "mojodi" Then
            ' mojodi always uses format_number_ril; the sale price uses format_number_ril2 only
            ' when noe_faaliat is 9, matching the N3 mask set on load.
            e.DisplayText = format_number_ril(e.Value)
        End If
        If noe_faaliat = 9 And e.Column.FieldName = "pish_farz_1_frosh" Then
            e.DisplayText = format_number_ril2(e.Value)
        End If
    End Sub

    Private Sub grid_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) _
    Handles grid.MouseDoubleClick

        Try
            ' Only a double-click in the item-name column opens the stock card for the focused
            ' row's kod_kala.
            If grid.CurrentColumn.Name = "fild_name_kala" Then
                kod_kala_kod_kart_anbar = grid.GetCellValue(view.FocusedRowHandle, "kod_kala")
                ' The current content is saved before it is replaced, so namayesh_menu_asli can
                ' restore it when the card's exit image is pressed.
                my_Content = Content
                Dim frm As New form_kart_anbar()
                If Not dasrasi_user_form_loaded(frm.Uid) Then
                    Exit Sub
                End If
                ' The exit handler is attached only after the permission check passes; otherwise
                ' the form is never shown.
                AddHandler frm.image_exit.MouseDown, AddressOf Me.namayesh_menu_asli
                Content = frm
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub namayesh_menu_asli(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        ' Puts back the content saved by grid_MouseDoubleClick.
        Content = my_Content
    End Sub

    Private Sub image_trazo_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) _
    Handles image_trazo.MouseDown
        Try
            Dim str As String = CurDir() & "\trazo_send.exe"
            ' Starts trazo_send.exe from the current directory; the image is only made visible
            ' when noe_faaliat is 5.
            Call Process.Start(str)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mohasebeh_darsad_to_add_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) _
    Handles mohasebeh_darsad_to_add.Click
        ' Runs only when noe_faaliat is 5, and only after the user confirms.
        If Not noe_faaliat = 5 Then
            Exit Sub
        End If
        If msgbox_eslah("آیا مایلید ارزش فروش  بر اساس درصد تعیین شده محاسبه شود ..برای کالاهای صفر ریال ", MessageBoxButton.YesNo, "محاسبه ارزش فروش") = MessageBoxResult.Yes Then
            Try

                ' kala.ril becomes round_adad_sql(arzesh_kol / tedad) × (1 + darsad_sood). This
                ' applies only to this year's kod_noe_kharid 3 rows with a positive ratio and
                ' value, no sale price yet and zero nahveh_tasvieh. Example: 50000 / 10 = 5000,
                ' times 1.3 = 6500.
                sqlExecute("update  kala set ril=a.arzesh from (select dbo.round_adad_sql(arzesh_kol /tedad)*(1+darsad_sood ) as arzesh,kod_kala   FROM kharid  where  bayegani='" & sal_mali & "' and kod_noe_kharid=3 and darsad_sood >0 and arzesh_kol>0 and isnull(pish_farz_1_frosh,0)=0 and isnull(nahveh_tasvieh,0) =0) a where kala.full_kod =a.kod_kala ")

                ' The same rows and formula set kharid's pish_farz_1_frosh. This must run after
                ' the kala update, which selects on pish_farz_1_frosh still being 0.
                sqlExecute("update kharid set pish_farz_1_frosh = dbo.round_adad_sql(arzesh_kol /tedad)*(1+darsad_sood )   FROM kharid  where bayegani='" & sal_mali & "' and kod_noe_kharid=3 and darsad_sood >0 and arzesh_kol>0 and isnull(pish_farz_1_frosh,0)=0 and isnull(nahveh_tasvieh,0) =0 ")
                Call update_grid()
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub grid_CustomUnboundColumnData(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.GridColumnDataEventArgs) _
    Handles grid.CustomUnboundColumnData
        ' Before initialization finishes, the unbound column is left empty.
        If Not Me.IsInitialized Then
            Exit Sub
        End If
        Try
            If e.IsGetData Then
                ' A row with no ratio or no purchase price gets no computed value.
                If IsDBNull(e.GetListSourceFieldValue("darsad_sood")) Then
                    Exit Sub
                End If
                If IsDBNull(e.GetListSourceFieldValue("fi_kharid")) Then
                    Exit Sub
                End If

                ' fi_kharid is converted to Int32, so any fraction is rounded away before the
                ' markup.
                Dim fi As Integer = Convert.ToInt32(e.GetListSourceFieldValue("fi_kharid"))
                Dim sood As Double = Convert.ToDouble(e.GetListSourceFieldValue("darsad_sood"))
                ' Computed price = purchase × (1 + ratio), then rounded: purchase 1000 and ratio
                ' 0.2 give round_adad(1200).
                e.Value = round_adad(fi + (fi * sood))

            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub text_round_LostFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles text_round.LostFocus
        ' Only the steps 1, 10, 100, 1000 and 10000 are stored; any other text is ignored, and
        ' noe_round keeps its value.
        If text_round.Text = "1" Or text_round.Text = "10" Or text_round.Text = "100" Or text_round.Text = "1000" Or text_round.Text = "10000" Then
            noe_round = read_Write_IniFile("mohasebat", "round", text_round.Text, True)
            Call update_grid()
        End If
    End Sub

    Private Sub butt_fi_karkhaneh_hamkar_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) _
    Handles butt_fi_karkhaneh_hamkar.Click
        ' Each button press flips both columns' visibility, so they show and hide together.
        fild_fi_hamkar.Visible = Not fild_fi_hamkar.Visible

        fild_fi_karkhaneh.Visible = Not fild_fi_karkhaneh.Visible
    End Sub
End Class
