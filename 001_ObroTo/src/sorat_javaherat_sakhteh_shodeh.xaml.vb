Option Strict Off
Imports System.Windows.Controls
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports DevExpress.Xpf
Imports DevExpress.Xpf.PivotGrid
Imports DevExpress.Xpf.Grid
''' <summary>
''' Lists kharid purchase rows with kod_noe_kharid 30 and an empty shomareh_factor_froshandeh in a
''' DevExpress grid, each one grouped with its javaher_sang stone rows, and lets the user edit sale
''' prices and issue one sale factor for the ticked rows. db_data builds the query, placing the
''' ghimat_roz_tala value straight into the SQL, and binds the result to grid. Loaded, the refresh
''' image, a changed price box and a finished sale all call db_data. CellValueChanged copies the
''' edit into fields and calls save_chang, which writes pish_farz_1_frosh back to kharid and
''' recomputes the partner total; the _Changing flag stops the handler from saving the code's own
''' SetCellValue writes. afzodan_Click sends each ticked row to StoredProcedures.frosh_insert under
''' one factor number, then marks those kharid rows so the next reload leaves them out.
''' </summary>
Public Class sorat_javaherat_sakhteh_shodeh
    Private ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' Set to True just before each SetCellValue made by this code, so the next CellValueChanged
    ''' clears it and returns without saving.
    ''' </summary>
    Private _Changing As Boolean
    ''' <summary>
    ''' These four fields carry one cell edit from view_CellValueChanged to save_chang, which takes
    ''' no arguments.
    ''' </summary>
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer
    Dim _id As String
    ''' <summary>
    ''' Holds the price that was last used for a load, so a LostFocus with the same value does not
    ''' query again.
    ''' </summary>
    Dim nerkh_old As Double = arzesh_roz_tala

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


        Uid = "ساخت جواهر"
        ww.user_control = Me
    End Sub

    Private Sub sorat_javaher_shenavar_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
        ' Filled before db_data because the query reads ghimat_roz_tala.EditValue.
        ghimat_roz_tala.Text = arzesh_roz_tala
        db_data()
    End Sub
    Private Sub db_data()

        ' There is one group per kharid row. Stone weights are turned into grams with
        ' zarib_tabdil_vazn_to_garam, or 1 when no unit matches, and added to standard_vazn to
        ' give vazn_feli. Stones of noe 1 add to arzesh_sang and those of noe 2 to abkary_mekhraj.
        ' frosh_kol is pish_farz_1_frosh times standard_vazn, and frosh_kol_ba_tala adds the box
        ' price per gram. For example, 100 per gram, a box of 500 and 2 g give 200 and 1200.
        ' entekhab starts as the text 'False'.
        Dim sql As Object = "SELECT 'False' as entekhab," & _
                 "dbo.kharid.id, dbo.kharid.tarikh, dbo.kharid.shomareh_factor, " & _
                "dbo.kharid.kod_anbar, dbo.kharid.kod_kala, dbo.kala.name, dbo.kharid.sharh_kala_dar_in_kharid, " & _
                "max(dbo.kharid.tedad) AS tedad,  max(dbo.kharid.standard_vazn) + sum(dbo.javaher_sang.vazn * ISNULL(dbo.vahed_meghdari.zarib_tabdil_vazn_to_garam, 1)) AS vazn_feli, " & _
                "MAX(dbo.kharid.ayar_tala) AS ayar_tala, max(dbo.kharid.standard_vazn)    AS vazn_tala, max(dbo.kharid.ojrat_ril) - sum(dbo.javaher_sang.ril) AS ojrat_sakht, " & _
                "SUM(CASE WHEN dbo.javaher_sang.noe = 1 THEN dbo.javaher_sang.ril ELSE 0 END) AS arzesh_sang, " & _
                " SUM(CASE WHEN dbo.javaher_sang.noe = 2 THEN dbo.javaher_sang.ril ELSE 0 END) AS abkary_mekhraj, " & _
                "max(dbo.kharid.ojrat_ril) AS jam_sang_ojrat, MAX(dbo.kharid.arzesh_roz_tala) AS arzesh_roz_tala, " & _
                " max(dbo.kharid.arzesh_kol) AS arzesh_kol, " & _
                "SUM(dbo.javaher_sang.vazn * ISNULL(dbo.vahed_meghdari.zarib_tabdil_vazn_to_garam, 1)) AS v_sang_garam, SUM(dbo.javaher_sang.vazn) AS v_sang_girat, " & _
                " SUM(dbo.javaher_sang.tedad) AS j_tedad_sang, max(dbo.kharid.pish_farz_1_frosh) AS frosh_vahed, " & _
                " max(dbo.kharid.pish_farz_1_frosh * dbo.kharid.standard_vazn) AS frosh_kol," & _
                "max(((dbo.kharid.pish_farz_1_frosh)+" & ghimat_roz_tala.EditValue & ") * dbo.kharid.standard_vazn) AS frosh_kol_ba_tala, " & _
                " case when max(dbo.kharid.ojrat_ril) - max(dbo.kharid.pish_farz_1_frosh * dbo.kharid.standard_vazn)>0 then 0 else 1 end  AS sood , " & _
                " max((dbo.kharid.pish_farz_1_frosh + dbo.kharid.arzesh_roz_tala) * dbo.kharid.standard_vazn) AS frosh_ba_tala, " & _
                "MAX(kala.image_kod) AS image_kod " & _
                "FROM  dbo.javaher_sang RIGHT OUTER JOIN " & _
                " dbo.kharid LEFT OUTER JOIN " & _
                " dbo.kala ON dbo.kharid.kod_kala = dbo.kala.full_kod ON ISNULL(dbo.javaher_sang.id_kharid, 0) = dbo.kharid.id LEFT OUTER JOIN " & _
                " dbo.vahed_meghdari RIGHT OUTER JOIN " & _
                " dbo.kala AS kala_1 ON dbo.vahed_meghdari.id = kala_1.vahed_meghdari ON ISNULL(dbo.javaher_sang.name_sang, N'') = kala_1.name " & _
                " WHERE (dbo.kharid.kod_noe_kharid = 30) AND (ISNULL(dbo.kharid.shomareh_factor_froshandeh, 0) = 0) " & _
                " GROUP BY dbo.kharid.kod_kala, dbo.kharid.sharh_kala_dar_in_kharid, dbo.kharid.tarikh, dbo.kharid.shomareh_factor, " & _
                " dbo.kharid.id, dbo.kharid.kod_anbar, dbo.kala.name "

        grid.ItemsSource = databasetable(sql)
    End Sub
    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Exports the grid as it is now, labelled with this control's Uid.
        model_print_grid.printgrid(grid, Uid, "صورت جواهرات موجود ")
    End Sub
    Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
        ' Deletes stone rows whose id_kharid no longer matches any kharid id, so sums from removed
        ' purchases drop out of the reload.
        sqlExecute("delete javaher_sang where id_kharid not in (select id from kharid )")
        db_data()

    End Sub
   
    Private Sub view_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles view.MouseDoubleClick
        ' A double-click on the tick, model or either total column does nothing here. Anywhere
        ' else it puts the row's factor number and date into the shared fields and sets
        ' wind_nemoneh_box.Text.
        If grid.CurrentColumn.Name = "fild_entekhab" Or grid.CurrentColumn.Name = "fild_model" Or grid.CurrentColumn.Name = "fild_frosh_kol" Or grid.CurrentColumn.Name = "fild_frosh_kol_ba_tala" Then
        Else
            shomareh_factor_sakht_javaher = grid.GetCellValue(view.FocusedRowHandle, "shomareh_factor").ToString
            tarikh_factor_sakht_javaher = grid.GetCellValue(view.FocusedRowHandle, "tarikh").ToString
            wind_nemoneh_box.Text = "ساخت جواهر"
        End If

    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        Try
            ' Only the four weight columns get the format_number_ril display text. If formatting
            ' throws, the grid's default text stays.
            If e.Column.FieldName = "vazn_feli" Or e.Column.FieldName = "vazn_tala" Or e.Column.FieldName = "v_sang_garam" Or e.Column.FieldName = "v_sang_girat" Then
                e.DisplayText = format_number_ril(e.Value)
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        If _Changing Then
            _Changing = False
            Return
        End If

        ' A negative handle is not a data row, so there is no id to read.
        If e.RowHandle < 0 Then
            Return
        End If
        ' This is read outside the Try, so a row without an id column throws from the handler
        ' itself.
        _id = CType(e.Row, DataRowView)("id").ToString

        Try

            old_value = Convert.ToString(e.OldValue)
            new_value = Convert.ToString(e.Value)
            row_chang = e.RowHandle
            col_chang_name = (e.Column.FieldName)
            save_chang()
        Catch ex As Exception

        End Try


    End Sub
    Private Sub save_chang()
        If col_chang_name = Nothing Then
            Exit Sub
        End If
        ' When access is refused, the edited cell is put back to its old value.
        If dasrasi_sabt_save(Uid, tarikh_roz) = False Then 'دسترسی ها 
            payam_msgbox("این امکان  برای شما تعریف نشده")
            ' Only the saved columns are put back; the select tick is never saved and stays.
            If col_chang_name = "frosh_kol" Or col_chang_name = "frosh_kol_ba_tala" Or col_chang_name = "sharh_kala_dar_in_kharid" Then bargasht_cell(grid, row_chang, col_chang_name, old_value)
            Exit Sub
        End If
        If col_chang_name = "frosh_kol" Then
            ' An edited frosh_kol becomes a per-gram price: 300 over a vazn_tala of 2 gives 150.
            ' It is stored only when positive. frosh_kol_ba_tala is then (150 + 500) × 2 = 1300
            ' for a box of 500.
            Dim pish_farz_1_frosh As Object = Convert.ToDouble(new_value) / grid.GetCellValue(view.FocusedRowHandle, "vazn_tala")
            If pish_farz_1_frosh > 0 Then
                sqlExecute("update kharid set pish_farz_1_frosh='" & pish_farz_1_frosh & "' where id = " & _id)
            End If
            Dim frosh_kol_ba_tala As Object = (Convert.ToDouble(pish_farz_1_frosh) + ghimat_roz_tala.EditValue) * grid.GetCellValue(view.FocusedRowHandle, "vazn_tala")
            _Changing = True

            grid.SetCellValue(view.FocusedRowHandle, "frosh_kol_ba_tala", frosh_kol_ba_tala)
            control_sood()
        ElseIf col_chang_name = "frosh_kol_ba_tala" Then
            ' The reverse of the frosh_kol branch: a total of 1300 over 2 g, less a box of 500,
            ' gives 150, and frosh_kol becomes 150 × 2 = 300.
            Dim pish_farz_1_frosh As Object = (Convert.ToDouble(new_value) / grid.GetCellValue(view.FocusedRowHandle, "vazn_tala")) - ghimat_roz_tala.EditValue
            If pish_farz_1_frosh > 0 Then
                sqlExecute("update kharid set pish_farz_1_frosh='" & pish_farz_1_frosh & "' where id = " & _id)
            End If
            Dim frosh_kol As Object = Convert.ToDouble(pish_farz_1_frosh) * grid.GetCellValue(view.FocusedRowHandle, "vazn_tala")
            _Changing = True

            grid.SetCellValue(view.FocusedRowHandle, "frosh_kol", frosh_kol)
            control_sood()
        ElseIf col_chang_name = "sharh_kala_dar_in_kharid" Then
            ' Single quotes are doubled so the description can hold an apostrophe inside the SQL
            ' literal.
            sqlExecute("update kharid set " & col_chang_name & "='" & new_value.Replace("'", "''") & "' where id = " & _id)
        Else

        End If
    End Sub
    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click

        Dim msg As Windows.MessageBoxResult = msgbox_eslah(" آیا مایلید فاکتور فروش اقلام انتخاب شده به نام    " & comboashkhas.Text & "   صادر شود ؟  ", 4, "صدور فاکتور فروش")
        If msg = Windows.MessageBoxResult.Yes Then

            ' The next factor number is the highest one for sal_mali plus 1. When no sale exists
            ' yet the result is empty and "1" is used.
            Dim shomare_factor_frosh As String = tak_Data("select max(frosh_shomareh_factor)+1 from frosh  where bayegani='" & sal_mali & "'")
            If shomare_factor_frosh = "" Then
                shomare_factor_frosh = "1"
            End If
            Dim kod_noe_kharid As String = "2"
            Dim faktor_frosh_insert As Boolean
            ' Visible list positions are used as row handles. Each row is focused and selected in
            ' turn, and only rows whose entekhab reads "True" are sold.
            For i As Integer = 0 To grid.DataController.VisibleListSourceRowCount - 1
                view.FocusedRowHandle = i
                grid.SelectItem(view.FocusedRowHandle)
                If grid.GetCellValue(i, "entekhab") = "True" Then
                    ' The buyer check runs at the first ticked row, before any insert, so a
                    ' missing buyer aborts the whole sale with nothing written.
                    If comboashkhas.value_combo <= 0 Then
                        payam_msgbox(" نام خریدار مشخص نمی باشد")
                        Return
                    End If
                    Dim frosh_kol As Double
                    ' With check_ba_tala ticked, the total that includes gold is charged under
                    ' type "2". Otherwise the plain frosh_kol is charged under type "0".
                    If check_ba_tala.IsChecked = True Then 'با تلا گرفته شود 
                        frosh_kol = grid.GetCellValue(i, "frosh_kol_ba_tala").ToString
                        kod_noe_kharid = "2" 'مشتری
                    Else
                        frosh_kol = grid.GetCellValue(i, "frosh_kol").ToString
                        kod_noe_kharid = "0" 'نقدی
                    End If
                    Dim kod_anbar As Object = grid.GetCellValue(i, "kod_anbar")
                    faktor_frosh_insert = StoredProcedures.frosh_insert(kod_noe_kharid, tarikh_roz_sal(), comboashkhas.value_combo.ToString, shomare_factor_frosh, "0", "0", "0", id_user, id_user, id_user, "", "", grid.GetCellValue(i, "kod_anbar").ToString, grid.GetCellValue(i, "kod_kala"), grid.GetCellValue(i, "sharh_kala_dar_in_kharid").ToString, grid.GetCellValue(i, "vazn_tala").ToString, grid.GetCellValue(i, "tedad").ToString, grid.GetCellValue(i, "ayar_tala").ToString, grid.GetCellValue(i, "vazn_tala").ToString, grid.GetCellValue(i, "frosh_kol").ToString, "0", ghimat_roz_tala.Text, frosh_kol.ToString, "0", check_ba_tala.IsChecked.ToString, "0")
                    ' Setting shomareh_factor_froshandeh to 1 makes the row fail the query's WHERE
                    ' clause, so it disappears after db_data.
                    If faktor_frosh_insert Then sqlExecute("update kharid set shomareh_factor_froshandeh=1 where  id='" & grid.GetCellValue(i, "id") & "'")

                End If

            Next
            ' faktor_frosh_insert holds only the result from the last ticked row. When it is True,
            ' the new factor number and today's date are published and wind_nemoneh_box switches
            ' to the sale view.
            If faktor_frosh_insert = True Then
                shomareh_factor_frosh = shomare_factor_frosh
                tarikh_factor_frosh = tarikh_roz_sal()
                wind_nemoneh_box.Text = "فروش"
                db_data()
            End If
        End If
    End Sub

    Private Sub ghimat_roz_tala_LostFocus(sender As Object, e As RoutedEventArgs) Handles ghimat_roz_tala.LostFocus
        ' The grid reloads only when the price really changed, because frosh_kol_ba_tala in the
        ' query depends on it.
        If ghimat_roz_tala.EditValue <> nerkh_old Then
            db_data()
        End If
        nerkh_old = ghimat_roz_tala.EditValue
    End Sub
    ''' <summary>
    ''' Follows the query's sood rule for the focused row: frosh_kol below jam_sang_ojrat
    ''' (ojrat_ril) gives 0 and a red editor, otherwise 1 and orange. Each SetCellValue is guarded
    ''' by _Changing so it is not saved as an edit.
    ''' </summary>
    Private Sub control_sood()
        Dim myBrush As SolidColorBrush
        If grid.GetCellValue(view.FocusedRowHandle, "frosh_kol") < grid.GetCellValue(view.FocusedRowHandle, "jam_sang_ojrat") Then
            _Changing = True
            grid.SetCellValue(view.FocusedRowHandle, "sood", 0)
            myBrush = New SolidColorBrush()
            myBrush.Color = Colors.Red
            view.ActiveEditor.Background = myBrush
        Else
            _Changing = True
            grid.SetCellValue(view.FocusedRowHandle, "sood", 1)
            myBrush = New SolidColorBrush()
            myBrush.Color = Colors.Orange
            view.ActiveEditor.Background = myBrush
        End If
    End Sub
End Class
