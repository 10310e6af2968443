Imports Sharik
Imports System.IO
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.ComponentModel
Imports DevExpress.XtraReports.UI
Imports System.Drawing.Printing

Public Class sefareshat

#Region "start define"
    ''' <summary>
    ''' Starts True and is cleared on the first Loaded pass. While it is True,
    ''' ashkhas_SelectedIndexChanged and tedad_EditValueChanging return at once, so the editors
    ''' being filled during start-up do not start person lookups or recalculate the total. It also
    ''' limits the warehouse list load in page_Loaded to the first Loaded event.
    ''' </summary>
    Dim start As Boolean = True
    Dim afzodani As Boolean
    ''' <summary>
    ''' The next order number as text: max(sefaresh_shomareh)+1, or "1" when sefaresh has no rows.
    ''' When the form is not in edit mode, grid_SelectedItemChanged puts it back into shomareh so a
    ''' new entry does not take the number of the row being viewed.
    ''' </summary>
    Dim max_shomareh As String

    ''' <summary>
    ''' Virtual-key code for Tab. keybd_event sends it as a key-down (flags 0) and then a key-up
    ''' (flags 2), so pressing Enter moves focus the way Tab does.
    ''' </summary>
    Const VK_TAB As Byte = 9
    Dim _eslah As Boolean
    ''' <summary>
    ''' Only ever set to False (in save_insert). The Enter handlers test it, so Enter navigation is
    ''' active whenever it is False.
    ''' </summary>
    Dim new_record As Boolean
    Private ReadOnly _dasteh_kala_name As String, _groh_kala_name As String, _weight_name As String, _kala_id As Int32

    Private ReadOnly noe_tasvieh As Integer
    Dim old_name As String
    ''' <summary>
    ''' Set True while grid_SelectedItemChanged copies a grid row into the editors. The arzesh, fi
    ''' and tedad change handlers return at once while it is set, so the stored total and unit price
    ''' of the loaded row are not recalculated over each other.
    ''' </summary>
    Dim Grid_SelectedI_temChanged As Boolean
    Private ReadOnly old_text_darsad As String, _id As String
    Private ReadOnly other_chang2 As Boolean
    ''' <summary>
    ''' Read-only and fixed at 4, so the "tab_index = 4" branches in the price and total handlers
    ''' are the ones that run. save_insert compares it with the row's noe_sefaresh.
    ''' </summary>
    Private ReadOnly tab_index As Integer = 4
    Private ReadOnly noe_ojrat As Boolean = False
    ''' <summary>
    ''' When True, arzesh_EditValueChanged skips recomputing fi. The fi and tedad handlers set it to
    ''' False before they write the total.
    ''' </summary>
    Dim not_chage As Boolean = False
    ''' <summary>
    ''' Set by lookup_kala_PreviewMouseDown and cleared by grid_MouseDoubleClick_old, which ignores
    ''' exactly one double-click after it is set.
    ''' </summary>
    Dim _lookup_kala_PreviewMouseDown As Boolean

#End Region

#Region "control forms"
    ''' <summary>
    ''' Holds the page content from before form_kart_anbar is swapped in. namayesh_menu_asli and
    ''' sefaresh_sabt_mojadad_exit put it back into Me.Content.
    ''' </summary>
    Dim my_Content As Object
    Private ReadOnly origWidth As Integer = 1280
    Private ReadOnly origHeight As Integer = 720

    ''' <summary>
    ''' Holds the page content from before daryaft_form or pardakht_form is swapped in. exit_form
    ''' restores it, and Unloaded sets it to Nothing.
    ''' </summary>
    Dim _Content As Object
    ''' <summary>
    ''' Turns each Key into text for the scanner buffer _text. It is declared As Object, so
    ''' ConvertToString is resolved at run time.
    ''' </summary>
    Private ReadOnly mScanKeyConverter As Object = New KeyConverter()
    ''' <summary>
    ''' Keystroke text gathered since the last Return or Tab. sefareshat_PreviewKeyDown treats it as
    ''' a scanned code.
    ''' </summary>
    Dim _text As String
    Dim mLeftCtrlDown As Boolean
    Dim old_key As Key
    ''' <summary>
    ''' True once the unit price has been fetched for the selected item.
    ''' combokala_PreviewGotKeyboardFocus resets it, so fi_GotFocus fetches the price once per item
    ''' choice and does not overwrite a price the user has typed.
    ''' </summary>
    Dim taein_nerkh As Boolean = False
#End Region
    ''' <summary>
    ''' Chooses which contact field labelmobile shows. It cycles 0→1→2→3→0 on each click.
    ''' </summary>
    Dim noe_tel As Integer
    Sub New()
        Dim wait As New WaitWind
        InitializeComponent()
        ' This Uid is the key passed to every dasrasi_user permission check in this page (save,
        ' edit, delete).
        Me.Uid = "فروش"
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a '...' SQL literal. For example,
    ''' O'Neil becomes O''Neil. Convert.ToString turns Nothing into "", so a missing combo value
    ''' gives an empty literal and does not throw.
    ''' </summary>
    Private Shared Function matn_sql(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    ''' <summary>
    ''' Loads frosh_ght_kala rows for the chosen item and warehouse into grid0, then takes
    ''' pish_farz_frosh_vahed from grid0's current row as the default value. Any failure, such as no
    ''' warehouse being selected or an empty result, is swallowed and arzesh is left unchanged.
    ''' </summary>
    Private Sub kala1_SelectedIndexChanged()
        Try
            grid0.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.frosh_ght_kala('" & matn_sql(combokala.value_combo) & "','" & matn_sql(combo_noe_anbar.SelectedItem("id").ToString) & "')")
            arzesh.EditValue = grid0.CurrentItem("pish_farz_frosh_vahed")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the address, mobile and note icon for the selected person. page_Loaded attaches it
    ''' with AddHandler and also calls it once after start has been cleared.
    ''' </summary>
    Private Sub ashkhas_SelectedIndexChanged()
        If start = True Then Exit Sub
        Try
            ' "0" is the value_combo of no selection, so the lookups below are skipped.
            If comboashkhas.value_combo = "0" Then Exit Sub
            labeladdress.Content = takdata_execute_table.tak_Data("select address from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")
            labelmobile.Content = takdata_execute_table.tak_Data("select mobile_1 from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")
            ' The query returns the first note id for this person, or 0 when there is none. The
            ' test is a text comparison against "0", so a result of "0" hides the icon and any id
            ' that sorts after it shows the icon.
            If takdata_execute_table.tak_Data("select isnull((select top(1) id from yaddasht where kod='" & matn_sql(comboashkhas.value_combo) & "'),0)") > "0" Then
                image_yaddasht.Visibility = Windows.Visibility.Visible
            Else
                image_yaddasht.Visibility = Windows.Visibility.Hidden
            End If

            ' Copies the person into the module-level name_hesab_daftar and kode_hesab_daftar. The
            ' statement, entry and note handlers in this page also read or set these values.
            name_hesab_daftar = comboashkhas.Text
            kode_hesab_daftar = comboashkhas.value_combo
        Catch ex As Exception
        End Try
    End Sub

