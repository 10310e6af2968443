Imports DevExpress.Xpf.Grid.TableView
Imports DevExpress.Xpf.Grid
Imports System.Windows.Input
Imports DevExpress.Xpf.Controls
Imports System.Windows.Controls
Imports DevExpress.Printing.Core
Imports DevExpress.Xpf.Core
Imports DevExpress.XtraPrinting
''' <summary>
''' Shows the rows returned by dbo.sorat_motalebat_shenavar_aghsat(0) in a grid. It lets the user
''' delete a row from hesab_aghsati, or record a receipt in daryaft for the focused row and then
''' remove that row.
''' </summary>
Public Class sorat_motalebat_shenavar
    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Hands the grid, this control's Uid and a fixed title to model_print_grid.printgrid.
        model_print_grid.printgrid(grid, Me.Uid, "صورت مطالبات شناور  ( اقساط مشتریان )")
    End Sub
    ''' <summary>
    ''' One handler serves both the image click and a double click on the grid. It copies the
    ''' focused row's name column into the shared name_hesab_daftar. If no row is focused the cast
    ''' throws, the Catch ignores it and the old value stays. The box text is set either way.
    ''' </summary>
    Private Sub image_ashkhas_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ashkhas.MouseDown, grid.MouseDoubleClick
        Try
            name_hesab_daftar = CType(CType(grid.CurrentItem, System.Data.DataRowView)!name, String)
        Catch ex As Exception

        End Try
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub
    Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
        ' Runs the same query as the Loaded handler and rebinds the grid to it.
        grid.ItemsSource = databasetable(" select * from dbo.sorat_motalebat_shenavar_aghsat(0)")
    End Sub

    Private Sub button_hazf_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles button_hazf.Click
        ' Without a focused row there is no id to delete, so nothing happens.
        If grid.CurrentItem Is Nothing Then Exit Sub
        ' Deletes the database row by id first, then removes the grid row, so the grid matches
        ' without a reload.
        sqlExecute("delete hesab_aghsati where id='" & CType(grid.CurrentItem, System.Data.DataRowView)!id & "' ")
        If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
    End Sub
    ''' <summary>
    ''' Uid is set here because image_excel passes it to printgrid. The host window ww is created by
    ''' the field initializer before this body runs, so it can receive this control.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Uid = "صورتحساب اشخاص"
        ww.user_control = Me
    End Sub
    ''' <summary>
    ''' The window that hosts this control; Escape closes it.
    ''' </summary>
    Private ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' Receipt number reused across clicks. An empty value means the next receipt fetches a fresh
    ''' number from daryaft.
    ''' </summary>
    Dim shomareh_ghabz_daryaft As String = ""
    ''' <summary>
    ''' Counts receipts since the number was last cleared; reaching 7 clears both fields.
    ''' </summary>
    Dim tedad_ghabz_daryaft As Integer = 0
    Private Sub sorat_motalebat_shenavar_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' The first combo entry is a fixed row with id 0, followed by the tafzil_hesab rows where
        ' tepe = 1. button_daryaft_Click branches on index 0 versus any later index.
        combo_daryaft.ItemsSource = databasetable("select 'دریافت نقدی توسط صندوق' as name,0 as id  union all " &
                  "SELECT name,id  " &
            "FROM tafzil_hesab  where tepe =1").DefaultView
        ' Only noe_hesabdari = 0 makes button_tala visible; otherwise it keeps its XAML
        ' visibility.
        If noe_hesabdari = 0 Then button_tala.Visibility = Visibility.Visible
        ' Rows whose ril is 0 are purged from hesab_aghsati before the grid is filled.
        sqlExecute("delete hesab_aghsati where ril=0")
        grid.ItemsSource = databasetable(" select * from dbo.sorat_motalebat_shenavar_aghsat(0)")
    End Sub
    Private Sub sorat_motalebat_shenavar_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.PreviewKeyDown
        ' The Delete key does the same as button_hazf: database row first, then grid row.
        If e.Key = Key.Delete AndAlso grid.CurrentItem IsNot Nothing Then
            sqlExecute("delete hesab_aghsati where id='" & CType(grid.CurrentItem, System.Data.DataRowView)!id & "'")
            If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
        End If
        If e.Key = Key.Escape Then
            ww.Close()
        End If
    End Sub
    Private Sub namayesh_motalebat_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_motalebat.MouseDown

        Dim x As String = payam_kod_bedehkaran_ril(0)
    End Sub
    Private Sub button_tala_Click(sender As Object, e As System.EventArgs) Handles button_tala.Click
        Dim xx As New sorat_motalebat_shenavar_tala

    End Sub
    Private Sub button_daryaft_Click(sender As Object, e As RoutedEventArgs) Handles button_daryaft.Click
        ' Any other button content makes the click do nothing.
        If button_daryaft.Content = "دریافت شد" Then
            Try
                ' A zero amount stops here, as does a failed permission check for tarikh_roz. If
                ' no row is focused, the Catch lets execution continue, and the later cast on the
                ' current item fails inside the outer Try.
                If CType(grid.CurrentItem, System.Data.DataRowView)!ril = 0 Then Exit Sub
                If (dasrasi_user.dasrasi_sabt_save("دریافت ها", tarikh_roz) = False) Then
                    payam_msgbox("امکان دریافت در این تاریخ برای شما تعریف نشده")
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
            If combo_daryaft.SelectedIndex < 0 Then
                payam_msgbox("نحوه دریافت را انتخاب کنید")
                Exit Sub
            End If
            Try
                Dim tarikh_daryaft As String = tarikh_roz
                ' A String holding "1"; it feeds the description texts and converts to the Integer
                ' sharh_daryaft_daryaft.
                Dim shomareh_daraft As String = 1
                Dim kodharidar = CType(grid.CurrentItem, System.Data.DataRowView)!kod_kharidar
                Dim ril As Double = CType(grid.CurrentItem, System.Data.DataRowView)!ril
                ' Worked trace: click 1 sets the counter to 1 and fetches number N. Clicks 2 to 6
                ' reuse N. Click 7 resets the counter and fetches a new number. So the first
                ' number covers six receipts and each later number covers seven.
                tedad_ghabz_daryaft += 1

                If tedad_ghabz_daryaft = 7 Then
                    shomareh_ghabz_daryaft = ""
                    tedad_ghabz_daryaft = 0
                End If
                Try
                    ' The next number is the largest shomareh_ghabz_daryaft for the fiscal year
                    ' sal_mali plus one, or 1 when the year has none. The Catch runs the same
                    ' query again.
                    If shomareh_ghabz_daryaft.ToString = "" Then shomareh_ghabz_daryaft = tak_Data("select isnull(max(shomareh_ghabz_daryaft),0)+1 from daryaft where bayegani='" & sal_mali & "'")
                Catch ex As Exception
                    shomareh_ghabz_daryaft = tak_Data("select isnull(max(shomareh_ghabz_daryaft),0)+1 from daryaft where bayegani='" & sal_mali & "'")
                End Try

                Dim tarikh As String = tarikh_daryaft

                If tarikh <> tarikh_roz Then

                    tarikh = inputbox_payam("تاریخ دریافت را مشخص کنید", "تاریخ دریافت", tarikh_roz)
                End If
                ' The date is validated before anything is written.
                If ok_tarikh(tarikh) = False Then
                    payam_msgbox("تاریخ صحیح نمی باشد")
                    Exit Sub
                End If
                ' Copies the receipt number into the shared shomareh_factor_daryaft.
                shomareh_factor_daryaft = shomareh_ghabz_daryaft
                Dim noe_dastgah_tafzil_daryaft As Integer = 0
                Dim kod_daryaft_daryaft As String = ""
                Dim sharh_daryaft_daryaft As Integer = 0
                Dim sharh_daryaft As String = ""
                Dim shomareh_hesab As String = ""
                Dim kind_pardakht_i As String = ""
                Dim shomare_cheque_i As String = ""
                Dim kind_pardakht_daryaft_i As String = ""
                Dim shom_hesab_ As String = ""
                Dim tarikh_vosol_cheque_i As String = ""
                Dim karmozd_bank_ As Double = 0
                Dim shabacheh_bank_pardakht_konandeh As String = ""
                ' Index 0 records type 1, with the current user's id as shom_hesab_. Index above 0
                ' records type 2, with the selected tafzil_hesab id and the combo text, cut to 30
                ' characters by Left.
                If combo_daryaft.SelectedIndex = 0 Then
                    noe_dastgah_tafzil_daryaft = 1
                    kod_daryaft_daryaft = tarikh_daryaft
                    sharh_daryaft_daryaft = shomareh_daraft
                    shomareh_hesab = kodharidar
                    sharh_daryaft = "* دریافت وجه نقد بابت فاکتور فروش " & shomareh_daraft & " تاریخ " & tarikh_daryaft & " توسط " & name_user
                    kind_pardakht_i = ""
                    shomare_cheque_i = ""
                    tarikh_vosol_cheque_i = tarikh_daryaft
                    shom_hesab_ = Convert.ToString(id_user)
                    Try
                        kind_pardakht_daryaft_i = Left(kind_pardakht_daryaft_i, 30)
                        ' A False result is turned into an exception, so both kinds of failure
                        ' show a message and exit before sabt_daryaft runs.
                        Dim x As Boolean = StoredProcedures.daryaft_insert(CInt(shomareh_ghabz_daryaft), tarikh, shomareh_hesab, noe_dastgah_tafzil_daryaft, kod_daryaft_daryaft, sharh_daryaft_daryaft, sharh_daryaft, 0, ril, karmozd_bank_, kind_pardakht_i, shomare_cheque_i, tarikh_vosol_cheque_i, kind_pardakht_daryaft_i, shom_hesab_, "", "0")
                        If Not x Then Throw New Exception("دریافت ثبت نشد")
                    Catch ex As Exception
                        payam_msgbox(ex.Message)
                        Exit Sub
                    End Try
                    karmozd_bank_ = 0
                End If
                If combo_daryaft.SelectedIndex > 0 Then
                    noe_dastgah_tafzil_daryaft = 2
                    kod_daryaft_daryaft = tarikh_daryaft
                    sharh_daryaft_daryaft = shomareh_daraft

                    shomareh_hesab = kodharidar
                    sharh_daryaft = "* واریز وجه فاکتور فروش " & shomareh_daraft & " به بانک " & combo_daryaft.Text
                    kind_pardakht_daryaft_i = combo_daryaft.Text
                    kind_pardakht_i = ""
                    shomare_cheque_i = ""
                    tarikh_vosol_cheque_i = tarikh_daryaft
                    shom_hesab_ = combo_daryaft.SelectedValue
                    Try
                        kind_pardakht_daryaft_i = Left(kind_pardakht_daryaft_i, 30)
                        Dim x As Boolean = StoredProcedures.daryaft_insert(CInt(shomareh_ghabz_daryaft), tarikh, shomareh_hesab, noe_dastgah_tafzil_daryaft, kod_daryaft_daryaft, sharh_daryaft_daryaft, sharh_daryaft, 0, ril, karmozd_bank_, kind_pardakht_i, shomare_cheque_i, tarikh_vosol_cheque_i, kind_pardakht_daryaft_i, shom_hesab_, "", "0")
                        If Not x Then Throw New Exception("دریافت ثبت نشد")
                    Catch ex As Exception
                        payam_msgbox(ex.Message)
                        Exit Sub
                    End Try
                    karmozd_bank_ = 0
                End If
                ' Reached only after a successful insert, and called with the same date that was
                ' stored.
                sabt_daryaft(tarikh)
            Catch ex As Exception
            End Try


        End If
    End Sub
    Private Sub sabt_daryaft(_tarikh As String)

        Dim line_number As String = 1
        Try
            ' Marks every daryaft row with this number and date as registered. Because a number is
            ' shared by several receipts, earlier rows of the same batch are included.
            Dim sql As String = "update  daryaft  set sabt ='True' where  tarikh_ghabz_daryaft ='" & _tarikh & "' and   shomareh_ghabz_daryaft = " & shomareh_ghabz_daryaft
            sqlExecute(sql)

            ' Reloads those rows and passes each row's first column to update_asnad_daryaft.
            ' akharin is 1 only for the last row, so three rows give the flags 0, 0, 1.
            Dim m As List(Of System.Data.DataRow) = databasetable("select * from   daryaft  where  tarikh_ghabz_daryaft ='" & _tarikh & "' and   shomareh_ghabz_daryaft = " & shomareh_ghabz_daryaft).Select().ToList()
            Dim i As Integer = 0
            Dim akharin As Integer
            For Each x As System.Data.DataRow In m
                If i = m.Count - 1 Then
                    akharin = 1
                Else
                    akharin = 0
                End If
                sql = "exec dbo.update_asnad_daryaft 2," & x.ItemArray(0).ToString & "," & akharin
                sqlExecute(sql)

                i += 1
            Next

            payam_msgbox("دریافت طی قبض شماره " & shomareh_ghabz_daryaft & "در تاریخ  " & _tarikh & "  ثبت شد")
            ' After the confirmation, the paid row is removed from hesab_aghsati and from the
            ' grid, the same way button_hazf removes it.
            sqlExecute("delete hesab_aghsati where id='" & CType(grid.CurrentItem, System.Data.DataRowView)!id & "' ")
            If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
        Catch ex As Exception

        End Try
    End Sub
End Class
