' Shows a stock grid for each warehouse, loaded in the constructor from dbo.mojodi_anbar_tedadi
' for sal_mali, and reloaded from dbo.mohasebat_anbar_new_roz using the date in tarikh_mojodi.
' noe_form records which query last filled the grid, and grid_MouseDoubleClick reads it to pick
' the item-code column. Some handlers swap this control's Content for a child view, keeping the
' old Content in my_Content so namayesh_menu_asli can put it back when the child's image_exit is
' clicked. The report buttons take the warehouse code and group name from the focused row, ask for
' dates, and build a report object.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class form_mojodi_anabarha
    ''' <summary>
    ''' Set to False once the constructor has filled the grid; no code shown here reads it.
    ''' </summary>
    ReadOnly start As Boolean = True
    Dim my_Content As Object
    ''' <summary>
    ''' 0 while the grid holds the constructor's query. Each handler that reloads from
    ''' dbo.mohasebat_anbar_new_roz sets it to 1, and nothing sets it back to 0.
    ''' </summary>
    Dim noe_form As Integer = 0

    Public Sub New()
        InitializeComponent()
        Uid = "موجودی انبارها"
        ' The weight column is hidden only when noe_hesabdari is 1 and shown for any other value.
        If noe_hesabdari = 1 Then
            fild_vazn.Visible = False
        Else
            fild_vazn.Visible = True
        End If
        ' This line can only show fild_mojodi, never hide it, so its starting visibility comes
        ' from the XAML.
        If vahed_andazeh_giri_dovom Then
            fild_mojodi.Visible = True
        End If
        ' Only sal_mali goes into this first query; tarikh_mojodi is filled afterwards, so the
        ' first load does not use a date.
        grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.mojodi_anbar_tedadi('" & sal_mali.ToString & "') ")
        start = False
        ' The date box starts at payan_sal, so a reload run without editing it uses that date.
        tarikh_mojodi.text = payan_sal
    End Sub

    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The two-unit card button stays visible only when vahed_andazeh_giri_dovom is set.
        If Not vahed_andazeh_giri_dovom Then
            butt_kart_meghdar_tedad.Visibility = Visibility.Hidden
        End If
        grid.Focus()
    End Sub

    Private Sub Image_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        CType(e.Source, Image).Effect = Nothing
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' A double-click on the fild_mandeh_tedad column opens the opening-balance form; a
            ' double-click on any other column opens a stock card.
            If grid.CurrentColumn.Name = "fild_mandeh_tedad" Then
                Dim form_avaldoreh As New avaldoreh_ezafat_kosorat
                ' The focused row handle is kept so the callback can refocus the same row position
                ' after the grid is reloaded.
                Dim MojodiKoli = view.FocusedRowHandle
                ' On okEvent the grid is reloaded with the same query as butt_namayesh_Click, and
                ' noe_form becomes 1 so later double-clicks read full_kod.
                AddHandler form_avaldoreh.okEvent, Sub()
                                                       grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.mohasebat_anbar_new_roz('" & sal_mali.ToString & "','" & Replace(tarikh_mojodi.text, "'", "''") & "')")
                                                       noe_form = 1
                                                       view.MoveFocusedRow(MojodiKoli)
                                                       Return
                                                   End Sub
                form_avaldoreh.kodkala = grid.CurrentItem("kod_kala")
                form_avaldoreh.kodanbar = grid.CurrentItem("kod_anbar").ToString
            Else
                ' The item code sits in different columns: kod_kala after the constructor's load,
                ' and full_kod after any reload.
                If noe_form = 0 Then
                    kod_kala_kod_kart_anbar = grid.CurrentItem("kod_kala")
                    kod_anbar_kart_anbar = grid.CurrentItem("kod_anbar").ToString
                Else
                    kod_kala_kod_kart_anbar = grid.CurrentItem("full_kod")
                    kod_anbar_kart_anbar = grid.CurrentItem("kod_anbar").ToString
                End If
                ' The item code, warehouse code and date go into shared variables before the card
                ' control is constructed.
                tarikh_kart_anbar = tarikh_roz
                ' Content is saved before the swap so namayesh_menu_asli can restore it; if the
                ' access check fails, Content is left as it was.
                my_Content = Content
                ' The radio button chooses between form_kart_anbar and form_kart_anbar_riz; both
                ' are wired to return here the same way.
                If radio_button_namayesh_kart.IsChecked Then
                    Dim user_control As New form_kart_anbar
                    If Not dasrasi_user.dasrasi_user_form_loaded(user_control.Uid) Then
                        Exit Sub
                    End If
                    AddHandler user_control.image_exit.MouseDown, AddressOf namayesh_menu_asli
                    Content = user_control
                Else
                    Dim user_control As New form_kart_anbar_riz
                    If Not dasrasi_user.dasrasi_user_form_loaded(user_control.Uid) Then
                        Exit Sub
                    End If
                    AddHandler user_control.image_exit.MouseDown, AddressOf namayesh_menu_asli
                    Content = user_control
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub namayesh_menu_asli()

        Content = Nothing
        Content = my_Content
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        model_print_grid.printgrid(grid, Uid, "")
    End Sub

    Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
        ' Only users with noe_user of 2 or less may run this calculation; anyone else gets a
        ' message, and the grid and noe_form stay unchanged.
        If noe_user > 2 Then
            payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Exit Sub
        End If
        noe_form = 1
        ' The message is shown before the query is sent.
        msgbox1("لطفا لحظه ای صبر کنید تا محاسبات ریالی انبار انجام  گیرد", "", 0)
        grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.mohasebat_anbar_new_roz('" & sal_mali.ToString & "','" & Replace(tarikh_mojodi.text, "'", "''") & "')")
        ' Only this handler and butt_namayesh_Click reveal the money and profit columns and the
        ' image panel.
        fild_mandeh_ril.Visible = True
        fild_sood.Visible = True

        stack_aks.Visibility = Visibility.Visible
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        ' Only the listed count and weight columns go through format_number_ril. Any other column,
        ' mandeh_ril for example, keeps the grid's default text.
        If e.Column.FieldName = "tedad_aval" Or e.Column.FieldName = "garam_aval" Or e.Column.FieldName = "tedad_vared" Or e.Column.FieldName = "garam_vared" Or e.Column.FieldName = "tedad_sader" Or e.Column.FieldName = "garam_sader" Or e.Column.FieldName = "tedad_mandeh" Or e.Column.FieldName = "garam_mandeh" Or e.Column.FieldName = "mandeh_vazn" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub

    Private Sub button_anbargardani_Click(sender As Object, e As RoutedEventArgs) Handles button_anbargardani.Click
        If noe_user > 2 Then
            payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Exit Sub
        End If
        ' The same save-and-swap as in the double-click handler, behind the same noe_user check as
        ' the refresh button.
        my_Content = Content
        Dim user_control As New anbar_gardani
        If Not dasrasi_user.dasrasi_user_form_loaded(user_control.Uid) Then
            Exit Sub
        End If
        AddHandler user_control.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Content = user_control
    End Sub

    Private Sub image_tolid_vijeh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_tolid_vijeh.MouseDown
        ' The control is created and handed to a new Win_Nemoneh; nothing more is done with the
        ' window here.
        Dim user_control As New menu_tolid_poshak
        Dim form As New Win_Nemoneh
        form.user_control = user_control
    End Sub

    Private Sub butt_kart_meghdar_tedad_Click(sender As Object, e As RoutedEventArgs) Handles butt_kart_meghdar_tedad.Click
        ' The name is looked up by kod_kala_kod_kart_anbar, which holds the code from the last
        ' double-click and not necessarily the focused row.
        public_name_kala = takdata_execute_table.tak_Data("select name  from kala where full_kod='" & Replace(kod_kala_kod_kart_anbar, "'", "''") & "'")
        Dim user_control As New form_kart_anabar_2_vahed
        Dim form As New Win_Nemoneh
        form.user_control = user_control
    End Sub

    Private Sub butt_formul_Click(sender As Object, e As RoutedEventArgs) Handles butt_formul.Click
        ' As with every reload, noe_form is set so double-clicks use full_kod.
        noe_form = 1
        Dim f As New tabdili
        grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.mohasebat_anbar_new_roz('" & sal_mali.ToString & "','" & Replace(tarikh_mojodi.text, "'", "''") & "')")
    End Sub

    Private Sub butt_namayesh_Click(sender As Object, e As RoutedEventArgs) Handles butt_namayesh.Click
        ' The focused row handle is kept so the same row position is refocused after the reload.
        Dim MojodiKoli = view.FocusedRowHandle
        grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.mohasebat_anbar_new_roz('" & sal_mali.ToString & "','" & Replace(tarikh_mojodi.text, "'", "''") & "')")
        ' The reload and the noe_form switch apply to every user. Only users with noe_user of 2 or
        ' less get the money columns.
        view.MoveFocusedRow(MojodiKoli)
        noe_form = 1

        If noe_user > 2 Then
            Exit Sub
        End If
        fild_mandeh_ril.Visible = True
        fild_sood.Visible = True

        stack_aks.Visibility = Visibility.Visible
    End Sub

    Private Sub image_control_frosh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_control_frosh.MouseDown
        wind_nemoneh_box.Text = "کنترل فروش"
    End Sub

    Private Sub butt_traz_mavad_Click(sender As Object, e As RoutedEventArgs) Handles butt_traz_mavad.Click
        Try
            ' If no row is focused, CurrentItem is Nothing and indexing it throws; the Catch then
            ' ends the handler without building a report.
            Dim kod_anbar = CType(grid.CurrentItem, DataRowView)("kod_anbar").ToString
            Dim nam_gorouh = CType(grid.CurrentItem, DataRowView)("groh_kala_name").ToString
            ' The focused row's group name is offered as the default answer.
            Dim nam_gorouh_user = inputbox_payam("نام گروه یا قسمتی از آن را وارد کنید ", "نام گروه یا برای کل (*) را تایپ کنید", nam_gorouh)

            ' The start date defaults to shoroesal_mali, and the end date defaults to tarikh_roz.
            Dim tarikh_aval_gozaresh = inputbox_payam("تاریخ اول دوره را وارد کنید", "تاریخ اول دوره", shoroesal_mali)

            Dim tarikh_payan_gozaresh = inputbox_payam("تاریخ پایان گزارش را وارد کنید", "تاریخ پایان گزارش", tarikh_roz)
            ' The wait cursor covers only the report's constructor; afterwards the cursor is set
            ' to Cross, not to whatever it was before.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim obj As New print_traz_anbar(tarikh_aval_gozaresh, tarikh_payan_gozaresh, kod_anbar, nam_gorouh_user)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
        Catch ex As Exception

        End Try
    End Sub

    Private Sub butt_gozaresh_jameh_kharid_Click(sender As Object, e As RoutedEventArgs) Handles butt_gozaresh_jameh_kharid.Click
        Try
            Dim kod_anbar = CType(grid.CurrentItem, DataRowView)("kod_anbar").ToString
            Dim nam_gorouh = CType(grid.CurrentItem, DataRowView)("groh_kala_name").ToString
            Dim nam_gorouh_user = inputbox_payam("نام گروه یا قسمتی از آن را وارد کنید ", "نام گروه یا برای کل (*) را تایپ کنید", nam_gorouh)

            ' Unlike butt_traz_mavad_Click, the answers here are turned into strings with ToString
            ' before being passed on.
            Dim tarikh_aval_gozaresh = inputbox_payam("تاریخ اول دوره را وارد کنید", "تاریخ اول دوره", shoroesal_mali).ToString

            Dim tarikh_payan_gozaresh = inputbox_payam("تاریخ پایان گزارش را وارد کنید", "تاریخ پایان گزارش", tarikh_roz).ToString
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim obj As New print_gozaresh_jameh_kharid(tarikh_aval_gozaresh, tarikh_payan_gozaresh, kod_anbar, nam_gorouh_user)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
        Catch ex As Exception

        End Try
    End Sub

    Private Sub butt_traz_kharid_Click(sender As Object, e As RoutedEventArgs) Handles butt_traz_kharid.Click
        Try

            Dim kod_anbar = CType(grid.CurrentItem, DataRowView)("kod_anbar").ToString
            Dim nam_gorouh = CType(grid.CurrentItem, DataRowView)("groh_kala_name").ToString
            Dim nam_gorouh_user = inputbox_payam("نام گروه یا قسمتی از آن را وارد کنید ", "نام گروه یا برای کل (*) را تایپ کنید", nam_gorouh)


            ' This report asks only for an end date; no start date is requested.
            Dim tarikh_payan_gozaresh = inputbox_payam("تاریخ پایان گزارش را وارد کنید", "تاریخ پایان گزارش", tarikh_roz).ToString
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim obj As New print_traz_kharid(tarikh_payan_gozaresh, kod_anbar, nam_gorouh_user)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
        Catch ex As Exception

        End Try
    End Sub
End Class
