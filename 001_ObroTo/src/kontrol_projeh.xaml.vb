' A WPF user control with two DevExpress grids over the same project data. The main grid, grid,
' shows one row per project and item or cost, combining sales, negated returns and ledger sums,
' grouped under a four-level tafzil hierarchy. The second grid, grid1, lists every project paired
' with every item in groh_kala_id 101, with an editable tedad_standard saved to kontrol_projeh.
' The c_button flag decides which grid is visible and which query the toggle, search and reset
' handlers run. Double-clicks and the report button replace Me.Content with another view and put
' the old content back when that view's exit image is clicked.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.ComponentModel
Public Class kontrol_projeh

    ''' <summary>
    ''' SQL text for grid. serch_box_KeyUp edits this text by replacing "kp.tedad_standard, kp.id",
    ''' so that exact text must stay in the first GROUP BY.
    ''' </summary>
    Dim query As String = ""
    Dim query1 As String = ""
    ''' <summary>
    ''' False means grid and query are active; True means grid1 and query1 are active. The toggle,
    ''' search and reset handlers all branch on it.
    ''' </summary>
    Dim c_button As Boolean = False

    ''' <summary>
    ''' Set to True just before the code writes ril back into grid1. That write raises
    ''' CellValueChanged again, and the handler sees the flag, clears it and returns without saving.
    ''' </summary>
    Private _Changing As Boolean
    ''' <summary>
    ''' old_value through _id hold the last edit, which view1_CellValueChanged stores and save_chang
    ''' then reads.
    ''' </summary>
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Private row_chang As Integer
    Private _id As String

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Uid = "فروش"
    End Sub

    ''' <summary>
    ''' Holds the view that riz_lavazem_Click replaces, so that exit_form can put it back.
    ''' </summary>
    Private _Content As Object

    ''' <summary>
    ''' Shows grid first and keeps grid1 hidden. Grouping is applied here, so grid_Group starts at 1
    ''' and the first title click applies the same grouping again.
    ''' </summary>
    Private Sub kontrol_projeh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Me.stac_grid1.Visibility = Visibility.Collapsed
        Call namayesh()
        grid.Focus()
        view.Focus()
        Me.grid.GroupBy("kol")
        Me.grid.GroupBy("moi")
        Me.grid.GroupBy("tafzil")
        Me.grid.GroupBy("projeh")
        grid_Group = 1
    End Sub
    Private Sub namayesh()
        ' Only tafzil rows with tepe 4 count as projects. The union gives rang 1 or 2 for sales, 1
        ' when a kontrol_projeh row matches. Rang 3 is purchases with tolidi 1, with quantity and
        ' amount negated. Rang 4 is ledger rows, where tedad counts entries through SUM(1) and ril
        ' is debit minus credit. For example, with standard 10 and 7 sold, mandeh is 3, and it is
        ' 0 when there is no standard. The RIGHT JOIN keeps rows that have no tafzil_tafkik entry
        ' and labels them with the ISNULL text.
        Me.query = "WITH ProjectTafzil AS (SELECT id FROM dbo.tafzil WHERE (tepe = 4)), FilteredFrosh AS (SELECT kod_bed_bes_va_raygan, kod_kala, tedad, arzesh_kol FROM dbo.frosh WHERE (noe_frosh = 7) AND (kod_bed_bes_va_raygan IN (SELECT id FROM ProjectTafzil AS ProjectTafzil_3))), FilteredKharid AS (SELECT kod_froshandeh, kod_kala, tedad, arzesh_kol FROM dbo.kharid WHERE (tolidi = 1) AND (kod_froshandeh IN (SELECT id FROM ProjectTafzil AS ProjectTafzil_2))), FilteredHesabAsnad AS (SELECT tafzil_1, tafzil_2, debit, credit FROM dbo.hesab_asnad_auto WHERE (noe = 0) AND (tafzil_1 IN (SELECT id FROM ProjectTafzil AS ProjectTafzil_1))) SELECT TOP (100) PERCENT a.rang, a.noe, a.id, a.kod_projeh, ISNULL(tafzil_1.name, 'طبقه بندی نشده') AS kol, ISNULL(tafzil_2.name, 'طبقه بندی نشده') AS moi, ISNULL(tafzil_3.name, 'طبقه بندی نشده') AS tafzil, a.projeh + '(کد ' + CONVERT(nvarchar(6), a.kod_projeh) + ')' AS projeh, a.kod_kala, a.name, a.tedad, a.ril, a.tedad_standard, a.mandeh FROM dbo.tafzil AS tafzil_3 RIGHT OUTER JOIN dbo.tafzil_tafkik ON tafzil_3.id = dbo.tafzil_tafkik.tafzil LEFT OUTER JOIN dbo.tafzil AS tafzil_2 ON dbo.tafzil_tafkik.moi = tafzil_2.id LEFT OUTER JOIN dbo.tafzil AS tafzil_1 ON dbo.tafzil_tafkik.kol = tafzil_1.id RIGHT OUTER JOIN (SELECT CASE WHEN ISNULL(kp.id, 0) > 0 THEN '1' ELSE '2' END AS rang, CASE WHEN ISNULL(kp.id, 0) > 0 THEN 'لوازم کنترلی' ELSE 'سایر لوازم' END AS noe, ISNULL(kp.id, 0) AS id, f.kod_bed_bes_va_raygan AS kod_projeh, t.name AS projeh, f.kod_kala, k.name + ' (کد' + k.barcode + ')' AS name, SUM(f.tedad) AS tedad, SUM(f.arzesh_kol) AS ril, ISNULL(kp.tedad_standard, 0) AS tedad_standard, CASE WHEN ISNULL(kp.tedad_standard, 0) > 0 THEN ISNULL(kp.tedad_standard, 0) - ISNULL(SUM(f.tedad), 0) ELSE 0 END AS mandeh FROM FilteredFrosh AS f INNER JOIN dbo.kala AS k ON f.kod_kala = k.full_kod INNER JOIN dbo.tafzil AS t ON f.kod_bed_bes_va_raygan = t.id LEFT OUTER JOIN dbo.kontrol_projeh AS kp ON k.full_kod = kp.kod_kala AND t.id = kp.kod_projeh GROUP BY f.kod_bed_bes_va_raygan, f.kod_kala, k.name + ' (کد' + k.barcode + ')', t.name, kp.tedad_standard, kp.id UNION ALL SELECT '3' AS rang, 'برگشتی' AS noe, 0 AS id, kh.kod_froshandeh AS kod_projeh, t.name AS projeh, kh.kod_kala, k.name + ' (کد' + k.barcode + ')' AS name, -SUM(kh.tedad) AS tedad, -SUM(kh.arzesh_kol) AS ril, 0 AS tedad_standard, 0 AS mandeh FROM FilteredKharid AS kh INNER JOIN dbo.tafzil AS t ON kh.kod_froshandeh = t.id INNER JOIN dbo.kala AS k ON kh.kod_kala = k.full_kod GROUP BY kh.kod_froshandeh, kh.kod_kala, t.name, k.name + ' (کد' + k.barcode + ')' UNION ALL SELECT '4' AS rang, 'هزینه ها' AS noe, 0 AS id, ha.tafzil_1 AS kod_projeh, t2.name AS projeh, ha.tafzil_2 AS kod_hazineh, t.name, SUM(1) AS tedad, SUM(ha.debit - ha.credit) AS ril, 0 AS tedad_standard, 0 AS mandeh FROM FilteredHesabAsnad AS ha INNER JOIN dbo.tafzil AS t ON ha.tafzil_2 = t.id INNER JOIN dbo.tafzil AS t2 ON ha.tafzil_1 = t2.id GROUP BY ha.tafzil_1, t.name, t2.name, ha.tafzil_2) AS a ON dbo.tafzil_tafkik.id = a.kod_projeh ORDER BY projeh, a.id DESC, a.noe"
        Me.grid.ItemsSource = databasetable(Me.query)
    End Sub
    Private Sub namayesh_standard()
        ' The CROSS JOIN makes a row for every project and item pair, so a standard can be entered
        ' before any row exists. In that case id is 0. ril is the standard times fi, for example 4
        ' × 2500 = 10000, and it is 0 when no standard is set.
        Me.query1 = "SELECT ISNULL(dbo.kontrol_projeh.id, 0) AS id, a.kod_projeh,  a.projeh+' کد '+ convert(nvarchar(6),a.kod_projeh) +')' as projeh, a.kod_kala, a.name, a.vahed, ISNULL(dbo.kontrol_projeh.tedad_standard, 0) AS tedad_standard, dbo.fi_vahed_frosh_new(a.kod_kala) as fi, CASE WHEN ISNULL(dbo.kontrol_projeh.tedad_standard, 0) > 0 THEN ISNULL(dbo.kontrol_projeh.tedad_standard, 0) * dbo.fi_vahed_frosh_new(a.kod_kala) ELSE 0 END as ril FROM (SELECT dbo.tafzil.id AS kod_projeh, dbo.tafzil.name AS projeh, kala.full_kod AS kod_kala, kala.name+' (کد'+kala.barcode+')' as name, dbo.vahed_meghdari.name AS vahed FROM dbo.vahed_meghdari INNER JOIN (SELECT full_kod, name,barcode, vahed_meghdari FROM dbo.kala AS kala_1 WHERE (groh_kala_id = 101)) AS kala ON dbo.vahed_meghdari.id = kala.vahed_meghdari CROSS JOIN dbo.tafzil WHERE (dbo.tafzil.tepe = 4)) AS a LEFT OUTER JOIN dbo.kontrol_projeh ON a.kod_projeh = dbo.kontrol_projeh.kod_projeh AND a.kod_kala = dbo.kontrol_projeh.kod_kala"
        Me.grid1.ItemsSource = databasetable(Me.query1)

    End Sub
    ''' <summary>
    ''' Exports the main view to the current directory, replacing any file of that name. Any
    ''' exception shows the second message.
    ''' </summary>
    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        Try
            Dim wait As New WaitWind
            view.ExportToXls(CurDir() & "\کنترل پروژه.xls")
            payam_msgbox("اطلاعات به فایل اکسل به نام (کنترل پروژه) و در فهرست جاری ذخیره شد")
        Catch ex As Exception
            payam_msgbox("مشکل در ارسال اطلاعات . فایل اکسل باز است یا اکسل نصب نیست")
        End Try
    End Sub
    Private Sub GridView_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        ' Applies the shared number format to the four numeric columns. DBNull values keep their
        ' default text.
        If (e.Column.FieldName = "tedad" Or e.Column.FieldName = "ril" Or e.Column.FieldName = "mandeh" Or e.Column.FieldName = "tedad_standard") AndAlso Not IsDBNull(e.Value) Then
            e.DisplayText = format_number_ril(CDbl(e.Value))
        End If
    End Sub
    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid1.CustomColumnDisplayText
        ' Applies the same format to the standard, unit price and amount columns of grid1.
        If e.Column.FieldName = "tedad_standard" Or e.Column.FieldName = "fi" Or e.Column.FieldName = "ril" Then
            e.DisplayText = format_number_ril(CDbl(e.Value))
        End If
    End Sub
    ''' <summary>
    ''' Each click switches the visible panel, changes the button caption to name the other view and
    ''' reloads that view's query.
    ''' </summary>
    Private Sub butt_standard_Click(sender As Object, e As RoutedEventArgs) Handles butt_standard.Click
        c_button = Not c_button
        If c_button Then
            Me.stac_grid.Visibility = Visibility.Collapsed
            Me.stac_grid1.Visibility = Visibility.Visible
            Me.butt_standard.Content = "جدول کنترل ها"
            Call namayesh_standard()
        Else
            Me.stac_grid1.Visibility = Visibility.Collapsed
            Me.stac_grid.Visibility = Visibility.Visible
            Me.butt_standard.Content = "استانداردها/برآورد خرید/بودجه"
            Call namayesh()
        End If



    End Sub
    Private Sub view1_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view1.CellValueChanged
        ' Negative handles, such as group rows, are not saved.
        If e.RowHandle < 0 Then Return
        If _Changing Then
            _Changing = False
            Return
        End If
        ' The permission check runs before any database write. When it fails, the grid cell keeps
        ' the typed value, but nothing is saved.
        If Not dasrasi_user.dasrasi_sabt_save("ساخت جواهر", tarikh_roz) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Exit Sub
        End If
        Dim dr As DataRowView = CType(e.Row, DataRowView)

        ' The id is read from the row as the grid loaded it, so a row inserted by an earlier edit
        ' still reads "0" until the grid reloads.
        _id = dr("id").ToString()
        row_chang = e.RowHandle
        Try
            old_value = e.OldValue.ToString
            new_value = e.Value.ToString
            col_chang_name = e.Column.FieldName
            ' Id "0" comes from ISNULL(kontrol_projeh.id, 0) in query1 and means no standard was
            ' saved for this project and item pair when the grid was loaded, so a row is inserted,
            ' or updated if an earlier edit already inserted it; any other id is updated in place.
            If _id = "0" Then
                ' Quotes in the typed value are doubled before it goes into the N'' literal.
                Dim query As String = "IF EXISTS (SELECT id FROM kontrol_projeh WHERE kod_projeh = '" & dr("kod_projeh").ToString & "' AND kod_kala = '" & dr("kod_kala").ToString & "') UPDATE kontrol_projeh SET [tedad_standard] = N'" & Replace(new_value, "'", "''") & "' WHERE kod_projeh = '" & dr("kod_projeh").ToString & "' AND kod_kala = '" & dr("kod_kala").ToString & "' ELSE INSERT INTO kontrol_projeh  ([kod_projeh], [kod_kala], [tedad_standard]) VALUES('" & dr("kod_projeh").ToString & "','" & dr("kod_kala").ToString & "',N'" & Replace(new_value, "'", "''") & "')"
                Try
                    ' sqlExecute hides every error, so tak_Data runs the statement and a failure
                    ' reaches the message in the Catch.
                    tak_Data(query)
                    _Changing = True
                    ' Recomputes ril here as quantity times fi, e.g. 5 × 1200 = 6000, so the grid
                    ' need not be reloaded. A non-numeric entry makes CDbl throw, and the catch
                    ' leaves the cell as it is.
                    Me.grid1.SetCellValue(view1.FocusedRowHandle, "ril", CDbl(new_value) * CDbl(CType(Me.grid1.CurrentItem, DataRowView)("fi").ToString))
                Catch ex As Exception
                    ' If _Changing is already True, the database write succeeded and only the ril
                    ' write-back failed, so the flag is reset without a message. Otherwise the
                    ' save itself failed.
                    If _Changing Then
                        _Changing = False
                    Else
                        payam_msgbox("ثبت اطلاعات انجام نشد")
                    End If
                End Try
                Exit Sub
            Else
                ' Rows that already have a kontrol_projeh id are updated by id through save_chang.
                save_chang()
            End If

        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Writes the edited column of the current kontrol_projeh row, using the state stored by
    ''' view1_CellValueChanged, then recomputes ril the same way as the insert path.
    ''' </summary>
    Private Sub save_chang()
        ' In VB, comparing a string to Nothing is also true for "", so an empty column name also
        ' skips the save.
        If col_chang_name = Nothing Then
            Return
        End If

        ' When the id column itself was edited, the old id is used, so the WHERE clause still
        ' finds the stored row.
        If col_chang_name = "id" Then
            _id = old_value
        End If
        ' The column name comes straight from the grid's FieldName, so grid1 field names must
        ' match kontrol_projeh column names.
        Dim query As String = "update kontrol_projeh set " & col_chang_name & "=N'" & Replace(new_value, "'", "''") & "' where id = " & _id
        Try
            tak_Data(query)
            _Changing = True
            ' ril is always set from new_value times the row's fi, whichever column was edited.
            Me.grid1.SetCellValue(view1.FocusedRowHandle, "ril", CDbl(new_value) * CDbl(CType(Me.grid1.CurrentItem, DataRowView)("fi").ToString))
        Catch ex As Exception
            If _Changing Then
                _Changing = False
            Else
                payam_msgbox("ثبت اطلاعات انجام نشد")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Every space-separated word must appear in the name, because the conditions are joined with
    ''' AND. For example, "pipe 20" gives name LIKE N'%pipe%' and name LIKE N'%20%'.
    ''' </summary>
    Private Sub serch_box_KeyUp(sender As Object, e As KeyEventArgs) Handles serch_box.KeyUp

        Dim serch As String = serch_box.Text.Trim
        Dim nam() As String = serch.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim query As String = ""
        If c_button Then
            ' For grid1, query1 is wrapped as a subquery so that its name column can be filtered
            ' with WHERE.
            query = "select * from (" + Me.query1 + ")a where "
        Else
            ' For grid, the conditions become a HAVING clause that is spliced into the first GROUP
            ' BY of query. They use the grouped name expression and only filter the sales rows, so
            ' return and expense rows still appear.
            query = ""
        End If
        Dim count As Integer = 0

        For Each name As String In nam
            Dim safe_name As String = Replace(name, "'", "''")
            count += 1
            If c_button Then
                If nam.Length = count Then
                    query = query + " " & "name LIKE N'%" + safe_name + "%' "
                Else
                    query = query + " " & "name LIKE N'%" + safe_name + "%' and "
                End If
            Else
                If nam.Length = count Then
                    query = query + " " & "k.name+' (کد'+k.barcode+')' LIKE N'%" + safe_name + "%' "
                Else
                    query = query + " " & "k.name+' (کد'+k.barcode+')' LIKE N'%" + safe_name + "%' and "
                End If
            End If

        Next
        ' Empty text reloads nothing, so the last filter stays until image_1 resets it.
        If nam.Length > 0 Then
            If c_button Then
                Me.grid1.ItemsSource = databasetable(query)
            Else
                Me.grid.ItemsSource = databasetable(Replace(Me.query, "kp.tedad_standard, kp.id", "kp.tedad_standard, kp.id having " & query & " "))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the search and reloads the unfiltered query of the active grid.
    ''' </summary>
    Private Sub image_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_1.MouseDown
        Me.serch_box.Text = ""
        If c_button Then
            Call namayesh_standard()
        Else
            Call namayesh()
        End If

    End Sub

    ''' <summary>
    ''' Acts only on the fild_name column after the user confirms. It sets the shared item code and
    ''' store code that form_kart_anbar_riz uses, then shows that form in place of this view if the
    ''' user may open it. The lambda captures old_content, so clicking the form's exit image brings
    ''' this view back. Exceptions end the handler silently.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try

            If Me.grid.CurrentColumn.Name = "fild_name" Then
                If msgbox_eslah(" آیا مایلید کارت کالا نمایش داده شود ؟  ", 4, "نمایش کارت کالا") <> MessageBoxResult.Yes Then
                    Exit Sub
                End If
                Dim wait As New WaitWind
                Dim old_content As Object = Me.Content
                kod_kala_kod_kart_anbar = CType(Me.grid.CurrentItem, DataRowView)("kod_kala")
                kod_anbar_kart_anbar = "351"
                Dim k_tarz_tammin As New form_kart_anbar_riz
                If dasrasi_user.dasrasi_user_form_loaded(k_tarz_tammin.Uid) = False Then
                    Exit Sub
                End If
                AddHandler k_tarz_tammin.image_exit.MouseDown, Sub() Me.Content = old_content
                Me.Content = k_tarz_tammin

            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same flow as grid_MouseDoubleClick, for grid1's fild_name1 column.
    ''' </summary>
    Private Sub grid1_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid1.MouseDoubleClick
        Try
            If Me.grid1.CurrentColumn.Name = "fild_name1" Then
                If msgbox_eslah(" آیا مایلید کارت کالا نمایش داده شود ؟  ", 4, "نمایش کارت کالا") <> MessageBoxResult.Yes Then
                    Exit Sub
                End If
                Dim wait As New WaitWind
                Dim old_content As Object = Me.Content
                kod_kala_kod_kart_anbar = CType(Me.grid1.CurrentItem, DataRowView)("kod_kala")
                kod_anbar_kart_anbar = "351"
                Dim k_tarz_tammin As New form_kart_anbar_riz
                If dasrasi_user.dasrasi_user_form_loaded(k_tarz_tammin.Uid) = False Then
                    Exit Sub
                End If
                AddHandler k_tarz_tammin.image_exit.MouseDown, Sub() Me.Content = old_content
                Me.Content = k_tarz_tammin
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shows a sales report with noe_frosh 7, summed by project, kod_kharidar tafzil, item and
    ''' unit, in a datagrid_public view. The Persian aliases are its column captions. The current
    ''' content is saved first so that exit_form can restore it.
    ''' </summary>
    Private Sub riz_lavazem_Click(sender As Object, e As RoutedEventArgs) Handles riz_lavazem.Click
        _Content = Me.Content
        Dim query As String = "SELECT   dbo.tafzil.name+' (کد '+ convert(nvarchar(6),dbo.frosh.kod_bed_bes_va_raygan)+')' AS [نام پروژه], tafzil_1.name AS [محل مصرف], dbo.kala.name AS [نام لوازم], dbo.kala.barcode AS بارکد, SUM(dbo.frosh.tedad) AS تعداد, dbo.vahed_meghdari.name AS واحد, SUM(dbo.frosh.arzesh_kol) AS مبلغ FROM     dbo.frosh LEFT OUTER JOIN  dbo.tafzil ON dbo.frosh.kod_bed_bes_va_raygan = dbo.tafzil.id LEFT OUTER JOIN  dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN  dbo.tafzil AS tafzil_1 ON dbo.frosh.kod_kharidar = tafzil_1.id LEFT OUTER JOIN  dbo.vahed_meghdari ON dbo.kala.vahed_meghdari = dbo.vahed_meghdari.id  WHERE(dbo.frosh.noe_frosh = 7)  GROUP BY dbo.tafzil.name, tafzil_1.name, dbo.kala.name, dbo.kala.barcode, dbo.vahed_meghdari.name,dbo.frosh.kod_bed_bes_va_raygan"

        Dim grd As New datagrid_public("گزارش پروژه", "گزارش لوازم مصرفی به تفکیک پروژه   ", query)
        AddHandler grd.image_exit.MouseDown, AddressOf exit_form
        Me.Content = grd

    End Sub

    Private Sub exit_form(sender As Object, e As RoutedEventArgs)
        Me.Content = _Content

    End Sub
    ''' <summary>
    ''' Position in the three-step title-click cycle: 1 regroups and shows the hierarchy columns, 2
    ''' clears grouping, and 3 hides those columns.
    ''' </summary>
    Private grid_Group As Integer

    ''' <summary>
    ''' Runs on MouseDown, despite its name. For example, starting from 1 after load, clicks give
    ''' regroup, ungroup, hide columns, and then regroup with the columns shown again. Missing
    ''' columns are skipped by the null checks.
    ''' </summary>
    Private Sub grid_titr_MouseEnter(sender As Object, e As MouseEventArgs) Handles grid_titr.MouseDown
        Dim kol As DevExpress.Xpf.Grid.GridColumn = Me.grid.Columns("kol")
        Dim moi As DevExpress.Xpf.Grid.GridColumn = Me.grid.Columns("moi")
        Dim kala As DevExpress.Xpf.Grid.GridColumn = Me.grid.Columns("tafzil")

        If grid_Group = 1 Then
            If kol IsNot Nothing Then kol.Visible = True
            If moi IsNot Nothing Then moi.Visible = True
            If kala IsNot Nothing Then kala.Visible = True
            Me.grid.GroupBy("kol")
            Me.grid.GroupBy("moi")
            Me.grid.GroupBy("tafzil")
            Me.grid.GroupBy("projeh")
        End If
        If grid_Group = 2 Then
            Me.grid.ClearGrouping()
        End If
        If grid_Group = 3 Then
            If kol IsNot Nothing Then kol.Visible = False
            If moi IsNot Nothing Then moi.Visible = False
            If kala IsNot Nothing Then kala.Visible = False

        End If

        grid_Group += 1
        If grid_Group > 3 Then grid_Group = 1
    End Sub


End Class
