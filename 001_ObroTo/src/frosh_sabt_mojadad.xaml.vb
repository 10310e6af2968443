' A page lists the rows that dbo.frosh_sabt_mojadad returns for the fiscal year in sal_mali and
' lets users whose noe_user is 1 or lower post them again. Both post buttons follow the same
' sequence: run ghimat_tamam_shodeh_update for one or more invoice ids, then call
' sanad_rozaneh_frosh, then run asnad_shomareh_sanad_update 1, then reload the grid.
' Double-clicking a row copies its invoice number and date into shared globals.
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Editors
Imports POS_PC


Public Class frosh_sabt_mojadad


    Private start As Boolean = True

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "فروش"

    End Sub

    Private Sub page_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded

        Dim ww As New WaitWind
     
        ' sal_mali is inserted into the query as a quoted literal, so the grid shows only that
        ' year's rows.
        grid.ItemsSource = databasetable("select * from dbo.frosh_sabt_mojadad('" & sal_mali & "')")

        Me.start = False


    End Sub

    Private Sub sabt_faktor_jari_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles sabt_faktor_jari.Click
        Dim ww As WaitWind
        ' Only noe_user values above 1 are refused; every other value goes on to post.
        If noe_user > 1 Then
            payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Exit Sub

        End If
        Try

            ww = New WaitWind

            ' With no current row, reading id throws and the Catch ends the handler with the
            ' error message.
            sqlExecute("exec ghimat_tamam_shodeh_update " & DirectCast(grid.CurrentItem, DataRowView).Item("id"))


            ' This call and the renumbering procedure run only after the price update has
            ' succeeded, because any exception jumps straight to the Catch.
            sanad_rozaneh_frosh()

            sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
         
            grid.ItemsSource = databasetable("select * from dbo.frosh_sabt_mojadad('" & sal_mali & "')")
            ' The same function is queried again after posting, and any row it still returns means
            ' those invoices were not posted.
            If tak_Data(" select count(*) from   dbo.frosh_sabt_mojadad('" & sal_mali & "') ") > 0 Then

                msgbox1("فاکتور های ثبت نشده در این جدول  به دلیل عدم ثبت  فاکتور خرید فعلا ثبت نگردید . پس از ثبت خرید مجددا این برنامه را  اجرا کنید", "", 1)
            End If

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub sabt_kol_factor_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles sabt_kol_factor.Click
        Dim ww As WaitWind
        If noe_user > 1 Then
            payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Exit Sub

        End If
        Try

            ww = New WaitWind
            Dim aj As Integer = view.FocusedRowHandle
            ' Runs from the focused row to the last data row in grid order, so invoices above the
            ' selection are skipped. The upper bound is read once, before the loop starts.
            For aj = aj To grid.DataController.VisibleListSourceRowCount - 1

                ' Row handles are used in order, so with the focus on row 3 of 6 rows, the ids at
                ' rows 3, 4 and 5 are updated.
                sqlExecute("exec ghimat_tamam_shodeh_update " & grid.GetCellValue(aj, "id").ToString)

                view.MoveFocusedRow(aj + 1)
            Next


            sanad_rozaneh_frosh()

            sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
            grid.ItemsSource = databasetable("select * from dbo.frosh_sabt_mojadad('" & sal_mali & "')")
            If tak_Data(" select count(*) from   dbo.frosh_sabt_mojadad('" & sal_mali & "') ") > 0 Then
                msgbox1("فاکتور های ثبت نشده در این جدول  به دلیل عدم ثبت  فاکتور خرید فعلا ثبت نگردید . پس از ثبت خرید مجددا این برنامه را  اجرا کنید", "", 1)

            End If

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub sabt_mojaad_kol_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles sabt_mojaad_kol.Click
        If noe_user > 1 Then
            payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Exit Sub

        End If

        ' This handler does not reload the grid, so the rows stay as they were until the page
        ' loads again.
        sabt_mojadad_gh_t_sh_frosh_ba_kharid_jadid_va_update_sanad()

    End Sub

    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try


            ' If there is no current row, the cast fails and the Catch exits quietly, leaving both
            ' globals unchanged.
            shomareh_factor_frosh = DirectCast(grid.CurrentItem, DataRowView).Item("frosh_shomareh_factor").ToString
            tarikh_factor_frosh = DirectCast(grid.CurrentItem, DataRowView).Item("tarikh_frosh").ToString
            wind_nemoneh_box.Text = "فروش"

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

End Class