#Region "page loaded"
    Private Sub page_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' A fixed row (id 0, the shop label) is joined by union to every ashkhas row. The default
        ' text then selects that id 0 row, which becomes the kod_tamirkar stored by save_insert
        ' when no other person is picked.
        comboa_tamirkar.sql_data_String = "SELECT 'فروشگاه' as name, 0 as id  union  SELECT [name], [id] FROM ashkhas"
        comboa_tamirkar.Text = "فروشگاه"
        tarikh_persianDatePicker.text = module1.tarikh_roz_sal
        ' The second argument of dbo.sefareshat picks the list: 0 is used for the undelivered view
        ' and 1 for the delivered view, as RadioButton_tahvil_ok_Click switches.
        grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.sefareshat('" & sal_mali & "', 0)")
        ' Two fixed rows, id 0 and id 1, built inline so they need no table.
        combo_noe.ItemsSource = takdata_execute_table.databasetable("select 0 as id,'فروش' as name  union all  select 1,'تعمیرات'")
        ' The scanner mode choice is stored in tic_scaner by chekbox_tak_vahed_Checked, so it
        ' carries over to the next time the page loads.
        chekbox_tak_vahed.IsChecked = tic_scaner
        tarikh_persianDatePicker.mah_roz = True
        AddHandler comboashkhas.SelectedIndexChanged, AddressOf ashkhas_SelectedIndexChanged
        tedad.Mask = "n0"
        afzodani = takdata_execute_table.tak_Data("select isnull(( select top(1) isnull(afzodani_active,'false')  FROM  options ),'false')")
        ' isnull makes an empty sefaresh table give 1, so numbering starts at 1.
        max_shomareh = takdata_execute_table.tak_Data("select isnull(( select top(1) max(isnull(sefaresh_shomareh,0))+1  FROM  sefaresh ),1)").ToString
        shomareh.Text = max_shomareh
        view.AllowEditing = False

        ' Loaded can fire again when the page returns to the visual tree, for example after
        ' swapped content is restored. The warehouse list is loaded only on the first pass, and
        ' clearing start here also enables the person-change handler.
        If start Then
            start = False
            combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        End If
        ' Runs once by hand after start is False, so the address, mobile and note icon match the
        ' person shown at load.
        ashkhas_SelectedIndexChanged()
    End Sub
