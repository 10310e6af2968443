' Shows a stocktaking sheet stored in the table _anbar_gardani, lets the user type counted
' quantities and weights into the grid, and turns the differences into stock documents. new_table
' rebuilds the sheet from mojodi_anbar_tedadi for the current fiscal year, and the constructor
' binds whatever sheet already exists. Cell edits are only remembered in view_CellValueChanged.
' The UPDATE runs later in save_chang when the current row or column changes, using the shared
' fields old_value, new_value, col_chang_name, row_chang and _id. button_sanad then issues a
' receipt for surpluses and a consumption issue for shortages, and double-clicking an item name
' swaps in a stock card until its exit image is clicked.
Imports System.Windows
Imports System.Windows.Controls
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.NavBar

Partial Public Class anbar_gardani
    Inherits UserControl
    Private ReadOnly start As Boolean
    Sub New()
        start = True
        InitializeComponent()
        Me.Uid = "موجودی انبارها"
        ' When noe_hesabdari is 1 the three weight columns are hidden, otherwise they are shown;
        ' counting works the same either way.
        If noe_hesabdari = 1 Then
            fild_vazn.Visible = False
            fild_shomaresh_vazn.Visible = False
            fild_ekhtelaf_vazn.Visible = False
        Else
            fild_vazn.Visible = True
            fild_shomaresh_vazn.Visible = True
            fild_ekhtelaf_vazn.Visible = True
        End If
        ' The query fails when _anbar_gardani has never been built, so the catch asks the user to
        ' create a new sheet and the grid stays unbound.
        Try
            grid.ItemsSource = databasetable("select * from _anbar_gardani")
        Catch ex As Exception
            payam_msgbox("لطفا گزینه ایجاد صورت انبارگردانی جدید را کلیک کنید ")

        End Try


        start = False
        tarikh_mojodi.Content = tarikh_roz
    End Sub
    ''' <summary>
    ''' Holds the control's original content while the stock card replaces it, so namayesh_menu_asli
    ''' can put it back.
    ''' </summary>
    Private my_Content As Object


    Private Sub new_table()
        ' Any previous sheet is dropped first because SELECT INTO fails when the target table
        ' already exists; all earlier counts are lost.
        sqlExecute("if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[_anbar_gardani]') ) drop TABLE [dbo].[_anbar_gardani]")
        ' The four money columns start at 0 and come before the balance columns of
        ' mojodi_anbar_tedadi for sal_mali. Because shomaresh_tedad starts at 0 rather than NULL,
        ' an item that is never counted is later treated by sanad_kosorat as missing its whole
        ' positive balance.
        sqlExecute("select convert(money,0) as shomaresh_tedad,convert(money,0) as shomaresh_vazn,convert(money,0) as ekhtelaf_tedad,convert(money,0) as ekhtelaf_vazn,* into _anbar_gardani from  mojodi_anbar_tedadi('" & sal_mali & "')")
        grid.ItemsSource = databasetable("select * from _anbar_gardani")

    End Sub
    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        label_momayez.Content = "n3"

        grid.Focus()

    End Sub
    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        Dim newSender = e.Source
        ' DirectCast throws if the event source is not an Image, so this handler only suits image
        ' elements.
        DirectCast(newSender, Image).Effect = Nothing
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' Only the item-name column opens the stock card; with no current column or item the
            ' exception is swallowed and nothing happens.
            If grid.CurrentColumn.Name = "fild_name_kala" Then

                ' The clicked row's item and warehouse codes plus today's date go into shared
                ' fields before form_kart_anbar_riz is created.
                kod_kala_kod_kart_anbar = DirectCast(grid.CurrentItem, DataRowView)("kod_kala").ToString
                kod_anbar_kart_anbar = DirectCast(grid.CurrentItem, DataRowView)("kod_anbar").ToString
                tarikh_kart_anbar = tarikh_roz
                my_Content = Me.Content

                Dim listrow As New form_kart_anbar_riz
                ' If the user lacks access to the card, the method leaves with the shared fields
                ' set but the content unchanged.
                If dasrasi_user_form_loaded(listrow.Uid) = False Then Exit Sub
                ' namayesh_menu_asli takes no parameters; relaxed delegate conversion lets it
                ' handle MouseDown anyway.
                AddHandler listrow.image_exit.MouseDown, AddressOf namayesh_menu_asli
                Me.Content = listrow
            End If

        Catch ex As Exception

        End Try

    End Sub
    Private Sub namayesh_menu_asli()
        ' Content is cleared first so the stock card is detached before the saved content is
        ' attached again.
        Me.Content = Nothing
        Me.Content = my_Content
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Me.Uid, "")
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        ' Only these thirteen quantity, weight, count and difference columns get format_number_ril
        ' text; other columns keep the grid's default display. Or evaluates every comparison even
        ' after a match.
        If e.Column.FieldName = "tedad_aval" Or e.Column.FieldName = "garam_aval" Or e.Column.FieldName = "tedad_vared" Or e.Column.FieldName = "garam_vared" Or e.Column.FieldName = "tedad_sader" Or e.Column.FieldName = "garam_sader" Or e.Column.FieldName = "tedad_mandeh" Or e.Column.FieldName = "garam_mandeh" Or e.Column.FieldName = "mandeh_vazn" Or e.Column.FieldName = "shomaresh_tedad" Or e.Column.FieldName = "shomaresh_vazn" Or e.Column.FieldName = "ekhtelaf_tedad" Or e.Column.FieldName = "ekhtelaf_vazn" Then e.DisplayText = format_number_ril(e.Value)
    End Sub

    Private Sub button_jadid_Click(sender As Object, e As RoutedEventArgs) Handles button_jadid.Click

        ' Two confirmations are asked, msgbox_eslah and then a standard MsgBox, and only Yes on
        ' both rebuilds the sheet.
        Dim Blnresult = msgbox_eslah("آیا مایلید که صورت انبارگردانی قبلی حذف شود و صورت انبارگردانی جدید را ایجاد کنید", 1, "ایجاد صورت انبارگردانی جدید")
        If Blnresult = vbYes Then
            If MsgBox("آیا مایلید که صورت انبارگردانی قبلی حذف شود و صورت انبارگردانی جدید را ایجاد کنید", MsgBoxStyle.YesNo, "ایجاد صورت انبارگردانی جدید") = vbYes Then
                new_table()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pending edit: the old and new text of the changed cell, its field name and its row handle,
    ''' filled by view_CellValueChanged and consumed by save_chang.
    ''' </summary>
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer

    Private _Changing As Boolean
    ''' <summary>
    ''' kod_kala of the row that was current when the edit happened; save_chang matches on it.
    ''' </summary>
    Private _id As String
    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged

        ' Negative row handles are not data rows, so their edits are ignored.
        If e.RowHandle < 0 Then Exit Sub
        _id = DirectCast(grid.CurrentItem, DataRowView)("kod_kala").ToString
        Try

            Dim FocusedRowHandle As Integer = view.FocusedRowHandle
            ' When both old and new values are real, the edit is recorded only if its text
            ' changed, and the handler exits either way.
            If System.DBNull.Value.Equals(e.OldValue) = False And System.DBNull.Value.Equals(e.Value) = False Then
                If e.Value = Nothing Then
                    new_value = ""
                Else
                    new_value = e.Value.ToString
                End If
                If e.OldValue.ToString <> new_value Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                End If
                Exit Sub

            End If
        Catch ex As Exception
            ' An exception here, such as OldValue being Nothing, clears new_value and falls
            ' through to the second block.
            new_value = ""
        End Try

        Try

            ' Reached when the old value was DBNull, so the edit is recorded with an empty old
            ' value. An empty cell set to 5 gives old_value empty and new_value 5, which differ,
            ' so the next row or column change saves it. A DBNull new value records nothing.
            If System.DBNull.Value.Equals(e.Value) = False Then
                _Changing = True
                old_value = ""
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName
                new_value = e.Value.ToString
                Exit Sub

            End If

        Catch ex As Exception
            new_value = ""
        End Try


    End Sub

    Private Sub grid_CurrentItemChanged(sender As Object, e As CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        ' Saving waits until focus leaves the row; after save_chang, old_value takes new_value so
        ' the same edit is not written twice.
        If old_value <> new_value Then
            save_chang()
            old_value = new_value
        End If
    End Sub


    Private Sub grid_CurrentColumnChanged(sender As Object, e As CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        ' Same check on a column change, so moving to another cell in the same row also saves.
        If old_value <> new_value Then
            save_chang()
            old_value = new_value
        End If
    End Sub
    Private Sub save_chang()
        ' No field name recorded means nothing has been edited yet.
        If col_chang_name = Nothing Then Exit Sub
        Dim query As String = ""

        Try
            Dim safe_value As String = Replace(new_value, "'", "''")
            Dim safe_id As String = Replace(_id, "'", "''")
            ' The warehouse code is read from the edited row at save time, while _id was taken at
            ' edit time.
            Dim safe_anbar As String = Replace(grid.GetCellValue(row_chang, "kod_anbar").ToString, "'", "''")

            If col_chang_name = "shomaresh_tedad" Then
                ' The difference is counted minus balance, so a positive value is a surplus and a
                ' negative one a shortage. Single quotes are doubled before being placed in the
                ' SQL text. The row is matched by kod_kala and kod_anbar, so only the edited
                ' warehouse row receives the count.
                query = "update _anbar_gardani set shomaresh_tedad='" & safe_value & "', ekhtelaf_tedad=convert(money,'" & safe_value & "')-mandeh_tedad" & "  where kod_kala = '" & safe_id & "' and kod_anbar = '" & safe_anbar & "'"
            End If
            ' Weight counterpart of the count update: mandeh_vazn 12.5 and a counted 10 store
            ' ekhtelaf_vazn -2.5.
            If col_chang_name = "shomaresh_vazn" Then
                query = "update _anbar_gardani set shomaresh_vazn='" & safe_value & "', ekhtelaf_vazn= convert(money,'" & safe_value & "')-mandeh_vazn" & "  where kod_kala = '" & safe_id & "' and kod_anbar = '" & safe_anbar & "'"
            End If
            ' Only edits to shomaresh_tedad or shomaresh_vazn build a statement, and SQL errors
            ' are swallowed.
            sqlExecute(query)

        Catch ex As Exception

        End Try
        ' The row is refreshed and its differences recomputed in the grid, so the display matches
        ' the table without reloading it.
        grid.RefreshRow(row_chang)
        If col_chang_name = "shomaresh_vazn" Then
            grid.SetCellValue(row_chang, "ekhtelaf_vazn", grid.GetCellValue(row_chang, "shomaresh_vazn") - grid.GetCellValue(row_chang, "mandeh_vazn"))
        End If
        ' Runs on every save, weight edits included: shomaresh_tedad 43 and mandeh_tedad 40 give
        ' ekhtelaf_tedad 3.
        grid.SetCellValue(row_chang, "ekhtelaf_tedad", grid.GetCellValue(row_chang, "shomaresh_tedad") - grid.GetCellValue(row_chang, "mandeh_tedad"))
    End Sub

    Private Sub button_sanad_Click(sender As Object, e As RoutedEventArgs) Handles button_sanad.Click
        ' The user needs save rights for the current fiscal date before any document is issued.
        If dasrasi_sabt_save("خرید", tarikh_roz_sal()) = False Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Exit Sub
        End If
        Dim Blnresult = msgbox_eslah("آیا مایلید که اضافات انبارگردانی را رسید انبار و به حساب اضافات انبار و کسورات انبارگردانی را حواله انبار و به حساب کسورات انبار سند صادر شود ؟ .. دقت شود که قبلا در سال جاری این عمل انجام نشده باشد .. در ضمن کلیه اضافات و کسورات  صادر شده را میتوانید در بخش رسید انبار و حواله انبار مصرفی و با شماره های که اعلام میشود , مشاهده و در صورت نیاز مواردی یا کل آن را حذف کنید", 1, "صدور اسناد اضافات و کسورات انبارگردنی")
        If Blnresult = vbYes Then
            ' Surpluses are issued before shortages; sanad_kosorat runs even when sanad_ezafat
            ' stopped early, since neither returns a result.
            sanad_ezafat()
            sanad_kosorat()
        End If
    End Sub
    Private Sub sanad_ezafat()

        ' The fixed 3 is passed to tolid_insert and makes dakhel_factor_mojodi True below, as 3 is
        ' greater than 1.
        Dim shamare_fact_user = 3
        Dim id_user_sabt As String = Convert.ToString(id_user)
        Dim id_user_virayesh As String = Convert.ToString(id_user)
        Dim id_user_sodor As String = Convert.ToString(id_user)
        Dim id_user_barnameh As String = Convert.ToString(id_user)
        Dim matn_sharh As String = ""
        Dim shamare_fact_user_raw = shamare_fact_user

        Dim type_sanad As Integer = 3
        Dim matn_kala As String = ""


        Dim kod_noe_kharid As String
        ' One receipt number serves the whole run: the highest number for this year, tolidi 1, the
        ' year's first day and kod_noe_kharid 3, plus one, so 1 when none exists.
        kod_noe_kharid = tak_Data("select isnull((select max(shomareh_factor) from kharid where bayegani ='" & sal_mali & "' and tolidi='1' and tarikh ='" & sal_mali & "/01/01' and kod_noe_kharid =3),0)+1")
        ' Surplus receipts are dated on the first day of the fiscal year, while shortages use
        ' tarikh_roz_sal.
        Dim tarikh_factor As String = sal_mali & "/01/01"
        Dim dakhel_factor_mojodi As Boolean
        dakhel_factor_mojodi = False
        If shamare_fact_user > 1 Then
            dakhel_factor_mojodi = True
        End If


        Dim nezarat As String = ""
        Dim jamm_factor_poshtiban_user_raw As Double = 0
        Dim jamm_factor As Double = 0
        Dim jamm_factor_poshtiban_user As Double = 0

        ' The raw total is 0 here, so this always copies jamm_factor, also 0.
        If jamm_factor_poshtiban_user_raw = 0 Then jamm_factor_poshtiban_user = jamm_factor
        Dim moadel_user As Double = 0
        Dim darsad_takhfif_user As Double = 0

        Dim mablag_kol As Double = 0

        Dim hazine_hamlo As String = "0"
        Dim kod_hesab As String = "0"
        Dim kod_shabake As Integer = 0

        Dim factor_tabdil As Boolean = False
        nezarat = "3"

        ' type_sanad becomes 60 before use, so the earlier 3 never reaches tolid_insert.
        type_sanad = 60

        Dim tedad_kharid As String
        Dim arzesh_kol As String
        Dim kod_kala As String
        Dim kod_anbar As String
        Dim hasel_insert As Boolean

        Try
            ' Selects rows counted above balance; quantity is the excess and value uses ril, or
            ' 1000 when ril is 0 or NULL. Count 43, balance 40, ril 0 give tedad 3 and arzesh_kol
            ' 3000. Rows with a NULL count fail the WHERE test.
            Dim query = ("select isnull(shomaresh_tedad,0)-isnull(mandeh_tedad,0)   as tedad ,(isnull(shomaresh_tedad,0)-isnull(mandeh_tedad,0))*case when isnull(ril,0)=0 then 1000 else ril end as arzesh_kol,kod_kala,kod_anbar  from _anbar_gardani where shomaresh_tedad >mandeh_tedad ")
            Dim rows As List(Of DataRow) = databasetable(query).Select.ToList
            ' No surplus rows means no receipt and no message.
            If rows.Count = 0 Then Exit Sub
            For Each row As DataRow In rows
                tedad_kharid = row.ItemArray(0).ToString
                arzesh_kol = row.ItemArray(1).ToString
                kod_kala = row.ItemArray(2).ToString
                kod_anbar = row.ItemArray(3).ToString

                hasel_insert = tolid_insert(shamare_fact_user_raw,
                           tarikh_factor,
                           kod_noe_kharid,
                           type_sanad,
                           nezarat,
                           "",
                           id_user,
                           "0",
                           "01",
                           matn_kala,
                           factor_tabdil,
                           "0",
                           id_user_virayesh,
                           id_user_barnameh,
                           id_user_sodor,
                           "",
                           matn_sharh,
                           kod_anbar,
                           kod_kala,
                           "",
                           jamm_factor, tedad_kharid, jamm_factor_poshtiban_user_raw, jamm_factor_poshtiban_user, moadel_user, darsad_takhfif_user, mablag_kol, arzesh_kol, hazine_hamlo, kod_hesab, kod_shabake, dakhel_factor_mojodi)
                ' A failed insert stops the loop; rows already inserted are left in place by this
                ' method.
                If hasel_insert = False Then payam_msgbox("ثبت اضافات انبارگردانی انجام نشد") : Exit Sub
            Next
        Catch ex As Exception
            ' Any exception in the query or loop shows this message instead of the success notice.
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Exit Sub
        End Try


        ' Reports the date and the single number shared by all inserted rows.
        payam_msgbox("..اضافات انبارگردانی در تاریخ " & tarikh_factor & " طی شماره " & kod_noe_kharid & " در رسید انبار صادر گردید")

    End Sub
    Private Sub sanad_kosorat()
        Dim tedad_kharid_raw As String
        Dim arzesh_kol_raw As String
        Dim kod_kala_raw As String
        Dim kod_anbar_raw As String
        Dim hasel_fact_html As Boolean


        Try
            ' The fixed 7 matches noe_frosh and makes factor_dar_daste_bargashati True, passed to
            ' mavad_masrafi_insert as text.
            Dim shamare_fact_user_raw = 7
            Dim noe_frosh As String = "7"
            Dim id_user_sabt As String = Convert.ToString(id_user)
            Dim id_user_virayesh As String = Convert.ToString(id_user)
            Dim id_user_sodor As String = Convert.ToString(id_user)
            Dim id_user_barnameh As String = Convert.ToString(id_user)
            Dim matn_sharh As String = ""
            Dim noe_faktor = 25
            Dim tedad_kala_raw = ""
            Dim sharh_factor = "کسورات کالا"
            ' Next consumption-issue number for this year and noe_frosh 7, shared by every
            ' shortage row; 1 when none exists.
            Dim shamareh_factor = tak_Data("select isnull((select max(frosh_shomareh_factor) from frosh where bayegani ='" & sal_mali & "' and noe_frosh  =7),0)+1")
            Dim tarikh_factor = tarikh_roz_sal()
            Dim factor_dar_daste_bargashati As Boolean
            factor_dar_daste_bargashati = False
            If shamare_fact_user_raw > 1 Then factor_dar_daste_bargashati = True
            Dim nezarat = ""
            Dim jamm_etebari_factor_raw As Double = 0
            Dim arzesh_afzoudeh_raw As Double = 0
            Dim moadel_user_raw As Double = 0

            Dim mahsoul_kar_shodeh_raw As Double = 0
            Dim mablagh_user_raw As Double = 0
            Dim shomaresh_tedad_raw As String = "0"
            Dim shoareh_kol_raw As String = "0"
            Dim shomareh_pardakht_raw As Integer = 0
            Try
                ' Mirror of the surplus query: rows below balance, quantity balance minus count,
                ' priced by ril or 1000. Count 0, balance 40, ril 250 give tedad 40 and arzesh_kol
                ' 10000, which is how uncounted items land here.
                Dim query = ("select isnull(mandeh_tedad,0)-isnull(shomaresh_tedad,0)   as tedad ,(isnull(mandeh_tedad,0)-isnull(shomaresh_tedad,0))*case when isnull(ril,0)=0 then 1000 else ril end as arzesh_kol,kod_kala,kod_anbar  from _anbar_gardani where shomaresh_tedad <mandeh_tedad ")
                Dim rows As List(Of DataRow) = databasetable(query).Select.ToList
                ' No shortage rows: the method leaves without a message.
                If rows.Count = 0 Then Exit Sub
                For Each row As DataRow In rows
                    tedad_kharid_raw = row.ItemArray(0).ToString
                    arzesh_kol_raw = row.ItemArray(1).ToString
                    kod_kala_raw = row.ItemArray(2).ToString
                    kod_anbar_raw = row.ItemArray(3).ToString
                    hasel_fact_html = mavad_masrafi_insert(noe_frosh, tarikh_factor, noe_faktor.ToString,
                                                           shamareh_factor, "", "0", "0", id_user_virayesh, id_user_barnameh, id_user_sodor,
                                                           "", matn_sharh, kod_anbar_raw.ToString, kod_kala_raw, sharh_factor, arzesh_afzoudeh_raw.ToString, tedad_kharid_raw.ToString, jamm_etebari_factor_raw.ToString,
                                                           moadel_user_raw.ToString, mahsoul_kar_shodeh_raw.ToString, mablagh_user_raw.ToString, "0", arzesh_kol_raw.ToString, "0", factor_dar_daste_bargashati.ToString, "0", "25")
                    ' A failed insert stops the loop and, through Exit Sub, also skips the cleanup
                    ' and the success message below.
                    If hasel_fact_html = False Then payam_msgbox("ثبت کسورات انبارگردانی انجام نشد") : Exit Sub
                Next
            Catch ex As Exception
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
                Exit Sub
            End Try
            ' Every insert has succeeded here, so automatic document rows of type 2 or 88 of
            ' this issue (year, date and number) are deleted.
            If hasel_fact_html = True Then
                ' The number is placed unquoted through num; an error here or below is swallowed
                ' by the outer catch without any message.
                sqlExecute("delete hesab_asnad_auto where bayegani='" & sal_mali & "' and  tarikh_factor ='" & tarikh_factor & "'  and shomareh_factor=" & num(shamareh_factor) & "  and (noe IN (2, 88)) ")
            End If
            payam_msgbox("..کسورات انبارگردانی در تاریخ " & tarikh_factor & " طی شماره " & shamareh_factor & " در حواله انبار مصرفی صادر گردید")
        Catch ex As Exception

        End Try
    End Sub

End Class
