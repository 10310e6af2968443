' Code-behind for a payment entry panel: it moves focus on Enter, recalculates a currency amount,
' prints a receipt for the shown number and date, prints a cheque from the selected grid row, and
' opens dialogs for editing cells, renumbering, lists and settlements. Report and lookup data come
' from SQL text built from the date picker and number box, with single quotes doubled, run through
' takdata_execute_table.databasetable and tak_Data. Edit paths first check the sabt checkbox and
' dasrasi_user.dasrasi_sabt_eslah, then reload through faktor_moshakhas when the dialog raises
' okEvent. The receipt print reports errors through payam_msgbox; the other handlers with a Try
' block ignore exceptions.
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors
Imports System.Data
Imports System
Imports DevExpress.XtraReports.UI
Imports System.Drawing.Printing
Imports DevExpress.Xpf.PivotGrid
Imports System.Windows.Threading
Imports DevExpress.Xpf.LayoutControl
Imports DevExpress.Xpf.Docking
Imports DevExpress.Xpf.NavBar


Partial Public Class pardakht_form
    Inherits System.Windows.Controls.UserControl

    Private Sub DocumentPanel5_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles DocumentPanel5.PreviewKeyDown
        ' When not entering a new record, Enter is turned into a synthetic Tab press and release,
        ' so focus moves to the next field. Flag 2 on the second call marks the key-up. In
        ' new-record mode Enter passes through unchanged.
        If e.Key = Key.Return And Not new_record Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
     End Sub
    Private Sub nerkh_arz_EditValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles nerkh_arz.EditValueChanging
        ' The rate comes from e.NewValue because EditValue still holds the old value while the
        ' change is in progress. For example, tedad 100 and a new rate of 5000 give 500000 in
        ' ril_arz.
        Me.ril_arz.Text = Me.tedad.EditValue * e.NewValue
    End Sub
    Private Sub button_mojodi_arz_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_mojodi_arz.Click
        Dim d As mojodi_arz_kol = New mojodi_arz_kol
    End Sub

    Private Sub image_print_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_print.MouseDown
        Try
            ' With no visible rows there is nothing to print.
            If grid.VisibleRowCount = 0 Then Exit Sub

            ' Rows are numbered by payment id. noe_pardakht codes map to fixed description labels,
            ' and codes above 100 get the cheque-number text appended. Bank, account and cheque
            ' columns stay blank for types that do not use them. The name column appends the part
            ' of sharh after the first '{', with '}' removed.
            Dim x As String = "SELECT ROW_NUMBER() OVER (ORDER BY dbo.pardakht.id) AS row," _
                   + "dbo.pardakht.tarikh AS tarikh, dbo.pardakht.shomareh AS shomareh, " _
                    + "CASE  WHEN noe_pardakht IN (1) THEN 'وجه نقد' " _
                  + "  WHEN noe_pardakht IN (2, 5)  THEN 'واریز به بانک' WHEN noe_pardakht IN (3) THEN 'حواله بانکی' " _
                   + " WHEN noe_pardakht IN (6) THEN 'چک بانکی' " _
                  + "WHEN noe_pardakht IN (4) THEN 'چک سایرین' " _
                   + "  WHEN noe_pardakht > 100 THEN 'ارز / ' + shomareh_chek ELSE 'نامشخص' END   AS sharh  , " _
                   + "CASE WHEN noe_pardakht IN (3, 6, 2, 5,4)  THEN namebank  ELSE '' END AS bank   , CASE WHEN noe_pardakht " _
                   + "IN (3, 6,4) THEN shomareh_jari ELSE '' END AS jari  , CASE WHEN noe_pardakht   IN (3, 6, 2, 5,4)  " _
                  + "THEN shomareh_chek ELSE '' END AS shomareh_chek , dbo.pardakht.mablagh  AS ril, tafzil_hesab_1.name" _
                   + " +'            ' +replace(right(dbo.pardakht.sharh,len(dbo.pardakht.sharh)-CHARINDEX ('{',dbo.pardakht.sharh , 0 )),'}','') as name, dbo.tafzil_hesab.name  AS sandoghdar " _
                     + " FROM dbo.pardakht LEFT OUTER JOIN " _
                    + " dbo.tafzil_hesab ON dbo.pardakht.kod_pardakht_konandeh  = dbo.tafzil_hesab.id LEFT OUTER JOIN " _
                    + " dbo.tafzil_hesab AS tafzil_hesab_1  ON dbo.pardakht.kod_daryaft_konandeh  = tafzil_hesab_1.id " _
                     + " WHERE  (dbo.pardakht.tarikh = '" + Replace(tarikh_persianDatePicker.text, "'", "''") + "') AND (dbo.pardakht.shomareh = '" + Replace(shomareh.Text, "'", "''") + "')"

            Dim report As New print_resid_pardakht()
            report.DataSource = takdata_execute_table.databasetable(x)

            ' This is the same report object under a second name, so the header fields set below
            ' land on the report being printed.
            Dim list_daryaft_pardakht As print_resid_pardakht = report

            ' The header fields come from the first row of the options table.
            list_daryaft_pardakht.name_sherkat.Text = tak_Data(("select top(1) name_sherkat  from options"))
            list_daryaft_pardakht.adres.Text = tak_Data(("select top(1) adres  from options"))
            list_daryaft_pardakht.sharh_faaliat.Text = tak_Data(("select top(1) sharh_faaliat  from options"))

            ' The total in words sums mablagh over the same date and number filter as the detail
            ' query, then passes it to GetNumber.
            list_daryaft_pardakht.jam_horof.Text = " جمع کل به حروف : " + (GetNumber(Convert.ToDouble(tak_Data(" select sum(mablagh) from pardakht  WHERE  (tarikh = '" + Replace(tarikh_persianDatePicker.text, "'", "''") + "') AND (shomareh = '" + Replace(shomareh.Text, "'", "''") + "')")).ToString())) + " ریال "

            Dim reportP = New ReportPrintTool(report)
            Using reportP
                ' Fits the printed document to one page wide.
                reportP.PrintingSystem.Document.AutoFitToPagesWidth = 1
                ' chap_auto chooses between sending straight to the printer and showing a preview;
                ' the Using block disposes the tool afterwards.
                If Not chap_auto Then
                    reportP.ShowRibbonPreviewDialog()
                Else
                    reportP.Print()
                End If
            End Using
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

   
    Private Sub namayesh_sorat_hesab_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        ' The recipient name is placed in the shared name_hesab_daftar before the statement window
        ' is used.
        name_hesab_daftar = combo_daryaftkonandeh1.Text
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub


    Private Sub image_yaddasht_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_yaddasht.MouseDown
        name_hesab_daftar = combo_daryaftkonandeh1.Text
        Dim d As yaddasht = New yaddasht
    End Sub

    Private Sub image_print_chek_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_print_chek.MouseDown
        Try
            ' If the grid has no current item, these casts throw and the Catch block silently ends
            ' the handler.
            Dim tarikh = CType(grid.CurrentItem, DataRowView)("tarikh_chek")
            Dim mab = CType(grid.CurrentItem, DataRowView)("mablagh")
            Dim full_name As String = CType(grid.CurrentItem, DataRowView)("name_daryaftkonandeh")
            Dim sh2 As String = CType(grid.CurrentItem, DataRowView)("sharh")
            Dim bank As String = CType(grid.CurrentItem, DataRowView)("namebank")
            ' The payee is taken from sharh after a six-character marker phrase; Mid starts at nn
            ' + 6 to skip it. If the phrase starts at position 5, reading starts at position 11,
            ' and the braces are then stripped.
            Dim nn As Integer = InStr(sh2, "در وجه", CompareMethod.Binary)
            Dim mm As String = Mid(sh2, nn + 6)
            full_name = Replace(mm, "{", "", 1, -1, CompareMethod.Binary)
            full_name = Replace(full_name, "}", "", 1, -1, CompareMethod.Binary)
            ' When the marker is absent, InStr returns 0 and a fixed bearer wording replaces the
            ' name.
            If nn = 0 Then full_name = "در وجه حامل "
            Dim fr As Integer = 0
            Dim ff = New print_model_chek(CStr(tarikh), full_name, CStr(mab), fr, bank)
            Dim fh As Integer = 0
        Catch ex As Exception
        End Try
    End Sub

    Private Sub combo_pardakhtkonandeh2_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles combo_pardakhtkonandeh2.SelectionChanged
        ' Selection events fired while the control is still initializing are skipped.
        If Not Me.IsInitialized Then Exit Sub
        Try
            Dim id = combo_pardakhtkonandeh2.SelectedValue
            ' Suggests the next cheque number as one more than the latest type-2 cheque of this
            ' payer in the current fiscal year. Sorting by date plus a 20-digit zero-padded number
            ' makes text order match numeric order. For numbers 9 and 10 on the same date, 10
            ' sorts first and 11 is suggested; unpadded, "9" would sort above "10".
            sh_chek.Text = tak_Data("SELECT  top(1) shomareh_chek+1 FROM dbo.pardakht WHERE   (bayegani = '" & Replace(CStr(sal_mali), "'", "''") & "') AND (kod_pardakht_konandeh = '" & Replace(CStr(id), "'", "''") & "') AND (noe_pardakht = 2) " _
                                    & " ORDER BY tarikh + format(CONVERT(money, shomareh_chek), '00000000000000000000') DESC")


        Catch ex As Exception

        End Try
    End Sub

  
    Private Sub combo_daryaftkonandeh1_ProcessNewValue()
        ' Unknown names open ashkhas_new with a message and the typed text; the combo then falls
        ' back to name_hesab_daftar.
        Dim f As New ashkhas_new(" این نام { " & Me.combo_daryaftkonandeh1.Text & " } قبلا تعریف نشده است ", Me.combo_daryaftkonandeh1.Text)
        Me.combo_daryaftkonandeh1.Text = name_hesab_daftar
    End Sub

    Private Sub namayesh_sorat_tasvieh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_sorat_tasvieh.MouseDown
        Dim uc_nemoneh As New tasvieh_pardakht
        ' The settlement view gets the selected person's code; combo_tasvieh runs after the view
        ' is attached.
        uc_nemoneh.kod_ashkhas = Me.combo_daryaftkonandeh1.value_combo
        Dim win_nemoneh As New Win_Nemoneh
        win_nemoneh.user_control = uc_nemoneh
        combo_tasvieh()
    End Sub

    Private Sub list_factor_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles list_factor.MouseDown
        ' An empty number becomes 0 so that CInt does not fail.
        If shomareh.Text = "" Then shomareh.Text = "0"
        ' The list opens with type 4 and the current number and date. A selection raises
        ' entekhab_Event, and once the modal dialog closes, faktor_moshakhas reloads the form.
        Dim shomareh_form = New shomareh_kharid_frosh(4, CInt(Me.shomareh.Text), Me.tarikh_persianDatePicker.text)
        AddHandler shomareh_form.entekhab_Event, AddressOf namayesh_faktor_entekhabi
        shomareh_form.ShowDialog()
        Call faktor_moshakhas()
        Exit Sub
    End Sub

    
    

    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            Dim qp As Integer
            ' The payment-type column cannot be edited by double-click.
            If grid.CurrentColumn.FieldName = "noe_pardakht" Then Exit Sub
            ' Registered records must be unregistered before any cell can be edited.
            If sabt.ischecked = True Then
                payam_msgbox("برای اصلاح بایستی فاکتور را از ثبت خارج نماپید ")
                Exit Sub
            End If
            ' Edit rights are checked per user, row date and cashier code; a refusal also unchecks
            ' checbox_eslah.
            If Not dasrasi_user.dasrasi_sabt_eslah(Me.Uid, CStr(CType(grid.CurrentItem, DataRowView)("tarikh")), CStr(CType(grid.CurrentItem, DataRowView)("kod_sandoghdar"))) Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.isChecked = False
                Exit Sub
            End If

            Dim name As String = grid.CurrentColumn.FieldName
            Dim ddf = Me.grid.CurrentColumn.Header
            Dim ddt = Me.grid.CurrentCellValue
            Dim ddp = CType(grid.CurrentItem, DataRowView)("id")
            Dim ddsharh = CType(grid.CurrentItem, DataRowView)("sharh")
            Dim text As Integer = 0
            ' Flag 1 tells the edit dialog that the column holds text.
            If grid.CurrentColumn.FieldType.Name = "String" Then text = 1

            ' The focused row is remembered so it can be restored after the reload below.
            qp = Me.view.FocusedRowHandle

            Dim eslah_formet = New eslah_kharid_frosh(CStr(ddsharh), name, CStr(ddf), ddt, 5, CDbl(ddp), text)
            ' On confirmation, text2 records the edited field, the data reloads and focus returns
            ' to the same row.
            AddHandler eslah_formet.okEvent, Sub()
                                                 text2 = name
                                                 faktor_moshakhas()
                                                 Me.view.FocusedRowHandle = qp
                                             End Sub
        Catch ex As Exception

        End Try
    End Sub

    Private Sub label_tarikh_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles label_tarikh.MouseDoubleClick
        Try
            If Me.grid.VisibleRowCount = 0 Then Exit Sub
            If sabt.ischecked = True Then
                msgbox1("برای تغییر شماره و تاریخ قبض بایستی از ثبت خارج شود", "", 0)
                Exit Sub
            End If

            If Not dasrasi_user.dasrasi_sabt_eslah(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh").ToString(), CType(grid.CurrentItem, DataRowView)("kod_sandoghdar").ToString()) Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If

            ' Only result 6, the standard Yes code for a Yes/No prompt (4), continues.
            Dim q As Integer = msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", 4, "تغییر شماره و تاریخ فاکتور")

            If q <> 6 Then Exit Sub
            ' The old date and number are captured before the dialog opens, so
            ' update_shomareh_factor receives both the old and the new values.
            Dim tarikh_j = CType(Me.grid.CurrentItem, DataRowView)("tarikh")
            Dim shomareh_j = Me.shomareh.Text

            Dim tr = New shomareh_tarikh_chang(CInt(shomareh_j), CStr(tarikh_j), 2)

            AddHandler tr.okEvent, Sub()
                                       Call update_shomareh_factor(tr.shomareh, tarikh_j, shomareh_j, tr.tarikh)
                                   End Sub
        Catch ex As Exception
        End Try


    End Sub
    
End Class
