' Code-behind for a sales form that records and reverses receipt rows in the daryaft table for the
' invoice identified by tarikh_persianDatePicker and shomareh, and emails an invoice image. It
' also edits item descriptions in frosh, opens a description picker for the selected item, and
' cycles the contact number shown for the chosen customer. The form-level fields carry state
' between handlers: tab_index, noe_tel, is_sharh_faktor, ersal_imail and shomareh_ghabz_daryaft.
' Recording a receipt runs in a fixed order: button_daryaft_Click inserts the rows, sabt_daryaft
' marks them and calls the stored procedure, and dayaft_shodeh then switches button_daryaft's
' caption, which is the mode flag the click handler reads. Every query is built by string
' concatenation, and user text is passed through sql_str.
Imports System.Linq
Imports DevExpress.Xpf.Grid
Imports System.IO
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Input

Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl


    ''' <summary>
    ''' The decimal key switches both tedad and tedad_format to a three-decimal mask and appends
    ''' ".0" so the text already has a fractional part. Enter always calls javaher_find, which
    ''' itself decides from tab_index what to do.
    ''' </summary>
    Private Sub tedad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tedad.KeyDown
        If e.Key = Key.Decimal Or e.Key = Key.OemPeriod Then
            tedad.Mask = "n3"
            tedad_format.Mask = tedad.Mask
            tedad.Text = tedad.Text + ".0"
        End If
        If e.Key = Key.Enter Then

            javaher_find()
        End If
    End Sub

    Private Sub vazn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles vazn.KeyDown
        ' Uses And rather than AndAlso, so both conditions are evaluated. On tab 1, javaher_find
        ' only fills ayar and never opens the popup.
        If e.Key = Key.Enter And tab_index = 1 Then
            javaher_find()
        End If

    End Sub

    ''' <summary>
    ''' Reads purchase data for the item in combokala. Tabs 0 and 1 fill ayar, and only tab 0 may
    ''' open the description popup.
    ''' </summary>
    Private Sub javaher_find()

        If tab_index = 0 Or tab_index = 1 Then
            ayar.Text = tak_Data(" select top(1) ayar_tala from kharid where kod_kala ='" & sql_str(combokala.value_combo) & "'")

        End If
        If tab_index = 0 Then
            ' The grouped subquery yields one row per distinct sharh_kala_dar_in_kharid among
            ' purchases of this item with kod_noe_kharid 30 and no seller invoice number (null or
            ' 0). sum(1) counts those rows, and the count is stored in the shared field model.
            model = CInt(num(tak_Data("select sum(1) from (SELECT sharh_kala_dar_in_kharid  FROM kharid WHERE (kod_kala = '" & sql_str(combokala.value_combo) & "') AND (kod_noe_kharid = 30) and  isnull(shomareh_factor_froshandeh,0)=0 GROUP BY sharh_kala_dar_in_kharid) a ")))
            If model > 0 Then
                ListBox_javaher.DisplayMember = "sharh_kala_dar_in_kharid"
                ListBox_javaher.ValueMember = "sharh_kala_dar_in_kharid"
                ' Uses the same subquery as the count, so the list holds exactly the descriptions
                ' that were counted. The popup opens and takes focus only when there is at least
                ' one.
                ListBox_javaher.ItemsSource = databasetable("select sharh_kala_dar_in_kharid from (SELECT sharh_kala_dar_in_kharid  FROM kharid WHERE (kod_kala = '" & sql_str(combokala.value_combo) & "') AND (kod_noe_kharid = 30) and  isnull(shomareh_factor_froshandeh,0)=0  GROUP BY sharh_kala_dar_in_kharid) a ").DefaultView
                popupWindow.IsOpen = True
                Me.ListBox_javaher.Focus()
            End If

        End If

    End Sub

    Private Sub image_imail_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_imail.MouseDown
        Try
            Dim idd As String
            ' With no current row, the cast yields Nothing and the indexer throws, so the catch
            ' shows the select-an-invoice message and stops before any folder or file work.
            Try
                idd = CType(grid.CurrentItem, System.Data.DataRowView)("id").ToString
            Catch ex As Exception
                payam_msgbox("فاکتور مورد نظر را انتخاب کنید")
                Exit Sub
            End Try
            ' Print type 6 is refused for email.
            If user_noe_chap_frosh = 6 Then
                payam_msgbox("نوع چاپ مدل تک کالا سفارشی است ..برای ارسال ایمیل ، نوع چاپ را تغییر دهید")
                Exit Sub
            End If
            ' Creates an archive folder under the current directory and a subfolder named after
            ' the customer's displayed name.
            If Not Directory.Exists(CurDir() & "\بایگانی فاکتور") Then
                Directory.CreateDirectory(CurDir() & "\بایگانی فاکتور")
            End If
            If Not Directory.Exists(CurDir() & "\بایگانی فاکتور\" & comboashkhas.Text) Then
                Directory.CreateDirectory(CurDir() & "\بایگانی فاکتور\" & comboashkhas.Text)
            End If
            Dim str1 As String = tarikh_persianDatePicker.text & "_" & shomareh.Text & ".jpg"
            str1 = Replace(str1, "/", "_")
            strJPGFile = get_strJPGFile()
            ' ersal_imail is true only between these calls. The Catch below also resets it.
            ersal_imail = True
            ' chap_faktor runs while ersal_imail is True. Send_Email then receives
            ' comboashkhas.value_combo as its first argument and attaches the path fetched from
            ' get_strJPGFile above.
            chap_faktor()
            Send_Email(comboashkhas.value_combo, " فاکتور خرید جناب : " & comboashkhas.Text, "با عرض سلام - فاکتور خرید شما  به پیوست تقدیم میگردد   با تشکر  : " & name_sherkat, strJPGFile)
            ersal_imail = False
        Catch ex As Exception
            ersal_imail = False
        End Try
    End Sub


    Private Sub labelmobile_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles labelmobile.MouseDown
        ' Each click advances noe_tel through 0→1→2→3→0 and then shows the matching column. For
        ' example, 3 becomes 4, wraps to 0, and mobile_1 is shown. Only mobile_1 is read without
        ' isnull.
        noe_tel = noe_tel + 1
        If noe_tel > 3 Then
            noe_tel = 0
        End If
        If noe_tel = 0 Then
            labelmobile.Content = tak_Data("select mobile_1 from ashkhas where id='" & sql_str(comboashkhas.value_combo) & "'")
        End If

        If noe_tel = 1 Then
            labelmobile.Content = tak_Data("select isnull(mobile_2,'') from ashkhas where id='" & sql_str(comboashkhas.value_combo) & "'")
        End If

        If noe_tel = 2 Then
            labelmobile.Content = tak_Data("select isnull(tel,'') from ashkhas where id='" & sql_str(comboashkhas.value_combo) & "'")
        End If
        If noe_tel = 3 Then
            labelmobile.Content = tak_Data("select isnull(fax,'') from ashkhas where id='" & sql_str(comboashkhas.value_combo) & "'")
        End If
    End Sub

    ''' <summary>
    ''' Counts receipt rows for this fiscal year (sal_mali), invoice date and invoice number. A
    ''' nonzero count locks combo_daryaft and sets the reversal caption, and button_daryaft_Click
    ''' branches on that exact caption text.
    ''' </summary>
    Private Sub dayaft_shodeh()
        Dim count_result As Integer = CInt(tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & sql_str(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_str(shomareh.Text) & "'"))
        If count_result > 0 Then
            stac_daryaft1.ToolTip = "تمام وجه یا قسمتی از وجه این فاکتور قبلا دریافت شده "
            combo_daryaft.IsEnabled = False
            button_daryaft.Content = "برگشت دریافتی"
        Else
            combo_daryaft.IsEnabled = True
            stac_daryaft1.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"
            button_daryaft.Content = "دریافت شد"
        End If
    End Sub
    Private Sub button_daryaft_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_daryaft.Click
        If button_daryaft.Content = "برگشت دریافتی" Then
            ' Only users with noe_user of 2 or less may reverse receipts.
            If noe_user > 2 Then
                payam_msgbox("دسترسی برای شما تعریف نشده است ")
                Exit Sub
            End If
            Try
                ' شرط دسترسی به تاریخ دریافت
                If Not dasrasi_sabt_delete("دریافت", tarikh_persianDatePicker.text, CType(grid.CurrentItem, System.Data.DataRowView)("kod_sandoghdar")) Then
                    msgbox1("امکان دریافت در این تاریخ برای شما تعریف نشده", "", 1)
                    Exit Sub
                End If
            Catch ex As Exception
                msgbox1("امکان دریافت در این تاریخ برای شما تعریف نشده", "", 1)
                Exit Sub
            End Try
            ' The receipt number and total are read for the same fiscal year, date and invoice
            ' filter used by dayaft_shodeh. The number is also copied into shomareh_factor_daryaft
            ' and tarikh_factor_daryaft.
            Dim shomareh_ghabz_daryaft As Integer = tak_Data("select isnull(shomareh_ghabz_daryaft,0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & sql_str(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_str(shomareh.Text) & "'")

            shomareh_factor_daryaft = shomareh_ghabz_daryaft
            tarikh_factor_daryaft = tarikh_persianDatePicker.text

            Dim mablaq_daryaft As Double = tak_Data("select isnull(sum(ril),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & sql_str(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_str(shomareh.Text) & "'")
            Dim str1 As String = " آیا مایلید دریافتهای مربوط به این فاکتور به شماره قبض دریافت     " & shomareh_ghabz_daryaft & " به مبلغ " & format_number(mablaq_daryaft) & "  ریال برگشت شود ؟"
            ' 6 is the Yes result of the dialog.
            If msgbox_hazf(str1, 4, "برگشت دریافتها") = 6 Then
                Dim query As String = "select id  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & sql_str(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_str(shomareh.Text) & "'"
                ' The ids are collected before the delete. Each id is passed to
                ' update_asnad_daryaft with mode 3 while its row still exists.
                Dim mysecon As List(Of System.Data.DataRow) = databasetable(query).Select.ToList

                Dim t1 As String
                For Each myCod In mysecon
                    t1 = "exec dbo.update_asnad_daryaft 3," & myCod.ItemArray(0).ToString & ",0"
                    sqlExecute(t1)
                Next
                query = "delete from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & sql_str(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_str(shomareh.Text) & "'"
                sqlExecute(query)
                combo_daryaft.IsEnabled = True
                stac_daryaft1.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"
                button_daryaft.Content = "دریافت شد"
                payam_msgbox("دریافت ها ی این فاکتور برگشت داده شد")
                ' The caption has just been set back to the recording text. Without this exit, the
                ' If at the end of the method would match at once and record a new receipt.
                Exit Sub
            Else
                If msgbox_eslah(" آیا مایلید به بخش دریافتها جهت بازدید قبض دریافتی شماره      " & shomareh_ghabz_daryaft & " مراجعه شود ؟ ", 4, "بخش دریافتها") = 6 Then
                    ' The current Content is kept in _Content before daryaft_form replaces it, and
                    ' the new form's exit image is wired to exit_form. If the access check fails,
                    ' the method returns after _Content is set but before Content changes.
                    _Content = Content
                    Dim wn As New daryaft_form
                    If Not dasrasi_user_form_loaded(wn.Uid) Then
                        Exit Sub
                    End If


                    AddHandler wn.image_exit.MouseDown, AddressOf exit_form
                    Content = wn

                End If
            End If
        End If

        If button_daryaft.Content = "دریافت شد" Then
            Try
                ' شرط دسترسی به تاریخ دریافت
                If Not dasrasi_sabt_save("دریافت ها", tarikh_persianDatePicker.text) Then
                    msgbox1("امکان دریافت در این تاریخ برای شما تعریف نشده", "", 1)
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
            Try
                Dim tarikh_farsi As String = tarikh_persianDatePicker.text
                Dim shomareh_factor As String = shomareh.Text
                Dim kod_ashkhas As String = comboashkhas.value_combo

                ' Each frosh row of the invoice contributes arzesh_kol when frosh_ba_tala is
                ' 'true', otherwise ojrat_ril if it is positive, otherwise arzesh_kol. For
                ' example, rows (false, ojrat 500,000, arzesh 9,000,000) and (false, ojrat 0,
                ' arzesh 2,000,000) sum to 2,500,000.
                Dim mablagh_daryaft As Double = CDbl(tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where tarikh_frosh ='" & sql_str(tarikh_farsi) & "'  and frosh_shomareh_factor ='" & sql_str(shomareh_factor) & "'"))
                ' The next receipt number is the fiscal year's maximum plus 1, or 1 when the year
                ' has none. It is stored in the form field that sabt_daryaft later filters on.
                shomareh_ghabz_daryaft = tak_Data("select isnull(max(shomareh_ghabz_daryaft),0)+1 from daryaft where bayegani='" & sal_mali & "'")

                Dim tarikh_daryaf As String = tarikh_farsi
                shomareh_factor_daryaft = shomareh_ghabz_daryaft

                Dim kod As New Integer
                Dim tarikh As String = ""
                Dim shomareh_faktor As New Integer
                Dim shrh As String = ""
                Dim kod_sandogh As String = ""
                Dim kod_noe_factor As String = ""
                Dim kod_koll_tafsili As String = ""
                Dim tarikh_sanad As String = ""
                Dim sharh_sanad As String = ""
                Dim pardakht_konandeh As String = ""
                Dim ril As New Double
                Dim shomareh_cheque As String = ""
                Dim sabt_daryaft_taraz As Boolean

                ' Index 0 records a cash row with kod 1 and the current user as payer. Any higher
                ' index records a bank row with kod 2 and the combo's SelectedValue as payer. At
                ' index -1 neither branch runs, so nothing is inserted and the check below reports
                ' failure.
                If combo_daryaft.SelectedIndex = 0 Then
                    kod = 1
                    tarikh = tarikh_farsi
                    shomareh_faktor = shomareh_factor
                    kod_sandogh = kod_ashkhas

                    shrh = "* دریافت وجه نقد بابت فاکتور فروش " & shomareh_factor & " تاریخ " & tarikh_farsi & " توسط " & name_user
                    kod_koll_tafsili = ""
                    kod_noe_factor = ""
                    tarikh_sanad = tarikh_farsi
                    pardakht_konandeh = id_user
                    Try
                        ' sharh_sanad is still "" here, so the cash row always gets an empty
                        ' sharh_sanad. In the bank branch it holds the bank name cut to 30
                        ' characters.
                        sharh_sanad = Left(sharh_sanad, 30)

                        sabt_daryaft_taraz = daryaft_insert(shomareh_ghabz_daryaft, tarikh_daryaf, kod_sandogh, kod, tarikh, shomareh_faktor, shrh, 0, mablagh_daryaft, ril, kod_koll_tafsili, kod_noe_factor, tarikh_sanad, sharh_sanad, pardakht_konandeh, "", "0")


                    Catch ex As Exception
                    End Try
                    ril = 0
                End If

                If combo_daryaft.SelectedIndex > 0 Then
                    kod = 2

                    tarikh = tarikh_farsi
                    shomareh_faktor = shomareh_factor
                    kod_sandogh = kod_ashkhas
                    shrh = "* واریز وجه فاکتور فروش " & shomareh_factor & " به بانک " & combo_daryaft.Text
                    kod_noe_factor = ""
                    kod_koll_tafsili = ""

                    tarikh_sanad = tarikh_farsi
                    pardakht_konandeh = combo_daryaft.SelectedValue
                    sharh_sanad = combo_daryaft.Text
                    Try
                        sharh_sanad = Left(sharh_sanad, 30)

                        sabt_daryaft_taraz = daryaft_insert(shomareh_ghabz_daryaft, tarikh_daryaf, kod_sandogh, kod, tarikh, shomareh_faktor, shrh, 0, mablagh_daryaft, ril, kod_koll_tafsili, kod_noe_factor, tarikh_sanad, sharh_sanad, pardakht_konandeh, "", "0")

                    Catch ex As Exception
                    End Try
                    ril = 0
                End If

                ' Exceptions from daryaft_insert are swallowed, so this count by receipt date and
                ' number is what detects a failed insert.
                If CInt(tak_Data("select isnull(sum(1),0) from daryaft where tarikh_ghabz_daryaft ='" & sql_str(tarikh_daryaf) & "' and shomareh_ghabz_daryaft = " & shomareh_ghabz_daryaft)) = 0 Then
                    payam_msgbox("دریافت ثبت نشد")
                    Exit Sub
                End If
                ' The order matters: sabt_daryaft finalises the rows, and dayaft_shodeh then
                ' switches the button to reversal mode.
                sabt_daryaft()
                dayaft_shodeh()
                If chap_auto Then chap_faktor()
            Catch ex As Exception
            End Try

        End If
    End Sub



    ''' <summary>
    ''' Depends on shomareh_ghabz_daryaft having been set by button_daryaft_Click. It filters by
    ''' receipt date and number only, without sal_mali.
    ''' </summary>
    Private Sub sabt_daryaft()

        Dim tarikh_farsi As String = tarikh_persianDatePicker.text
        Dim shomareh_factor As String = shomareh.Text

        Try
            Dim query As String = "update  daryaft  set sabt ='True' where  tarikh_ghabz_daryaft ='" & sql_str(tarikh_farsi) & "' and   shomareh_ghabz_daryaft = " & shomareh_ghabz_daryaft & ""
            sqlExecute(query)

            Dim mysecon1 As List(Of System.Data.DataRow) = databasetable("select * from   daryaft  where  tarikh_ghabz_daryaft ='" & sql_str(tarikh_farsi) & "' and   shomareh_ghabz_daryaft = " & shomareh_ghabz_daryaft).Select.ToList
            Dim t1 As String
            Dim tedad As Integer
            Dim ss As Integer = 0
            For Each myCod In mysecon1
                ' Only the last row gets flag 1. For three rows, update_asnad_daryaft receives 0,
                ' 0 and 1 in that order. ItemArray(0) is the first column of daryaft.
                If ss = mysecon1.Count - 1 Then
                    tedad = 1
                Else
                    tedad = 0
                End If
                t1 = "exec dbo.update_asnad_daryaft 2," & myCod.ItemArray(0).ToString & "," & tedad
                sqlExecute(t1)
                ss = ss + 1
            Next
            ' sabt_faktor runs after all receipt rows have been processed. The confirmation box is
            ' skipped when chap_auto is set, because the caller then prints.
            sabt_faktor()

            If chap_auto Then

            Else
                msgbox1("دریافت طی قبض شماره " & shomareh_ghabz_daryaft & "در تاریخ  " & tarikh_farsi & "  ثبت شد", "", 0)
            End If


        Catch ex As Exception
        End Try

    End Sub

    Private Sub sabt_ashkhas_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles sabt_ashkhas.MouseDown
        wind_nemoneh_box.Text = "اطلاعات اولیه اشخاص و شرکتها"
    End Sub


    Private Sub ashkhas_grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)

        Try
            ' Sets the customer from the selected grid row's name and then reads
            ' kontrol_kod_daraei for comboashkhas.value_combo. Any failure leaves the fields as
            ' they were.
            comboashkhas.Text = CType(CType(e.Source, DevExpress.Xpf.Grid.GridControl).SelectedItem, System.Data.DataRowView)("name")
            TextBox_daraei.Text = tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & sql_str(comboashkhas.value_combo) & "'")

        Catch ex As Exception

        End Try

    End Sub

    Private Sub label_kharidar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles label_kharidar.MouseDown
        ' Passes the customer id and displayed name to the ashkhas_sayer constructor.
        Dim ss As ashkhas_sayer = New ashkhas_sayer(comboashkhas.value_combo, comboashkhas.Text)


    End Sub


    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        Try
            ' Formats the quantity and weight columns with format_number_ril. If formatting
            ' throws, the grid's default text stays.
            If e.Column.FieldName = "tedad" Or e.Column.FieldName = "vazn" Or e.Column.FieldName = "standard_vazn" Then
                e.DisplayText = format_number_ril(e.Value)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub label_sharh_frosh_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles label_sharh_frosh.MouseDown
        ' Toggles between whole-invoice and single-row description editing, and the label caption
        ' shows the active mode.
        is_sharh_faktor = Not is_sharh_faktor
        If Not is_sharh_faktor Then
            label_sharh_frosh.Content = "شرح فروش"
        Else
            label_sharh_frosh.Content = "شرح فاکتور"
        End If
    End Sub


    Private Sub sharh_kala_dar_in_kharid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles sharh_kala_dar_in_kharid.KeyDown

        Try
            Dim query As Object

            If e.Key = Key.Enter And grid.VisibleRowCount > 0 Then

                Dim tarikh_farsi As String = tarikh_persianDatePicker.text
                Dim shomareh_factor As String = shomareh.Text

                ' Acts only on Enter with visible rows, and only when the text differs from the
                ' current row's description. When is_sharh_faktor is True and the text is
                ' unchanged, the ElseIf cannot match, so nothing happens.
                If is_sharh_faktor And sharh_kala_dar_in_kharid.Text <> CType(grid.CurrentItem, System.Data.DataRowView)("sharh_kala_dar_in_kharid") Then
                    If msgbox_eslah("آيا مايليد این شرح در کل فاکتور ثبت شود ؟ ", 4, "تغییرات شرح فاکتور فروش") = 6 Then

                        ' Updates every row of this invoice whose description is empty, plus the
                        ' current row. Mid keeps the first 70 characters and quotes are doubled.
                        query = "update frosh set sharh_kala_dar_in_kharid =N'" & Replace(Mid(sharh_kala_dar_in_kharid.Text, 1, 70), "'", "''") & "' where ( tarikh_frosh ='" & sql_str(tarikh_farsi) & "' and frosh_shomareh_factor ='" & sql_str(shomareh_factor) & "' and isnull(sharh_kala_dar_in_kharid,'') ='' ) or id='" & sql_str(CType(grid.CurrentItem, System.Data.DataRowView)("id")) & "'"
                        sqlExecute(query)

                        is_sharh_faktor = False
                        label_sharh_frosh.Content = "شرح فروش"
                        ' Reloads the grid without rows whose noe_ashkhas is 71. If shomareh.Text
                        ' is not numeric, Convert.ToInt32 throws after the update has already run,
                        ' and the outer catch hides this.
                        grid.ItemsSource = databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & sql_str(tarikh_persianDatePicker.text) & "') where not isnull(noe_ashkhas,0) =71 ")
                    End If
                ElseIf Not is_sharh_faktor And sabt.ischecked And sharh_kala_dar_in_kharid.Text <> CType(grid.CurrentItem, System.Data.DataRowView)("sharh_kala_dar_in_kharid") Then
                    If msgbox_eslah("آيا مايليد شرح این کالا تغییر داده شود ؟ ", 4, "تغییرات شرح  فروش") = 6 Then
                        query = "update frosh set sharh_kala_dar_in_kharid =N'" & Replace(Mid(sharh_kala_dar_in_kharid.Text, 1, 70), "'", "''") & "' where  id='" & sql_str(CType(grid.CurrentItem, System.Data.DataRowView)("id")) & "'"
                        sqlExecute(query)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try


    End Sub

    Private Sub image_exit_javaher_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit_javaher.MouseDown
        Try
            ' Deletes rows from the whole javaher_sang table whose tedad and ril are both null or
            ' 0, not only rows of this invoice.
            sqlExecute("delete javaher_sang where isnull(tedad,0)=0 and isnull(ril,0)=0")
        Catch ex As Exception

        End Try
        grid_javaher.Visibility = Visibility.Collapsed
        start_javaher = False
    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing into "". Doubling single quotes keeps the value inside a
    ''' quoted SQL literal; for example, a'b becomes a''b.
    ''' </summary>
    Private Function sql_str(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function


End Class