#End Region


    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group_vorod_1.PreviewKeyDown, view.PreviewKeyDown

        ' Enter becomes a synthetic Tab so focus moves to the next field. In scanner mode Enter is
        ' left alone, because the scanner ends each code with Return and sefareshat_PreviewKeyDown
        ' handles it.
        If e.Key = Key.Enter And new_record = False And chekbox_tak_vahed.IsChecked = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub del_record_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record.MouseDown
        ' Argument 0 asks for confirmation and puts focus back on the grid after the delete.
        _delete(0)
    End Sub

    Private Sub checbox_eslah_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Checked, checbox_eslah.Unchecked
        ' Runs for both Checked and Unchecked. It copies the current row's dates and number into
        ' the editors; with no current row the exception is ignored and the editors keep their
        ' values. The button caption then switches between the edit and save labels.
        Try
            tarikh_persianDatePicker.text = grid.CurrentItem("tarikh_sefaresh")
            tarikh_persian_tahvil.text = grid.CurrentItem("tarikh_tahvil")
            shomareh.Text = grid.CurrentItem("sefaresh_shomareh")
        Catch ex As Exception
        End Try
        If checbox_eslah.IsChecked = True Then

            afzodan.Content = "اصلاح اطلاعات"

        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If
    End Sub

    Private Sub checbox_eslah_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        Try
            ' Click is raised after the Checked/Unchecked handler. The permission check uses the
            ' current row's date and its kod_anbardar. When access is refused, unchecking the box
            ' runs the Unchecked handler, which restores the save caption.
            _eslah = checbox_eslah.IsChecked
            If grid.VisibleRowCount = 0 Then Exit Sub
            If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, grid.CurrentItem("tarikh_sefaresh").ToString, CStr(grid.CurrentItem("kod_anbardar"))) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                Exit Sub
            End If

        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try

    End Sub

    ''' <summary>
    ''' Copies the focused order row into the entry editors. In edit mode the row's own date,
    ''' delivery date, number and repair person are shown; otherwise today's date, the next free
    ''' number and the shop default are shown, so a new entry can be built from the selected row.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        ' Selection events can arrive before InitializeComponent has finished; the editors are not
        ' usable until then.
        If IsInitialized = False Then Exit Sub
        If grid.VisibleRowCount = 0 Then Exit Sub
        Grid_SelectedI_temChanged = True
        Try
            Dim old_noe = 0
            combo_noe_anbar.SelectedValue = grid.CurrentItem("kod_anbar")
            fi.EditValue = grid.CurrentItem("fi")
            ' The person combo is rewritten only when the name differs from the last row. This
            ' avoids repeating the person lookups when moving between rows of the same customer.
            If old_name <> grid.CurrentItem("name_sefaresh_dahandeh") Then
                comboashkhas.Text = grid.CurrentItem("name_sefaresh_dahandeh")
                name_hesab_daftar = comboashkhas.Text
                kode_hesab_daftar = comboashkhas.value_combo
            End If

            old_name = comboashkhas.Text
            old_noe = 2

            If checbox_eslah.IsChecked = True Then
                tarikh_persianDatePicker.text = grid.CurrentItem("tarikh_sefaresh")
                tarikh_persian_tahvil.text = grid.CurrentItem("tarikh_tahvil")
                shomareh.Text = grid.CurrentItem("sefaresh_shomareh")
                comboa_tamirkar.Text = grid.CurrentItem("name_tamirkar")
            Else
                tarikh_persianDatePicker.text = tarikh_roz_sal()
                tarikh_persian_tahvil.text = tarikh_roz_sal()
                shomareh.Text = max_shomareh
                comboa_tamirkar.Text = "فروشگاه"
            End If

            combokala.Text = grid.CurrentItem("name_kala").ToString

            tedad.Text = grid.CurrentItem("tedad")
            arzesh.EditValue = grid.CurrentItem("arzesh_kol")

            ' Publishes the row's warehouse, item, date and number into module-level fields that
            ' other screens opened from here can read.
            kod_anbar_kart_anbar = grid.CurrentItem("kod_anbar").ToString
            kod_kala_kod_kart_anbar = grid.CurrentItem("kod_kala").ToString
            tarikh_kart_anbar = grid.CurrentItem("tarikh_sefaresh").ToString
            shomareh_factor_frosh = grid.CurrentItem("sefaresh_shomareh").ToString
            tarikh_factor_frosh = tarikh_persianDatePicker.text
            Dim noe_factor_frosh = grid.CurrentItem("noe_sefaresh")

            If noe_factor_frosh = 9 Then
                noe_factor_frosh = 3
            End If
            If noe_hesabdari = 1 Then
                noe_factor_frosh = 4
            End If
        Catch ex As Exception
            ' The guard is cleared on both paths, so a failed copy does not leave the change
            ' handlers blocked.
            Grid_SelectedI_temChanged = False
        End Try
        Grid_SelectedI_temChanged = False

    End Sub

    Private Sub view_InvalidRowException(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.InvalidRowExceptionEventArgs) Handles view.InvalidRowException
        ' NoAction stops the grid's built-in error dialog for invalid rows.
        e.ExceptionMode = DevExpress.Xpf.Grid.ExceptionMode.NoAction
    End Sub

    ''' <summary>
    ''' Saves the entry as a new sefaresh row. Each check that fails returns False before anything
    ''' is written: permission for the date, person and item chosen, valid warehouse, number not
    ''' repeated, amount within limit, edit confirmations. In edit mode the changed row is inserted
    ''' as a new row and the old row is deleted afterwards, so the old row remains if the insert
    ''' fails.
    ''' </summary>
    Function save_insert() As Boolean
        fild_tarikh_tahvil.SortOrder = DevExpress.Data.ColumnSortOrder.None
        ' Newest ids sort first, so the row just saved appears at the top after the grid reloads.
        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Descending
        If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_persianDatePicker.text) = False Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If
        label_payam.Content = ""
        ' "0" is the value of an empty combo, so a missing item or missing person stops the save.
        If combokala.value_combo = "0" Or comboashkhas.value_combo = "0" Then
            msgbox1("اطلاعات کامل نیست", "", 1)
            combokala.Focus()
            Return False
        End If
        If controlha.controlanbar(CInt(combo_noe_anbar.SelectedValue)) = False Then
            payam_msgbox("انتخاب انبار/فروشگاه درست نیست")
            Return False
        End If
        ' When control_shomareh_factor is on, it counts rows in the same fiscal year (bayegani)
        ' that have this number but a different date. The same number on the same date passes, so
        ' one order number can have several item lines. sum(1) over no rows is NULL, and isnull
        ' turns that into 0.
        If control_shomareh_factor Then
            Try

                If takdata_execute_table.tak_Data("select isnull((SELECT sum(1) from sefaresh where bayegani= '" & sal_mali & "' and sefaresh_shomareh ='" & Replace(shomareh.Text, "'", "''") & "' and tarikh_sefaresh <>'" & matn_sql(tarikh_persianDatePicker.text) & "'),0)").ToString > "0" Then
                    payam_msgbox("شماره فاکتور تکراری است")
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End If
        Try
            Dim noe_frosh As Integer = tab_index
            If tab_index = 4 Then
                noe_frosh = 3
            End If
            Dim noe_frosh_string As String = Convert.ToString(tab_index)
            If tab_index = 4 Then
                noe_frosh_string = 3
            End If
            ' The ceiling is 999 × 10^9 = 999,000,000,000, the same limit col_error_value applies
            ' to grid cells.
            If StoredProcedures.num(arzesh.Text) > 999 * (10 ^ 9) Then
                msgbox1("عدد وارد شده را کنترل کنید", "پیام سیستم", vbOKOnly)
                Return False
            End If
            Dim asas_hazf_eslah As Boolean

            ' A non-empty grid means a current row exists, so the edit checks below have a row to
            ' compare with.
            If Not (grid.GetCellValue(0, "id") = Nothing) Then
                If checbox_eslah.IsChecked = True Then
                    ' Confirming sets asas_hazf_eslah; after a successful insert the old row is
                    ' deleted. Declining ends the save with nothing changed.
                    If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", vbYesNo, "اصلاح رکورد") = vbYes Then
                        asas_hazf_eslah = True
                    Else
                        Return False
                    End If
                End If
                Dim noe_factor_frosh = grid.CurrentItem("noe_sefaresh")
                ' Type 9 on the row is compared as 3. With tab_index fixed at 4, a row of type 3
                ' or 9 differs from tab_index, so in edit mode with noe_hesabdari 0 the user is
                ' asked to confirm the type change. Declining stops the save with a message.
                If checbox_eslah.IsChecked = True And noe_factor_frosh = 9 Then
                    noe_factor_frosh = 3
                    noe_frosh = 9
                    noe_frosh_string = 9
                End If
                If checbox_eslah.IsChecked = True And noe_factor_frosh <> tab_index And noe_hesabdari = 0 Then

                    If msgbox_hazf("نوع  فروش تغییر کرده 0 آيا مايليد نوع فروش را هم تغییر دهید", vbYesNo, "اصلاح نوع فروش") = vbYes Then
                    Else
                        msgbox1("هیچ تغییری در این رکورد انجام نشد", "پیام سیستم", vbOKOnly)
                        Return False
                    End If
                End If
            End If
            new_record = False

            If combo_noe_anbar.SelectedIndex < 0 Then
                combo_noe_anbar.SelectedIndex = 0
            End If
            ' An empty count or a count of "0" becomes 1. An empty value becomes "0", which the
            ' zero-value check below then rejects.
            If LTrim(tedad.Text) = "" Or LTrim(tedad.Text) = "0" Then
                tedad.Text = "1"
            End If
            If LTrim(arzesh.Text) = "" Or LTrim(arzesh.Text) = "0" Then
                arzesh.Text = "0"
            End If


            Dim tedad_ As Double = CDbl(tedad.EditValue)
            Dim ojrat_kol As Double = 0
            Dim arzesh_ As Double = round_adad(arzesh_)
            ' num parses the editor's value to a number. A value of 0 stops the save and moves
            ' focus to the description field.
            arzesh_ = StoredProcedures.num(CStr(arzesh.EditValue))
            If arzesh_ = 0 Then
                msgbox1("ارزش فروش برابر صفر است", "", 1)
                sharh_kala_dar_in_kharid.Focus()

                Return False
            End If

            Try
                ' The insert has no column list, so the values must match the column order of the
                ' sefaresh table exactly. Adding or reordering a column in that table shifts every
                ' value. Text fields go through matn_sql or Replace to double quotes. Any SQL
                ' error is reported as an incomplete-field message.
                takdata_execute_table.tak_Data("insert sefaresh " &
                               "SELECT '0','" & matn_sql(tarikh_persianDatePicker.text) & "','" & matn_sql(tarikh_persian_tahvil.text) & "','" & matn_sql(comboashkhas.value_combo) & "','" &
                               Replace(shomareh.Text, "'", "''") & "','" & sal_mali & "','" & id_user & "','" &
                               matn_sql(combokala.value_combo) & "','" & combo_noe_anbar.SelectedValue & "','" & Replace(sharh_kala_dar_in_kharid.Text, "'", "''") & "','" &
                               0 & "','" & tedad.EditValue & "','" & arzesh_ & "','" & "" & "','" & matn_sql(comboa_tamirkar.value_combo) & "','" & "False" & "','',''")

                save_insert = True
            Catch ex As Exception
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
                Return False
            End Try
            If save_insert = True Then
                ' The old row is deleted only after the new row is in. If the delete fails, both
                ' rows exist and the error text is shown.
                If asas_hazf_eslah = True Then
                    Try
                        Dim es As String = "delete  sefaresh  where id = " & grid.CurrentItem("id").ToString
                        takdata_execute_table.sqlExecute(es)
                        If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                    Catch ex As Exception
                        msgbox1(ex.Message, "پیام 16 سیستم", vbOKOnly)
                    End Try
                End If
                Try
                    ' The list is reloaded from the database, so the grid shows the row as stored,
                    ' including its new id.
                    grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.sefareshat('" & sal_mali & "', 0)")
                Catch ex As Exception
                    msgbox1("مشکل 2001 - فروش", "", 1)
                End Try
                Return True
            Else
                Return True
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Return False
        End Try
        Return True
    End Function

    Private Sub datagrid_save()
    End Sub

    ''' <summary>
    ''' noe 0 is the interactive delete: it confirms first and then focuses the view. Any other
    ''' value deletes the current row without asking.
    ''' </summary>
    Private Sub _delete(ByVal noe As Integer)
        Try
            ' With no current row, CurrentItem throws and the method returns silently.
            If dasrasi_user.dasrasi_sabt_delete(Me.Uid, grid.CurrentItem("tarikh_sefaresh"), StoredProcedures.num(grid.CurrentItem("kod_anbardar").ToString)) = False Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' When active_program is False, only a message is shown and nothing is deleted.
        If active_program = False Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
        Else
            If noe = 0 Then
                If msgbox_hazf("آيا مايليد این  رکورد حذف شود", vbYesNo, "حذف رکورد") <> vbYes Then Exit Sub
            End If
            Try
                Dim es As String = "delete  sefaresh  where id = " & grid.CurrentItem("id").ToString

                takdata_execute_table.sqlExecute(es)
                ' The row is removed from the view as well as the table, so the grid is not
                ' reloaded here.
                If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)

                If noe = 0 Then view.Focus()


                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If

    End Sub

    Private Sub Image_MouseDown_1(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        play_badi()
        ' Dispatches on the clicked image's Name. Only image_print has an action; it runs after
        ' play_badi.
        Select Case CType(e.Source, Image).Name.ToString
            Case "image_print"
                chap_faktor()
        End Select
    End Sub

    Private Sub namayesh_motalebat_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat.MouseDown
        Dim form_m As String = payam_kod_bedehkaran_ril(0)
    End Sub

    ''' <summary>
    ''' Prints all orders of the current row's customer for the year as one report. It adds company
    ''' details from options, the customer's contact details, and three balance figures, then
    ''' applies the paper setting stored in options and either previews or prints depending on
    ''' chap_auto.
    ''' </summary>
    Private Sub chap_faktor()
        Try
            Dim tarikh_frosh = grid.CurrentItem("tarikh_sefaresh")
            Dim arzesh_kol = grid.CurrentItem("arzesh_kol").ToString
            Dim ashkhas_name = (grid.CurrentItem("name_sefaresh_dahandeh"))
            Dim frosh_shomareh = grid.CurrentItem("sefaresh_shomareh").ToString
            Dim vazn = grid.CurrentItem("vazn").ToString
            Dim row As Integer = 0
            Dim kod_kala = grid.CurrentItem("kod_kala")
            Dim kod_kala_char = grid.CurrentItem("image_kod").ToString
            Dim kala_name = (grid.CurrentItem("name_kala"))
            Dim kol_tedad As Integer = 0, na_khales_ges As Double
            ' ROW_NUMBER over arzesh_kol descending numbers the largest order 1. The aliases
            ' rename sefareshat columns to the field names the report layout expects, such as
            ' frosh_shomareh_factor and fi_frosh.
            Dim query As Object = "SELECT    ROW_NUMBER() OVER (ORDER BY arzesh_kol desc) AS row,sefaresh_shomareh as frosh_shomareh_factor,tarikh_sefaresh as tarikh_frosh,name_kala as kala_name ,vahed as weight_name ,fi as fi_frosh,*  FROM   dbo.sefareshat('" & sal_mali & "',0)  where  kod_sefareshdahandeh  ='" & matn_sql(grid.CurrentItem("kod_sefareshdahandeh")) & "' "


            Dim rp As New print_faktor_a5_ofoghi_trol()
            rp.DataSource = takdata_execute_table.databasetable(query)

            With rp
                .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
                .adres.Text = takdata_execute_table.tak_Data("select top(1) adres  from options")
                .sharh_faaliat.Text = takdata_execute_table.tak_Data("select top(1) sharh_faaliat  from options")
                Dim c As New Class_date
                ' The time of the first matching order row. If it cannot be parsed with CDate, the
                ' time label is left blank.
                Dim saat As String = takdata_execute_table.tak_Data("SELECT top(1) sefaresh_time  FROM   dbo.sefareshat('" & sal_mali & "',0)  where  kod_sefareshdahandeh  ='" & matn_sql(grid.CurrentItem("kod_sefareshdahandeh")) & "' ")
                Try
                    .saat.Text = c.t_f_tarikh_time(CDate(saat))
                Catch ex As Exception
                    .saat.Text = ""
                End Try

                ' Address is cut to 54 characters and mobile to 11. The WHERE clause returns no
                ' row when the field is empty.
                .adres_kharidar.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((address),54),'')) from ashkhas where  id='" & matn_sql(comboashkhas.value_combo) & "' and  (isnull(address,'')>'' )")
                .hamrah.Text = takdata_execute_table.tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & matn_sql(comboashkhas.value_combo) & "' and  (isnull(mobile_1 ,'')>'' )")
                ' The logo is loaded only when the stored path names an existing file; otherwise
                ' the report keeps its own image.
                Dim logo_Path As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If File.Exists(logo_Path) Then
                    .arm.Image = New System.Drawing.Bitmap(logo_Path)
                End If
                ' Total value of this customer's orders in the year; it is printed as the order
                ' amount in the balance lines.
                Dim mojodi_az_osol As Double = StoredProcedures.num(takdata_execute_table.tak_Data("SELECT  sum(arzesh_kol) FROM   dbo.sefareshat('" & sal_mali & "',0)  where  kod_sefareshdahandeh  ='" & matn_sql(grid.CurrentItem("kod_sefareshdahandeh")) & "' "))
                Dim mandeh_kol As Double
                ' Names containing either marker word are treated as general accounts. Their
                ' balance is just the order total, and the earlier and today's balance lines are
                ' left blank.
                If InStr(comboashkhas.Text, "متفرقه") > 0 Or InStr(comboashkhas.Text, "اشخاص") > 0 Then
                    mandeh_kol = mojodi_az_osol
                    .mandeh.Text = String.Format("{0:N0}", mojodi_az_osol)
                    .daryaft_pardakht_emroz.Text = ""
                    .bed_bes_ghabl.Text = ""

                Else

                    ' Running balance: sum of bedehi_ril − talab_ril from sorat_hesab for this
                    ' person up to and including the invoice date, under the current
                    ' noe_hesabdari.
                    mandeh_kol = StoredProcedures.num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & matn_sql(comboashkhas.value_combo) & "', " & noe_hesabdari & ")  where tarikh<='" & matn_sql(tarikh_persianDatePicker.text) & "'"))

                    ' A negative balance is shown as its absolute value in parentheses; for
                    ' example −250000 prints as "( 250,000 )".
                    If mandeh_kol < 0 Then
                        .mandeh.Text = "( " & String.Format("{0:N0}", -mandeh_kol) & " )"
                    Else
                        .mandeh.Text = String.Format("{0:N0}", mandeh_kol)
                    End If

                    Dim daryaft_pardakht_emroz As Double


                    ' Same sum, but only for movements on the invoice date, excluding noe 8.
                    daryaft_pardakht_emroz = StoredProcedures.num(takdata_execute_table.tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & matn_sql(comboashkhas.value_combo) & "', " & noe_hesabdari & ") where noe<>8  and  tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "'"))
                    If daryaft_pardakht_emroz < 0 Then
                        .daryaft_pardakht_emroz.Text = "( " & String.Format("{0:N0}", -daryaft_pardakht_emroz) & " )"
                    Else
                        .daryaft_pardakht_emroz.Text = String.Format("{0:N0}", daryaft_pardakht_emroz)
                    End If
                    ' Earlier balance = running balance − (today's movements + order total). For
                    ' example, 5,000,000 − (−1,000,000 + 2,000,000) = 4,000,000.
                    Dim bed_bes_ghabli As Double = mandeh_kol - (daryaft_pardakht_emroz + mojodi_az_osol)
                    If bed_bes_ghabli < 0 Then
                        .bed_bes_ghabl.Text = "( " & String.Format("{0:N0}", -bed_bes_ghabli) & " )"
                    Else
                        .bed_bes_ghabl.Text = String.Format("{0:N0}", bed_bes_ghabli)
                    End If
                End If

                ' Takes the longest-sorting description from frosh for the form's date and number.
                ' When that is empty, a default caption is printed.
                Dim tozihat As String = takdata_execute_table.tak_Data("SELECT  MAX(sharh_kala_dar_in_kharid) AS Expr1, tarikh_frosh, frosh_shomareh_factor  FROM dbo.frosh  GROUP BY tarikh_frosh, frosh_shomareh_factor HAVING (tarikh_frosh = N'" & matn_sql(tarikh_persianDatePicker.text) & "') AND (frosh_shomareh_factor = '" & Replace(shomareh.Text, "'", "''") & "')")
                If DBNull.Value.Equals(tozihat) Or tozihat = "" Then
                    tozihat = "توضیحات فاکتور"
                End If
                .tozihat.Text = tozihat
                .kharidar.Text = comboashkhas.Text

                ' The words line is built from the absolute value; a negative balance gets a
                ' suffix instead of a minus sign.
                If mandeh_kol < 0 Then
                    mandeh_kol *= -1
                    .XrLabel11.Text = " مانده حساب به حروف : " & GetNumber(mandeh_kol.ToString) & " -  بستانکار"

                Else

                    .XrLabel11.Text = " مانده حساب به حروف : " & GetNumber(mandeh_kol.ToString) & " ریال "
                End If

                .XrLabel1.Text = "پیش فاکتور"
                ' Binds row_text to the row column produced by ROW_NUMBER in the query.
                .row_text.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "View_frosh().row")})

                Using printTool As ReportPrintTool = New ReportPrintTool(rp)

                    ' When the user changes paper in the preview, the choice is written back to
                    ' options, so the next print starts with it.
                    AddHandler printTool.PrintingSystem.PageSettingsChanged, AddressOf printTool_PrintingSystem_PageSettingsChanged

                    Dim noe_tanzim As Integer
                    ' noe_print codes: 1 = A4 landscape, 2 = A4 portrait, 3 = A5 landscape, 4 = A5
                    ' portrait. NULL becomes 3, and any other value keeps the report's own page
                    ' setup.
                    noe_tanzim = takdata_execute_table.tak_Data("select top(1) isnull(noe_print,3) from options")
                    If noe_tanzim = 1 Then
                        rp.PaperKind = System.Drawing.Printing.PaperKind.A4

                        rp.Landscape = True

                    End If
                    If noe_tanzim = 2 Then
                        rp.PaperKind = System.Drawing.Printing.PaperKind.A4
                        rp.Landscape = False
                    End If
                    If noe_tanzim = 3 Then

                        rp.PaperKind = System.Drawing.Printing.PaperKind.A5

                        rp.Landscape = True

                    End If
                    If noe_tanzim = 4 Then
                        rp.PaperKind = System.Drawing.Printing.PaperKind.A5

                        rp.Landscape = False
                    End If

                    ' Scales the document to fit one page across.
                    printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                    If chap_auto = False Then

                        printTool.ShowRibbonPreviewDialog()
                    Else
                        printTool.Print()

                    End If
                End Using
            End With
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reverses the mapping in chap_faktor. Any paper that is not A4 is stored as an A5 code (3 or
    ''' 4). The UPDATE has no WHERE, so every options row gets the value, and errors are ignored.
    ''' </summary>
    Private Sub printTool_PrintingSystem_PageSettingsChanged(sender As Object, e As EventArgs)

        Dim noe_tanzim As Integer = 1

        Try

            If (DirectCast(sender, DevExpress.XtraPrinting.PrintingSystemBase)).PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4 Then

                If (DirectCast(sender, DevExpress.XtraPrinting.PrintingSystemBase)).PageSettings.Landscape Then noe_tanzim = 1
                If Not (DirectCast(sender, DevExpress.XtraPrinting.PrintingSystemBase)).PageSettings.Landscape Then noe_tanzim = 2

            Else


                If (DirectCast(sender, DevExpress.XtraPrinting.PrintingSystemBase)).PageSettings.Landscape Then noe_tanzim = 3
                If Not (DirectCast(sender, DevExpress.XtraPrinting.PrintingSystemBase)).PageSettings.Landscape Then noe_tanzim = 4

            End If
            takdata_execute_table.sqlExecute("update options set noe_print='" & noe_tanzim & "'")

        Catch ex As Exception
        End Try
    End Sub

    Private Sub print_faktor_taki()

    End Sub

    Private Sub print_faktor_tak_sefareshi()
        payam_msgbox("در دست تهیه است . لطفا سفارش دهید ")
    End Sub

    Private Sub image_excel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown

        ' Exports the grid through printgrid with a title made from the current number, date and
        ' buyer.
        printgrid(grid, Me.Uid, " فاکتور فروش شماره  " & shomareh.Text & " تاریخ " & tarikh_persianDatePicker.text & "   :خریدار " & comboashkhas.Text)

    End Sub

#Region "form navigation"
    Private Sub tarikh_persianDatePicker_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tarikh_persianDatePicker.PreviewKeyDown
    End Sub

    Private Sub combo_noe_anbar_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combo_noe_anbar.PreviewKeyDown
        ' Enter skips straight from the warehouse to the description field.
        If e.Key = Key.Enter And new_record = False Then
            sharh_kala_dar_in_kharid.Focus()
        End If
    End Sub

    Private Sub stack_vorod_data_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles stack_vorod_data.PreviewKeyDown


    End Sub

#End Region

    Private Sub afzodan_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click
        ' The date must fall within the fiscal year (shoroe_sal to payan_sal) before saving. The
        ' result of save_insert is not checked: focus moves to the grid in scanner mode, or to the
        ' description otherwise.
        If controlha.kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If
        save_insert()
        If chekbox_tak_vahed.IsChecked = True Then
            grid.Focus()
            Exit Sub
        Else
            sharh_kala_dar_in_kharid.Focus()
            Exit Sub
        End If
    End Sub


    Private Sub col_error_value(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim val As Double = Convert.ToDouble(e.Value, e.Culture)
        ' Cell values must be above 0 and no more than 999,000,000,000.
        If val <= 0 OrElse 999 * (10 ^ 9) < val Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If

    End Sub

    Private Sub col_error_darsad_sood(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim val As Double = Convert.ToDouble(e.Value, e.Culture)

        ' Values above 10 are flagged.
        If 10 < val Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If

    End Sub


    Private Sub Image_MouseDown_2(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        ' Reloads the warehouse list from dbo.anbar and selects the first entry.
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
    End Sub

    Private Sub GroupFrame_PreviewKeyDown_1(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        ' Same Enter-to-Tab behaviour as view_PreviewKeyDown, for the frame that uses this
        ' handler.
        If e.Key = Key.Enter And new_record = False And chekbox_tak_vahed.IsChecked = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' A typed total gives back the unit price: fi = arzesh / tedad. For example, 120000 / 3 =
    ''' 40000. Any conversion or arithmetic error is swallowed and fi keeps its value.
    ''' </summary>
    Private Sub arzesh_EditValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles arzesh.EditValueChanged
        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If not_chage Then Exit Sub

            If tab_index = 4 Then
                Dim tedad_ As Double = CDbl(tedad.EditValue)
                fi.Text = (arzesh.EditValue / tedad_).ToString
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A new unit price recomputes the total from e.NewValue, because EditValue still holds the old
    ''' value during EditValueChanging. For example, 25000 × 4 = 100000. Writing arzesh then runs
    ''' arzesh_EditValueChanged, which divides back to the same fi, so the two handlers agree.
    ''' </summary>
    Private Sub fi_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles fi.EditValueChanging

        If Grid_SelectedI_temChanged Then Exit Sub
        Try

            ' With noe_hesabdari 0 the total follows the price only for tab_index 3 or 4. With
            ' noe_hesabdari 1 it always follows.
            If noe_hesabdari = 0 Then

                If tab_index = 3 Then
                    Dim tedad_ As Double = CDbl(tedad.EditValue)
                    Dim fi_new As Double = Convert.ToDouble(e.NewValue)
                    not_chage = False
                    arzesh.Text = (fi_new * tedad_).ToString
                End If

                If tab_index = 4 Then
                    Dim tedad_ As Double = CDbl(tedad.EditValue)
                    Dim fi_new As Double = Convert.ToDouble(e.NewValue)
                    not_chage = False
                    arzesh.Text = (fi_new * tedad_).ToString
                End If


            End If
            If noe_hesabdari = 1 Then

                Dim tedad_ As Double = CDbl(tedad.EditValue)
                Dim fi_new As Double = Convert.ToDouble(e.NewValue)
                not_chage = False
                arzesh.Text = (fi_new * tedad_).ToString
            End If


        Catch ex As Exception
        End Try

    End Sub

    Private Sub tedad_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles tedad.EditValueChanging
        If Grid_SelectedI_temChanged Then Exit Sub
        ' Ignored during start-up and when the new count is "0" (the reset that
        ' combokala_LostFocus makes), so clearing the count does not wipe the total.
        If start Or e.NewValue = "0" Then Exit Sub
        Try

            If tab_index = 4 Then
                Dim tedad_ As Double = Convert.ToDouble(e.NewValue)
                not_chage = False
                ' Only positive counts change the total: arzesh = fi × new count.
                If tedad_ > 0 Then
                    arzesh.EditValue = fi.EditValue * tedad_
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub


    Private Sub lookup_kala_PreviewMouseDown()
        _lookup_kala_PreviewMouseDown = True
    End Sub

    ''' <summary>
    ''' A double-click toggles the row's tahvil flag in the grid only. button_tahvil_Click reads
    ''' these flags to pick the orders to deliver. The delivered view ignores the double-click.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        If RadioButton_tahvil_ok.IsChecked = True Then Exit Sub
        Try

            Dim tahvil = StoredProcedures.num_boolean(grid.CurrentItem("tahvil"))
            If tahvil Then
                grid.SetCellValue(view.FocusedRowHandle, "tahvil", "False")
                grid.RefreshRow(view.FocusedRowHandle)
            Else
                grid.SetCellValue(view.FocusedRowHandle, "tahvil", "True")
                grid.RefreshRow(view.FocusedRowHandle)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub grid_MouseDoubleClick_old(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Try
            ' The flag set by lookup_kala_PreviewMouseDown swallows this one double-click.
            If _lookup_kala_PreviewMouseDown = True Then
                _lookup_kala_PreviewMouseDown = False
                Exit Sub
            End If
            If grid.CurrentColumn.Name = "fild_name_kala" Then
                ' On the item column, the card screen replaces this page's content after a
                ' permission check. Its exit image restores the saved content through
                ' namayesh_menu_asli.
                my_Content = Me.Content
                Dim frm As New form_kart_anbar()
                If dasrasi_user.dasrasi_user_form_loaded(frm.Uid) = False Then Exit Sub
                AddHandler frm.image_exit.MouseDown, AddressOf namayesh_menu_asli
                Me.Content = frm
            End If
        Catch ex As Exception
        End Try


    End Sub
    Private Sub namayesh_menu_asli()
        Me.Content = my_Content
    End Sub

    Private Sub group_grid_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group_grid.PreviewKeyDown

        ' Delete deletes the current order with confirmation, but only while the delete button is
        ' enabled.
        If e.Key = Key.Delete And del_record.IsEnabled = True Then
            _delete(0)
        End If

    End Sub

    Private Sub fi_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles fi.GotFocus

        ' The price is fetched for the item and person only the first time fi gains focus after an
        ' item choice. Later focus keeps whatever the user typed.
        If taein_nerkh = True Then Exit Sub
        taein_nerkh = True
        Dim kod_factori As String = combokala.value_combo
        Dim fi As Double = fi_frosh_hankar_va_sayer(kod_factori, comboashkhas.value_combo)
        Me.fi.Text = fi.ToString
    End Sub

    Private Sub sefaresh_sabt_mojadad_exit()

        Me.Content = my_Content
    End Sub

    Private Sub exit_form(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Clears the shared person name before putting back the content saved when the other form
        ' was opened.
        name_hesab_daftar = ""
        Me.Content = _Content
    End Sub

    Private Sub namayesh_daftar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        ' Shares the current person and writes the target section name into wind_nemoneh_box.Text;
        ' button_tahvil_Click uses the same pattern.
        name_hesab_daftar = comboashkhas.Text
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub

    Private Sub namayesh_daryaft_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_daryaft.MouseDown
        ' The current content is saved before the permission check; if access is refused, nothing
        ' is swapped. The shared invoice date and number are cleared so the form opens without a
        ' preset invoice.
        _Content = Me.Content
        Dim frm As New daryaft_form
        If dasrasi_user.dasrasi_user_form_loaded(frm.Uid) = False Then Exit Sub
        frm.ashkhas = comboashkhas.Text
        tarikh_factor_daryaft = ""
        shomareh_factor_daryaft = ""
        AddHandler frm.image_exit.MouseDown, AddressOf exit_form
        Me.Content = frm

    End Sub

    Private Sub namayesh_pardakht_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_pardakht.MouseDown
        ' Same swap as namayesh_daryaft_MouseDown, using pardakht_form and its own shared invoice
        ' fields.
        _Content = Me.Content
        Dim frm As New pardakht_form
        If dasrasi_user.dasrasi_user_form_loaded(frm.Uid) = False Then Exit Sub
        tarikh_factor_pardakht = ""
        shomareh_factor_pardakht = ""
        AddHandler frm.image_exit.MouseDown, AddressOf exit_form
        Me.Content = frm

    End Sub

    Private Sub namayesh_sanad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sanad.MouseDown
    End Sub

    Private Sub combokala_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combokala.KeyDown

        ' Enter on the item fetches its price for the current person. In scanner mode it also
        ' takes the count from tedad_barkod_khan and saves at once, leaving focus on the item for
        ' the next entry.
        If e.Key = Key.Enter Then
            taein_nerkh = True
            Dim fi As Double = fi_frosh_hankar_va_sayer(combokala.value_combo, comboashkhas.value_combo)
            Me.fi.EditValue = fi
            If chekbox_tak_vahed.IsChecked = True Then
                Me.tedad.Text = tedad_barkod_khan.Text
                save_insert()
                combokala.Focus()
            End If
        End If



    End Sub

    Private Sub comboashkhas_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles comboashkhas.PreviewKeyDown
        ' Alt opens ashkhas_new with the typed name. Afterwards the combo text is set from
        ' name_hesab_daftar.
        If e.Key = Key.RightAlt Or e.Key = Key.LeftAlt Then
            Dim frm As New ashkhas_new(" این نام { " & comboashkhas.Text & " } قبلا تعریف نشده است ", comboashkhas.Text)

            comboashkhas.Text = name_hesab_daftar

        End If
    End Sub

    Private Sub combokala_LostFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles combokala.LostFocus
        ' In manual mode, leaving the item resets the count to "0". tedad_EditValueChanging
        ' ignores that value, so the total is kept.
        If chekbox_tak_vahed.IsChecked = False Then
            tedad.Text = "0"

        End If
    End Sub


    Private Sub combokala_ProcessNewValue() Handles combokala.ProcessNewValue

        ' A name not in the item list opens kala_new with it. Afterwards the combo text is set
        ' from public_name_kala.
        Dim kala As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")

        combokala.Text = public_name_kala

    End Sub


    Private Sub combokala_PreviewGotKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles combokala.PreviewGotKeyboardFocus
        ' Returning to the item field resets the fetched-price flag, so the next focus on price or
        ' count fetches the price again.
        taein_nerkh = False

    End Sub


    Private Sub combokala_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combokala.PreviewKeyDown
        ' Alt does the same as entering a new name: it opens kala_new and then reads back
        ' public_name_kala.
        If e.Key = Key.RightAlt Or e.Key = Key.LeftAlt Then

            Dim kala As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")

            combokala.Text = public_name_kala

        End If

    End Sub


    ''' <summary>
    ''' Every key pressed on the page is added to _text as converted text. Return or Tab ends the
    ''' code: when text_add_ok accepts it, after digits are normalised by ToEnglishNumber, the key
    ''' is consumed and the item is looked up by full_kod or barcode, priced, given the scanner
    ''' count and saved. The buffer is cleared after every Return or Tab, whether or not it matched.
    ''' </summary>
    Private Sub sefareshat_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        old_key = e.Key
        If e.Key = Key.LeftCtrl Then
            mLeftCtrlDown = True
        Else
            mLeftCtrlDown = False
        End If

        Dim inChar As String = mScanKeyConverter.ConvertToString(e.Key)

        If e.Key.ToString = "Return" Or e.Key.ToString = "Tab" Then
            Console.WriteLine(_text)
            If text_add_ok(ToEnglishNumber(_text)) Then
                combokala.Focus()
                e.Handled = True

                ' The lookup uses the raw buffer, with quotes doubled, against both full_kod and
                ' barcode.
                combokala.Text = takdata_execute_table.tak_Data("select name from kala where full_kod='" & Replace(_text, "'", "''") & "' or barcode ='" & Replace(_text, "'", "''") & "'")
                Dim fi As Double = fi_frosh_hankar_va_sayer(combokala.value_combo, comboashkhas.value_combo)
                taein_nerkh = True
                Me.tedad.EditValue = tedad_barkod_khan.EditValue
                Me.fi.EditValue = fi
                save_insert()
                combokala.Focus()
            End If
            _text = ""
        Else
            _text &= inChar
        End If
    End Sub

    Private Sub chekbox_tak_vahed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles chekbox_tak_vahed.KeyDown
        If e.Key = Key.Enter Then
            combo_noe_anbar.Focus()
        End If
    End Sub

    Private Sub chekbox_tak_vahed_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles chekbox_tak_vahed.Unchecked, chekbox_tak_vahed.Checked
        If Me.IsInitialized = False Then Exit Sub
        ' Stores the mode in tic_scaner for the next page load. The scanner count box is shown
        ' only in scanner mode and restarts at 1.
        tic_scaner = chekbox_tak_vahed.IsChecked
        tedad_barkod_khan.Visibility = If(chekbox_tak_vahed.IsChecked, Windows.Visibility.Visible, Windows.Visibility.Hidden)
        tedad_barkod_khan.Text = "1"
        grid.Focus()
    End Sub

    Private Sub tedad_barkod_khan_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles tedad_barkod_khan.EditValueChanging
        ' A change that shortens the text by more than two characters is undone. For example,
        ' "150" → "" (3 shorter) is reverted, while "150" → "1" (2 shorter) is kept.
        If Len(e.OldValue) - Len(e.NewValue) > 2 Then
            tedad_barkod_khan.Text = e.OldValue
        End If

    End Sub

    Private Sub tedad_barkod_khan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tedad_barkod_khan.KeyDown
        If e.Key = Key.Enter Then
            grid.Focus()
        End If
    End Sub

    Private Sub sefareshat_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        'clear as memmory garbage collection from disposable model
        ClearControls(Me)
        _Content = Nothing

    End Sub

    Private Sub group_tedad_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_tedad.MouseDown
        ' Switches the count between whole numbers (n0) and three decimals (n3), copies the mask
        ' to tedad_format, and resets the count to 0.
        If tedad.Mask = "n3" Then
            tedad.Mask = "n0"
        Else
            tedad.Mask = "n3"
        End If
        tedad_format.Mask = tedad.Mask
        Me.tedad.Text = 0
    End Sub

    Private Sub tedad_GotFocus(sender As Object, e As RoutedEventArgs) Handles tedad.GotFocus
        Try
            ' In manual mode the price is fetched on every focus. In scanner mode it is fetched
            ' only if not already fetched for this item. The unit label comes from kala joined to
            ' vahed_meghdari by full_kod.
            If (taein_nerkh = False) Or (chekbox_tak_vahed.IsChecked = False) Then


                taein_nerkh = True
                Dim kod_factori As String = combokala.value_combo
                Dim fi As Double = fi_frosh_hankar_va_sayer(kod_factori, comboashkhas.value_combo)
                label_vahed.Content = takdata_execute_table.tak_Data("SELECT dbo.vahed_meghdari.name FROM  dbo.kala LEFT OUTER JOIN dbo.vahed_meghdari ON dbo.kala.vahed_meghdari = dbo.vahed_meghdari.id WHERE (dbo.kala.full_kod = '" & matn_sql(combokala.value_combo) & "')")

                Me.fi.EditValue = fi
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tedad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tedad.KeyDown
        ' Typing a decimal point switches to the three-decimal mask and appends ".0" so the editor
        ' accepts a fraction.
        If e.Key = Key.OemPeriod Or e.Key = Key.Decimal Then
            tedad.Mask = "n3"
            tedad_format.Mask = tedad.Mask

            tedad.Text = tedad.Text & ".0"
        End If


    End Sub

    Private Sub labelmobile_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles labelmobile.MouseDown


        ' noe_tel starts at 0, so the first click shows mobile_2, then tel, then fax, then
        ' mobile_1 again. isnull turns a missing field into an empty label.
        noe_tel += 1
        If noe_tel > 3 Then noe_tel = 0

        If noe_tel = 0 Then
            labelmobile.Content = takdata_execute_table.tak_Data("select mobile_1 from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")

        End If
        If noe_tel = 1 Then
            labelmobile.Content = takdata_execute_table.tak_Data("select isnull(mobile_2,'') from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")

        End If
        If noe_tel = 2 Then
            labelmobile.Content = takdata_execute_table.tak_Data("select isnull(tel,'') from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")

        End If
        If noe_tel = 3 Then
            labelmobile.Content = takdata_execute_table.tak_Data("select isnull(fax,'') from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")

        End If

    End Sub

    Private Sub ashkhas_grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)
        Try
            ' Takes the person from the name column of the selected grid row, then loads that
            ' person's kontrol_kod_daraei. Any failure is ignored.
            Me.comboashkhas.Text = CType(DirectCast(e.Source, DevExpress.Xpf.Grid.GridControl).SelectedItem, DataRowView)("name")

            TextBox_daraei.Text = takdata_execute_table.tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")

        Catch ex As Exception
        End Try
    End Sub

    Private Sub label_kharidar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_kharidar.MouseDown
        Dim e2 As New ashkhas_sayer(comboashkhas.value_combo, comboashkhas.Text)
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        ' Only tedad and vazn cells are reformatted through format_number_ril; DBNull cells keep
        ' the grid's default text.
        If (e.Column.FieldName = "tedad" Or e.Column.FieldName = "vazn") AndAlso Not IsDBNull(e.Value) Then
            e.DisplayText = format_number_ril(CDbl(e.Value))

        End If
    End Sub

    Private Sub image_yaddasht_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_yaddasht.MouseDown
        ' Shares the current person name before constructing yaddasht.
        name_hesab_daftar = comboashkhas.Text
        Dim win As New yaddasht
    End Sub


    ''' <summary>
    ''' Starts a new order: clears the description, reads a fresh next number (so numbers saved
    ''' since load are counted), and resets the repair person to the shop row.
    ''' </summary>
    Private Sub ghabz_jadid_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles ghabz_jadid.MouseDown

        sharh_kala_dar_in_kharid.Text = ""
        max_shomareh = takdata_execute_table.tak_Data("select isnull(( select top(1) max(isnull(sefaresh_shomareh,0))+1  FROM  sefaresh ),1)").ToString
        shomareh.Text = max_shomareh
        comboa_tamirkar.Text = "فروشگاه"
        shomareh.Focus()
    End Sub

    Private Sub button_tahvil_Click(sender As Object, e As RoutedEventArgs) Handles button_tahvil.Click

        ' In the undelivered view this turns the marked orders into one sales invoice. In the
        ' delivered view it removes the invoice line for the current order and marks that order as
        ' undelivered again.
        If RadioButton_tahvil_no.IsChecked = True Then
            Dim anbar_ As Integer = 0

            Dim tarikh_ As String = tarikh_roz
            Dim shomareh_ As String = "1"
            Try
                Dim asas_nas_count As Boolean

                ' An id of 0 means there is no usable current row.
                If StoredProcedures.num(grid.CurrentItem("id").ToString) = 0 Then Exit Sub
                Dim asas_tahvil_insert As Boolean

                Dim count As String = ""
                ' The first marked row fixes the customer. Any marked row with another customer
                ' stops the method before anything is written, and so does having no marked row at
                ' all.
                For i As Integer = 0 To grid.VisibleRowCount - 1
                    If count = "" And StoredProcedures.num_boolean(grid.GetCellValue(i, "tahvil")) Then
                        count = grid.GetCellValue(i, "kod_sefareshdahandeh")
                    End If
                    If StoredProcedures.num_boolean(grid.GetCellValue(i, "tahvil")) And (count <> grid.GetCellValue(i, "kod_sefareshdahandeh")) Then
                        payam_msgbox("لطفا در انتخاب ها فقط یک نفر را مشخص فرمائید")
                        Exit Sub
                    End If
                    If StoredProcedures.num_boolean(grid.GetCellValue(i, "tahvil")) Then
                        asas_nas_count = True
                    End If


                Next
                If Not asas_nas_count Then
                    payam_msgbox("سفارشی انتخاب نشده . با دبل کلیک موس سفارش و یا سفارشات مورد نظر را انتخاب کنید تا فاکتور فروش صادر شود")
                    Exit Sub
                End If
                If msgbox_eslah("آيا مايليد " & grid.CurrentItem("name_kala") & "  را به  آقا / خانم " & grid.CurrentItem("name_sefaresh_dahandeh") & "  تحویل دهید", vbYesNo, "تحویل سفارش") = vbYes Then
                    anbar_ = CInt(combo_noe_anbar.SelectedValue)
                    tarikh_ = tarikh_persianDatePicker.text

                    ' One new frosh number (max+1, or 1 when empty) is shared by every marked row,
                    ' so they form a single invoice.
                    shomareh_ = takdata_execute_table.tak_Data("select isnull(( select top(1) max(isnull(frosh_shomareh_factor,0))+1  FROM  frosh ),1)").ToString
                    For i As Integer = 0 To grid.VisibleRowCount - 1
                        If StoredProcedures.num_boolean(grid.GetCellValue(i, "tahvil")) Then
                            Dim id = grid.GetCellValue(i, "id")
                            Dim kala = grid.GetCellValue(i, "kod_kala")
                            Dim mshtari = grid.GetCellValue(i, "kod_sefareshdahandeh")
                            Dim sharh = grid.GetCellValue(i, "sharh_kala_dar_in_kharid")
                            Dim vazn = grid.GetCellValue(i, "vazn")
                            Dim tedad = grid.GetCellValue(i, "tedad")
                            Dim arzesh = grid.GetCellValue(i, "arzesh_kol")
                            Dim kod_tamirkar = grid.GetCellValue(i, "kod_tamirkar")
                            ' Items whose code starts with "999" are written as sale type 9; all
                            ' others are type 3.
                            Dim noe_frosh = IIf(Left(kala, 3) = "999", 9, 3)
                            asas_tahvil_insert = StoredProcedures.frosh_insert(noe_frosh, tarikh_, mshtari.ToString, shomareh_, "0", "0", "0", id_user, id_user, id_user, "", "", anbar_.ToString, kala, sharh, vazn.ToString, tedad.ToString, "0", "0", "0", "0", "0", arzesh.ToString, "0", "True", "0")
                            ' A failed insert stops the loop. Rows already inserted stay, and
                            ' later rows are not processed or marked.
                            If asas_tahvil_insert = False Then payam_msgbox("ثبت فاکتور فروش انجام نشد") : Exit For
                            ' The new frosh row is found as the highest id entered under this
                            ' user's kod_anbardar.
                            Dim id_frosh As Integer = tak_Data_int(" select isnull((select max(id) from frosh where kod_anbardar ='" & (id_user) & "'),0) ")
                            ' For type 9 lines with a repair person other than the shop row (id 0,
                            ' compared as text against "0"), the line value and that person are
                            ' also written to the frosh row.
                            If noe_frosh = 9 And kod_tamirkar > "0" Then
                                takdata_execute_table.sqlExecute("update frosh set javaher_ril=" & arzesh.ToString & " ,kod_bed_bes_va_raygan='" & matn_sql(kod_tamirkar.ToString) & "' where id=" & id_frosh)
                            End If
                            ' Links the order to the invoice by date and number and marks it
                            ' delivered, so it moves to the delivered list.
                            takdata_execute_table.sqlExecute("update sefaresh set tahvil=1,tarikh_frosh='" & matn_sql(tarikh_) & "',shomareh_frosh='" & matn_sql(shomareh_) & "'  where id='" & matn_sql(id) & "'")
                        End If
                    Next
                    ' The reload clears the in-memory marks, since they were never saved.
                    grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.sefareshat('" & sal_mali & "', 0)")
                    If asas_tahvil_insert = False Then Exit Sub
                Else
                    Exit Sub
                End If
            Catch ex As Exception
                payam_msgbox(ex.Message)
                Exit Sub
            End Try
            payam_msgbox(" سفارشات انتخاب شده تحویل داده شد و طی فاکتور فروش شماره  " & shomareh_ & " در تاریخ  " & tarikh_ & " ثبت شد ")
            If msgbox_eslah(" آیا مایلید به بخش فروش جهت بازدید فاکتور فروش شماره      " & shomareh_ & " مراجعه شود ؟ ", vbYesNo, "بخش فروش") = vbYes Then
                ' Sets the shared invoice number and date, then names the sales section in
                ' wind_nemoneh_box.Text so that invoice can be opened there.
                shomareh_factor_frosh = shomareh_
                tarikh_factor_frosh = tarikh_
                _Content = Me.Content
                wind_nemoneh_box.Text = "فروش"
            End If
        End If
        If RadioButton_tahvil_ok.IsChecked = True Then
            If msgbox_hazf(" آیا مایلید فاکتور فروش صادر شده مربوط به این سفارش حذف شود و این سفارش به سفارشات تحویل نشده انتقال یابد ؟ ", vbYesNo, "حذف فروش") = vbYes Then
                ' The frosh row is found by date, invoice number, item code and value, not by id,
                ' so any line that matches on all four is deleted.
                takdata_execute_table.sqlExecute("delete frosh where tarikh_frosh ='" & matn_sql(grid.CurrentItem("tarikh_frosh")) & "' and  frosh_shomareh_factor  = " & grid.CurrentItem("shomareh_frosh") & "   and  kod_kala='" & matn_sql(grid.CurrentItem("kod_kala")) & "' and arzesh_kol='" & matn_sql(grid.CurrentItem("arzesh_kol")) & "'")
                takdata_execute_table.sqlExecute("update sefaresh set tahvil=0 where id='" & matn_sql(grid.CurrentItem("id")) & "'")
                payam_msgbox(" سفارش انتخاب شده از فاکتور فروش حذف شد")
                grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.sefareshat('" & sal_mali & "', 1)")

            End If

        End If

    End Sub

    Private Sub RadioButton_tahvil_ok_Click(sender As Object, e As RoutedEventArgs) Handles RadioButton_tahvil_ok.Click, RadioButton_tahvil_no.Click
        ' Switches the grid between the delivered (1) and undelivered (0) lists. It also changes
        ' the button caption and hides the mark column, since delivered rows cannot be marked.
        If RadioButton_tahvil_ok.IsChecked = True Then
            grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.sefareshat('" & sal_mali & "', 1)")
            button_tahvil.Content = "برگشت به سفارشات تحویل نشده"
            fild_tahvil.Visible = False
        Else
            grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.sefareshat('" & sal_mali & "', 0)")
            button_tahvil.Content = "سفارش تحویل شد"
            fild_tahvil.Visible = True
        End If
    End Sub

End Class
