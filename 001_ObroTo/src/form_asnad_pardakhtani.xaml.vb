' A WPF user control that lists payable cheques and passed cheques in a DevExpress grid, and lets
' the user mark a cheque as passed, mark it as returned, or move a passed cheque back to the
' payable list. The field noe selects which list is shown, and both combo_noe and the noe_asnad
' label change it. Each status change first checks the user's permission with dasrasi_sabt_eslah,
' keyed by Me.Uid. It then updates the pardakht row by id through tak_Data, and only if that
' succeeds does it run a stored procedure through sqlExecute and reload the grid for the current
' list.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class form_asnad_pardakhtani
    Inherits System.Windows.Controls.UserControl
    ''' <summary>
    ''' Selects the list: 0 loads dbo.asnad_pardakhtani() and 1 loads
    ''' dbo.asnad_pardakhtani_pass_shodeh(). Every reload branches on these two values only, so any
    ''' other value leaves the grid unchanged.
    ''' </summary>
    Dim noe As Integer

    Sub New()

        ' این فراخوانی برای طراح لازم است.
        InitializeComponent()
        ' Uid serves as the form key, passed to dasrasi_sabt_eslah for permission checks and to
        ' printgrid for the export.
        Me.Uid = "چکهای پرداختنی"

    End Sub

    Private Sub page_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        grid.Focus()
        ' The payable list is loaded here regardless of noe. noe is still 0 at load, so the
        ' visibility block below sets up the controls for that list.
        grid.ItemsSource = databasetable("select * from dbo.asnad_pardakhtani()")
        tarikh_pass.Text = tarikh_roz_sal()
        If noe = 0 Then
            tarikh_pass.Visibility = Windows.Visibility.Visible
            label_tarikh_pass.Visibility = Windows.Visibility.Visible
            button_bargasht_be_pardakhtani.Visibility = Windows.Visibility.Collapsed

        End If

    End Sub

    Private Sub Image_MouseDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        'افکت تصویر مربوط به مبدل برابر هیچ  می شود و تصویر به حالت اولیه در می آید
        CType(e.Source, System.Windows.Controls.Image).Effect = Nothing
    End Sub

    Private Sub Button_sabt_2(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Try
            ' Permission is checked against the selected row's stored pass date. If no row is
            ' current, reading CurrentItem throws and the handler exits without a message.
            If dasrasi_sabt_eslah(Me.Uid, grid.CurrentItem("tarikh_pass_chek").ToString, Module_dadeha.id_user) = False Then
                msgbox1("امکان انتقال برای شما تعریف نشده", "", 1)
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' A row whose stored pass date holds the "چک روز" marker is refused with a message instead
        ' of being moved.
        If grid.CurrentItem("tarikh_pass_chek").ToString = "چک روز" Then
            payam_msgbox("این چک در سررسید پرداخت شده و جزء چکهای پرداختنی نمی باشد . برگشت آن از قسمت پرداختها و حذف سند پرداختی امکان پذیر است ")

        Else

            ' Only a Yes answer continues; any other result leaves the row untouched.
            If msgbox_hazf("آیا مایلید چک فوق  به چکهای پرداختنی منتقل گردد ؟", 4, "اصلاح وضعیت چک") = MessageBoxResult.Yes Then
            Else
                Exit Sub
            End If

            Dim kodd As Integer
            If noe = 0 Then kodd = grid.CurrentItem("id")
            If noe = 1 Then kodd = grid.CurrentItem("id")
            Dim sqll As String

            ' The update and the procedure share one Try, so if the update throws the procedure is
            ' skipped, and the error is shown. The update runs through tak_Data, which passes the
            ' error on; sqlExecute would swallow it.
            sqll = "update pardakht set tarikh_pass_chek= ''  where id = " & kodd
            Try
                tak_Data(sqll)

                sqll = "exec dbo.update_asnad_pardakhtani_pass_shodeh 3," & kodd
                sqlExecute(sqll)
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try

            ' The grid is reloaded whether or not the update above failed, so it always shows the
            ' database state after the attempt.
            If noe = 0 Then grid.ItemsSource = databasetable("select * from dbo.asnad_pardakhtani()")
            If noe = 1 Then grid.ItemsSource = databasetable("select * from dbo.asnad_pardakhtani_pass_shodeh()")

        End If
    End Sub

    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            If noe = 0 Or noe = 1 Then
                ' Both values go into shared variables before wind_nemoneh_box.Text is set. An
                ' exception, such as having no current row, is swallowed, and it can leave the
                ' first variable set without the second.
                shomareh_factor_pardakht = grid.CurrentItem("shomareh").ToString
                tarikh_factor_pardakht = grid.CurrentItem("tarikh").ToString

                wind_nemoneh_box.Text = "پرداخت ها"

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try

            ' The date box follows the selected row's stored pass date, so the pass and return
            ' buttons default to that date.
            If noe = 0 Then tarikh_pass.Text = grid.CurrentItem("tarikh_pass_chek").ToString
            If noe = 1 Then tarikh_pass.Text = grid.CurrentItem("tarikh_pass_chek").ToString


        Catch ex As Exception

        End Try

        ' An empty or missing date falls back to today's date from tarikh_roz_sal, so the box is
        ' never left blank for the actions that read it.
        If tarikh_pass.Text = Nothing Or tarikh_pass.Text = "" Then
            tarikh_pass.Text = tarikh_roz_sal()
        End If
    End Sub

    Private Sub button_noe_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles noe_asnad.MouseDown
        Try
            ' This cycles 0 to 1 and back to 0. Setting SelectedIndex raises
            ' combo_noe_SelectionChanged, which does the relabelling and reloading.
            noe = noe + 1
            If noe > 1 Then noe = 0
            combo_noe.SelectedIndex = noe

        Catch ex As Exception

        End Try

    End Sub

    Private Sub combo_noe_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles combo_noe.SelectionChanged
        ' If SelectedIndex is -1, neither branch below runs and the grid keeps its previous rows.
        noe = combo_noe.SelectedIndex

        Try
            If noe = 0 Then
                noe_asnad.Text = "چکهای پرداختنی"
                seton_sharh.Header = "شرح چکهای  پرداختنی "
            End If
            If noe = 1 Then
                noe_asnad.Text = "چکهای پاس شده"
                seton_sharh.Header = "شرح چکهای  پاس شده"

            End If
            If noe = 0 Then grid.ItemsSource = databasetable("select * from dbo.asnad_pardakhtani()")
            If noe = 1 Then grid.ItemsSource = databasetable("select * from dbo.asnad_pardakhtani_pass_shodeh()")

            If noe = 0 Then
                tarikh_pass.Visibility = Windows.Visibility.Visible
                label_tarikh_pass.Visibility = Windows.Visibility.Visible
                button_bargasht_be_pardakhtani.Visibility = Windows.Visibility.Collapsed
                pas_shodeh.Visibility = Windows.Visibility.Visible
                bargash_shodeh.Visibility = Windows.Visibility.Visible

            End If
            ' In the passed list the date box and the pass button are hidden, the return button is
            ' collapsed, and only button_bargasht_be_pardakhtani is offered.
            If noe = 1 Then
                tarikh_pass.Visibility = Windows.Visibility.Hidden
                label_tarikh_pass.Visibility = Windows.Visibility.Hidden
                button_bargasht_be_pardakhtani.Visibility = Windows.Visibility.Visible
                pas_shodeh.Visibility = Windows.Visibility.Hidden
                bargash_shodeh.Visibility = Windows.Visibility.Collapsed

            End If


        Catch ex As Exception

        End Try

    End Sub

    Private Sub image_refresh_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        If noe = 0 Then grid.ItemsSource = databasetable("select * from dbo.asnad_pardakhtani()")
        If noe = 1 Then grid.ItemsSource = databasetable("select * from dbo.asnad_pardakhtani_pass_shodeh()")

    End Sub

    Private Sub bargash_shodeh_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bargash_shodeh.Click
        Try


            ' Any exception in these two checks is swallowed, and execution continues to the
            ' update below.
            If dasrasi_sabt_eslah(Me.Uid, tarikh_pass.Text, Module_dadeha.id_user) = False Then
                msgbox1("امکان انتقال برای شما تعریف نشده", "", 1)
                Exit Sub
            End If
            ' Rows with receiver code "999999" are refused, with a message saying the cheque
            ' belongs to the opening period.
            If grid.CurrentItem("kod_daryaft_konandeh").ToString = "999999" Then
                payam_msgbox("این چک مربوط به اول دوره است و قابل برگشت نمی باشد . در صورت برگشت بایستی در اول دوره حذف شود و به حساب بستانکار شخص دریافت کننده منظور شود")
                Exit Sub


            End If
        Catch ex As Exception

        End Try

        Try
            Dim kodd As Integer
            If tarikh_pass.Text = Nothing Then tarikh_pass.Text = ""

            Dim tarikh As String
            tarikh = tarikh_pass.Text

            Dim fix As String
            Dim fix_mablagh As Integer = 0

            If noe = 0 Then

                ' In the payable list the date must lie between shoroe_sal and payan_sal as judged
                ' by kontrol_tarikh_salmali; otherwise focus returns to the box and nothing is
                ' written.
                If kontrol_tarikh_salmali(tarikh_pass.Text) = False Then
                    msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                    tarikh_pass.Focus()

                    Exit Sub
                Else



                End If
                kodd = grid.CurrentItem("id")
                fix = ""

            End If
            If noe = 1 Then kodd = grid.CurrentItem("id")

            Dim sqll As String

            ' This writes the chosen date as the pass date and prefixes the row's sharh with
            ' "برگشت ". Single quotes in the date are doubled so that, for example, 1402/05/10
            ' passes unchanged and a stray ' becomes ''.
            sqll = "update pardakht set tarikh_pass_chek= '" & tarikh.Replace("'", "''") & "',sharh='برگشت '+sharh   where id = " & kodd
            Try

                tak_Data(sqll)
            Catch ex As Exception
                payam_msgbox(ex.Message)
                ' If the update fails, the message is shown and the procedure below is not run, so
                ' the two steps never split with only the second applied.
                Exit Sub
            End Try

            If noe = 0 Then
                'موقعی که از اسناد دریافتنی به اسناد پرداختنی برگشت داده میشود باید چک از اسناد دریافتنی هم به پرداختنی برگشت داده شود تا فاکتور بی نقص باشد
                sqll = "exec dbo.update_asnad_pardakhtani_bargashti " & kodd
                ' The procedure runs only in the payable list, because the return button is
                ' collapsed in the passed list.
                sqlExecute(sqll)

            End If




            If noe = 0 Then grid.ItemsSource = databasetable("select * from dbo.asnad_pardakhtani()")
            If noe = 1 Then grid.ItemsSource = databasetable("select * from dbo.asnad_pardakhtani_pass_shodeh()")

        Catch ex As Exception

        End Try

    End Sub

    Private Sub pas_shodeh_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles pas_shodeh.Click
        ' Unlike the return handler, this permission check sits outside any Try, so an exception
        ' from it is not caught here.
        If dasrasi_sabt_eslah(Me.Uid, tarikh_pass.Text, Module_dadeha.id_user) = False Then
            msgbox1("امکان انتقال برای شما تعریف نشده", "", 1)
            Exit Sub
        End If
        Try


            If tarikh_pass.Text = Nothing Then tarikh_pass.Text = ""
            Dim tarikh As String
            tarikh = tarikh_pass.Text
            Dim fix As String
            Dim fix_mablagh As Integer = 0
            Dim kodd As Integer
            If noe = 0 Then
                If kontrol_tarikh_salmali(tarikh_pass.Text) = False Then
                    msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                    tarikh_pass.Focus()

                    Exit Sub
                Else



                End If
                kodd = grid.CurrentItem("id")
                fix = ""

            End If
            If noe = 1 Then kodd = grid.CurrentItem("id")

            Dim sqll As String

            ' The pass action only sets the pass date; sharh is left unchanged.
            sqll = "update pardakht set tarikh_pass_chek= '" & tarikh.Replace("'", "''") & "'   where id = " & kodd
            Try

                tak_Data(sqll)
            Catch ex As Exception
                payam_msgbox(ex.Message)
                Exit Sub
            End Try


            If noe = 0 Then
                ' The procedure is given argument 2 here, while Button_sabt_2 gives argument 3 for
                ' the reverse move.
                sqll = "exec dbo.update_asnad_pardakhtani_pass_shodeh 2," & kodd
                sqlExecute(sqll)
            End If


            If noe = 0 Then grid.ItemsSource = databasetable("select * from dbo.asnad_pardakhtani()")
            If noe = 1 Then grid.ItemsSource = databasetable("select * from dbo.asnad_pardakhtani_pass_shodeh()")

        Catch ex As Exception

        End Try


    End Sub

    Private Sub namayesh_kol_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_kol.MouseDown
        Dim form_asnad_pardakhtani_kol1 As form_asnad_pardakhtani_kol = New form_asnad_pardakhtani_kol
    End Sub

    Private Sub image_excel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' The export receives the grid, the form key, and the combo's current text, which names
        ' the list being shown.
        printgrid(grid, Me.Uid, combo_noe.Text)
    End Sub
End Class
