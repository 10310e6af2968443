' Shows one fiscal year's accounting entries from hesab_asnad_auto in a grid, filtered by the
' month chosen in combo_mah, in one of three layouts chosen by noe. The layouts are the raw
' journal, totals per date, voucher and four-character kol code, and totals per date and kol code.
' namayesh builds and runs the query for the current noe and month, and the month change, the
' title click and the edit actions all end by calling it. Editing and rounding share ok_ramz, so
' the password is asked at most once per window.
Imports System.Data
Imports DevExpress.Xpf.Grid


Partial Public Class daraei_daftar_roznameh
    ''' <summary>
    ''' Set after the first correct password and never cleared, so later edits and rounding in this
    ''' window skip the prompt.
    ''' </summary>
    Dim ok_ramz As Boolean
    ''' <summary>
    ''' Takes 0, 1 or 2; text_titr_MouseDown wraps it back to 0 after 2.
    ''' </summary>
    Dim noe As Integer = 0 ' روزنامه یا دفترکل
    Public Sub New()
        InitializeComponent()
        Me.Uid = "سند حسابداری"
    End Sub

    Private Sub daraei_daftar_roznameh_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Builds the month list inline. Ids '01' to '12' are months, and '13' stands for the whole
        ' year, which namayesh treats as having no month filter.
        Dim strsqlN As String = " select * from (" _
               & "  select '01' as id ,'فروردین' as name" _
         & " union select '02' as id ,'اردیبهشت' as name " _
         & " union  select '03' as id ,'خرداد' as name" _
               & " union select '04' as id ,'تیر' as name " _
         & " union  select '05' as id ,'مرداد' as name" _
               & " union select '06' as id ,'شهریور' as name " _
         & " union  select '07' as id ,'مهر' as name" _
                & " union select '08' as id ,'آبان' as name " _
         & " union  select '09' as id ,'آذر' as name" _
                & " union select '10' as id ,'دی' as name " _
         & " union  select '11' as id ,'بهمن' as name" _
                & " union select '12' as id ,'اسفند' " _
         & " union  select '13' as id ,'کل سال' as name " _
                & " ) as noe"

        Dim dt As DataTable = databasetable(strsqlN)
        combo_mah.ItemsSource = dt
        ' Takes characters 6 and 7 of the date, so a date written as 1402/05/17 preselects '05'.
        ' This relies on the same yyyy/mm/dd layout that the month filter in namayesh assumes.
        combo_mah.EditValue = Mid(Module_dadeha.tarikh_roz, 6, 2)

    End Sub
 
    
    Private Sub combo_mah_SelectedIndexChanged(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles combo_mah.SelectedIndexChanged
        Call namayesh()
    End Sub
    ''' <summary>
    ''' Chooses the title, the header and width of the kod_moein column, and the query from noe,
    ''' then binds the result to the grid. In the two ledger layouts, kod holds the account title
    ''' instead of the code, so the same column serves all three layouts.
    ''' </summary>
    Private Sub namayesh()

        If noe = 0 Then
            Me.text_titr.Text = "دفتر روزنامه"
            Me.kod_moein.Header = "کد معین"
            Me.kod_moein.Width = 100

            Dim strsql As String
            ' '13' drops the month condition. Otherwise left(right(tarikh,5),2) extracts the
            ' month, e.g. '1402/05/17' gives '05/17' and then '05'.
            If combo_mah.EditValue.ToString = "13" Then
                strsql = "SELECT id, tarikh,  shomareh_update as shomareh, moi_id as kod,left(moi_id,4) as kod_kol,  sharh, debit, credit FROM hesab_asnad_auto  WHERE   " _
                            & " bayegani='" & sal_mali & "' " _
                            & " ORDER BY tarikh,shomareh_update , debit DESC, credit DESC "
            Else
                strsql = "SELECT id, tarikh,  shomareh_update as shomareh, moi_id as kod,left(moi_id,4) as kod_kol,  sharh, debit, credit FROM hesab_asnad_auto  WHERE   " _
                             & " bayegani='" & sal_mali & "' and   " _
                            & " left(right(tarikh,5),2)='" & combo_mah.EditValue.ToString & "'" _
                            & " ORDER BY tarikh,shomareh_update , debit DESC, credit DESC "
            End If


            ' On failure the grid is emptied rather than left showing rows from the previous month
            ' or layout.
            Try
                grid.ItemsSource = databasetable(strsql).DefaultView

            Catch ex As Exception
                grid.ItemsSource = Nothing
                payam_msgbox(ex.Message)
            End Try
        End If
       
        If noe = 1 Then
            Me.text_titr.Text = "دفتر کل"
            Me.kod_moein.Header = "نام کل"
            Me.kod_moein.Width = 200

            ' One row per date, voucher number and kol code. Debit and credit are summed, id and
            ' sharh take MAX, and kol_title is joined from hesab_kol through the first four
            ' characters of moi_id.
            Dim strsql = "SELECT  MAX(dbo.hesab_asnad_auto.id) AS id, dbo.hesab_asnad_auto.tarikh," _
                        & " dbo.hesab_asnad_auto.shomareh_update AS shomareh, LEFT(dbo.hesab_asnad_auto.moi_id, 4) AS kod_kol, " _
                        & " MAX(dbo.hesab_asnad_auto.sharh) AS sharh, SUM(dbo.hesab_asnad_auto.debit) AS debit, SUM(dbo.hesab_asnad_auto.credit) AS credit," _
                        & " dbo.hesab_kol.kol_title AS kod" _
                        & " FROM  dbo.hesab_asnad_auto INNER JOIN " _
                        & " dbo.hesab_kol ON LEFT(dbo.hesab_asnad_auto.moi_id, 4) = dbo.hesab_kol.id" _
                        & " WHERE  (dbo.hesab_asnad_auto.bayegani = '" & sal_mali & "')" _
                        & " GROUP BY dbo.hesab_asnad_auto.tarikh, dbo.hesab_asnad_auto.shomareh_update, LEFT(dbo.hesab_asnad_auto.moi_id, 4), dbo.hesab_kol.kol_title" _
                        & " ORDER BY dbo.hesab_asnad_auto.tarikh, shomareh, debit DESC, credit DESC"
            If combo_mah.EditValue.ToString = "13" Then
            Else
                ' Inserts the month condition directly after the only WHERE in the query, so the
                ' year condition still applies.
                strsql = Replace(strsql, "WHERE", "WHERE  left(right(tarikh,5),2)='" & combo_mah.EditValue.ToString & "'  and  ")
            End If

            Try
                grid.ItemsSource = databasetable(strsql).DefaultView

            Catch ex As Exception
                grid.ItemsSource = Nothing
                payam_msgbox(ex.Message)
            End Try
        End If

        If noe = 2 Then
            Me.text_titr.Text = " دفتر کل روزانه"
            Me.kod_moein.Header = "نام کل"
            Me.kod_moein.Width = 200

            ' shomareh is not grouped here, so one row covers every voucher of a day for a kol
            ' code and shows the largest voucher number.
            Dim strsql = "SELECT  MAX(dbo.hesab_asnad_auto.id) AS id, dbo.hesab_asnad_auto.tarikh," _
                        & " max(dbo.hesab_asnad_auto.shomareh_update) AS shomareh, LEFT(dbo.hesab_asnad_auto.moi_id, 4) AS kod_kol, " _
                        & " MAX(dbo.hesab_asnad_auto.sharh) AS sharh, SUM(dbo.hesab_asnad_auto.debit) AS debit, SUM(dbo.hesab_asnad_auto.credit) AS credit," _
                        & " dbo.hesab_kol.kol_title AS kod" _
                        & " FROM  dbo.hesab_asnad_auto INNER JOIN " _
                        & " dbo.hesab_kol ON LEFT(dbo.hesab_asnad_auto.moi_id, 4) = dbo.hesab_kol.id" _
                        & " WHERE  (dbo.hesab_asnad_auto.bayegani = '" & sal_mali & "')" _
                        & " GROUP BY dbo.hesab_asnad_auto.tarikh,  LEFT(dbo.hesab_asnad_auto.moi_id, 4), dbo.hesab_kol.kol_title" _
                        & " ORDER BY dbo.hesab_asnad_auto.tarikh, shomareh, debit DESC, credit DESC"
            If combo_mah.EditValue.ToString = "13" Then
            Else
                strsql = Replace(strsql, "WHERE", "WHERE  left(right(tarikh,5),2)='" & combo_mah.EditValue.ToString & "'  and  ")
            End If

            Try
                grid.ItemsSource = databasetable(strsql).DefaultView

            Catch ex As Exception
                grid.ItemsSource = Nothing
                payam_msgbox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Passes the grid, a fixed title and the displayed month name to printgrid.
        Call printgrid(grid, " دفتر روزنامه در ماه  ", combo_mah.Text)
    End Sub

    Private Sub grid_MouseDoubleClick(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' Stores the clicked row's voucher number and date in shared variables. Any failure,
            ' such as no current row or a non-numeric number, is silently ignored.
            shomareh_sanad_namayesh = CInt(CType(grid.CurrentItem, DataRowView)("shomareh").ToString)
            tarikh_sanad_hesabdari = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
            wind_nemoneh_box.Text = "سند حسابداری"
        Catch ex As Exception
        End Try


    End Sub

    Private Sub eslah_sanad_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles eslah_sanad.Click
        Try
            Dim bedehkar, bestankar As Double
            Dim id_rord As String
            ' Users with noe_user above 1 cannot edit amounts.
            If noe_user > 1 Then Exit Sub

            If ok_ramz = False Then
                If inputbox_payam("رمز عبور را وارد کنید ؟ ", "ورود رمز", "") <> "PASSWORD_PLACEHOLDER" Then Exit Sub
            End If
            ok_ramz = True

            ' In the ledger views the row is a sum over several records, so only the journal view
            ' is edited.
            If noe <> 0 Then
                payam_msgbox("اصلاح مبلغ فقط در دفتر روزنامه امکان پذیر است")
                Exit Sub
            End If
            ' The row's id is what the update or delete targets, so an edit changes exactly one
            ' stored entry.
            id_rord = CType(grid.CurrentItem, DataRowView)("id").ToString
            bedehkar = CDbl(CType(grid.CurrentItem, DataRowView)("debit"))
            bestankar = CDbl(CType(grid.CurrentItem, DataRowView)("credit"))
            ' A row with a credit has its credit edited, otherwise its debit. Entering -999
            ' deletes the entry instead of saving an amount.
            If bestankar > 0 Then
                bestankar = CDbl(inputbox_payam("مبلغ مورد نظر را وارد کنید ؟ ", "اصلاح مبلغ بستانکار سند", bestankar))
                If bestankar = -999 Then
                    ' The row handle is kept so focus returns to the same position after the
                    ' deletion reloads the grid.
                    Dim aa As Integer = view.FocusedRowHandle
                    sqlexecute("delete  hesab_asnad_auto  where id='" & id_rord & "'")
                    combo_mah_SelectedIndexChanged(Nothing, Nothing)
                    view.MoveFocusedRow(aa)
                    Exit Sub
                End If
                ' Writes the new amount both to the database and to the focused grid cell, so the
                ' grid shows it without rerunning the query.
                sqlexecute("update hesab_asnad_auto set credit='" & bestankar & "' where id='" & id_rord & "'")
                grid.SetCellValue(view.FocusedRowHandle, "credit", bestankar)

            Else
                bedehkar = CDbl(inputbox_payam("مبلغ مورد نظر را وارد کنید ؟ ", "اصلاح مبلغ بدهکار سند", bedehkar))
                If bedehkar = -999 Then
                    Dim aa As Integer = view.FocusedRowHandle
                    sqlexecute("delete  hesab_asnad_auto  where id='" & id_rord & "'")
                    combo_mah_SelectedIndexChanged(Nothing, Nothing)
                    view.MoveFocusedRow(aa)
                    Exit Sub
                End If
                sqlexecute("update hesab_asnad_auto set debit='" & bedehkar & "' where id='" & id_rord & "'")
                grid.SetCellValue(view.FocusedRowHandle, "debit", bedehkar)

            End If

            ' Redraws the edited row so the new cell value is displayed.
            grid.RefreshRow(view.FocusedRowHandle)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub rond_sanad_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles rond_sanad.Click
        ' Uses the same user-level and password gate as amount editing and shares ok_ramz with it.
        If noe_user > 1 Then Exit Sub
        If ok_ramz = False Then
            If inputbox_payam("رمز عبور را وارد کنید ؟ ", "ورود رمز", "") <> "PASSWORD_PLACEHOLDER" Then Exit Sub
        End If
        ok_ramz = True
        ' convert(decimal, ...) with no scale uses scale 0 in SQL Server, so every entry of
        ' sal_mali loses its fraction, across all months and not only the one displayed.
        sqlexecute("update hesab_asnad_auto  set debit =convert(decimal,debit),credit =convert(decimal,credit)  where bayegani ='" & sal_mali & "'")
        ' Reloads the grid through namayesh so the rounded amounts appear.
        combo_mah_SelectedIndexChanged(Nothing, Nothing)
        payam_msgbox("کلیه مبالغ اسناد در سال جاری روند شد و اعشار آنها حذف شد")
    End Sub

    Private Sub text_titr_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles text_titr.MouseDown
        ' Cycles the layout 0 → 1 → 2 → 0 and reloads with the same month.
        noe = noe + 1
        If noe > 2 Then noe = 0
        Call namayesh()
    End Sub

    Private Sub but_kol_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles but_kol.Click
        ' Reuses the title-click handler, so the button and the title cycle the layout the same
        ' way.
        Call text_titr_MouseDown(Nothing, Nothing)
    End Sub
End Class
