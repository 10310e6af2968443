''' <summary>
''' Records extra cost entries (the combo_noe options list commission, labour, freight, packing and
''' similar) against one purchase invoice, given by the constructor's invoice number and date, and
''' hands itself to ww as its user_control. On load, the combos are filled and the grid is bound to
''' the invoice's credit rows in hesab_asnad_auto, matched by atf. Issuing a document sends the
''' amount and the chosen counterparty to the stored procedure kharid_porsant_ezafeh. Deleting a
''' grid row removes that entry and spreads its negated amount back over the invoice's kharid lines.
''' The constructor fields key every query, while sal_mali, id_user and noe_hesabdari are read from
''' outside the class.
''' </summary>
Public Class kharid_porsant_hagholamal
    ''' <summary>
    ''' _tarikh and _shomareh identify the invoice and every query filters on them; _shomareh must
    ''' also parse as Int32 for sodor_sanad_Click to reach the stored procedure.
    ''' </summary>
    Private ReadOnly _tarikh As String
    Private ReadOnly _shomareh As String
    Private ReadOnly _name_ashkhas As String
    Private ReadOnly _id_ashkhas As Integer
    ''' <summary>
    ''' _noe is the constructor's noe: only 1 lets the delete read the selected row's keys and lets
    ''' sodor_sanad_Click refresh the grid.
    ''' </summary>
    Private ReadOnly _noe As Integer
    Private ReadOnly ww As New Win_Nemoneh

    Sub New(ByVal noe As Integer, ByVal name_ashkhas As String, ByVal id_ashkhas As Integer, _
            ByVal tarikh As String, ByVal shomareh As String)
        ' This call is required by the designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _tarikh = tarikh
        _shomareh = shomareh
        _name_ashkhas = name_ashkhas
        _id_ashkhas = id_ashkhas
        _noe = noe

        ww.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterScreen
        ww.Width = 1500
        ww.Height = 700
        ww.user_control = Me
        If noe = 1 Then
            titl_bala.Text = "حق العمل - پورسانت - کرایه و حمل و .. (سهم دیگران )"
        Else
            titl_bala.Text = "حق العمل - پورسانت - کرایه و حمل و .. (سهم دیگران ) "
        End If
    End Sub
    ''' <summary>
    ''' Win32 virtual-key code for Tab, sent by the Enter handler below.
    ''' </summary>
    Const VK_TAB As Byte = &H9

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal, and turns Nothing
    ''' into an empty string; for example O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function sql_matn(ByVal value As String) As String
        Return If(value, String.Empty).Replace("'", "''")
    End Function
    Private Sub page_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' The first row is a fixed label whose id is id_user; sodor_sanad_Click matches that same
        ' label text to book the entry against id_user.
        combo_ashkhas.sql_data_String = "select N'صندوق نقدی' as name, '" & Module_dadeha.id_user & "' as id union all select name,id from tafzil where tepe =1  union all select name,id from ashkhas"
        Dim person As DataTable = takdata_execute_table.databasetable("select name,id from View_ashkhas")
        Dim lst As List(Of System.Data.DataRow) = person.Select.ToList()
        combo_1.ItemsSource = lst
        ' Shows this invoice's credit rows for sal_mali, with credit renamed to debit;
        ' button_delete_Click reads the debit, sharh, tarikh and shomareh_update columns from the
        ' selected row, so these aliases must stay.
        grid.ItemsSource = takdata_execute_table.databasetable("select shomareh_update,tarikh,credit as debit ,tafzil_1 as id_name,sharh,atf from hesab_asnad_auto   where bayegani='" & sal_mali & "' and noe=1 and atf='" & sql_matn(_shomareh) & "' and credit >0")
        combo_ashkhas.Text = "صندوق نقدی"
        combo_ashkhas.text_only = True
        ' The chosen item text goes into the document description built in sodor_sanad_Click.
        Dim Options As String() = New String() {"پورسانت و حق العمل", "هزینه کارگری", "کرایه حمل", "بسته بندی", "هزینه نگهداری", "هزینه بیمه", "سایر موارد "}
        combo_noe.ItemsSource = Options
    End Sub

    Private Sub GroupFrame_1_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles GroupFrame_1.PreviewKeyDown
        If e.Key = System.Windows.Input.Key.Enter Then
            ' Enter becomes a Tab press (flag 0) followed by a release (flag 2, key up), so focus
            ' moves on to the next field in the frame.
            Call keybd_event(VK_TAB, 0, 0, 0)
            Call keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub sodor_sanad_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles sodor_sanad.Click
        Dim id_tarafemo As Integer
        Dim naream As String
        ' Stops without a message when chek_system_ok reports False.
        If chek_system_ok() = False Then : Exit Sub : End If
        id_tarafemo = combo_ashkhas.value_combo
        naream = combo_ashkhas.Text

        ' When noe_pardakht2 is showing, or the fixed label from the load query is selected, the
        ' entry is booked against id_user under the name صندوق instead of the combo's value.
        If noe_pardakht2.Visibility = Windows.Visibility.Visible Or (combo_ashkhas.Text = "صندوق نقدی") Then
            id_tarafemo = id_user
            naream = "صندوق"
        End If

        Try
            If id_tarafemo.ToString <= "0" Then
                msgbox1("نام طرف معامله مشخص نشده", "", 0)
                Exit Sub
            End If

            ' Zero or negative amounts are refused; ril_faktor_LostFocus has already turned
            ' entries below 101 into an amount.
            If ril_faktor.EditValue <= 0 Then
                msgbox1("مقدار/مبلغ مشخص نشده است", "", 0)
                Exit Sub
            End If

            Dim ril_11 = Convert.ToDouble(ril_faktor.Text)
            Dim sharh_sanad As String = " بابت " & combo_noe.Text & "  فاکتور شماره  " & _shomareh & "  به حساب " & naream & " : " & text_sharh.Text
            ' Finds the document number already stored for this invoice by date and invoice
            ' number; it is passed to the procedure with the invoice.
            Dim shomareh_sanad As String = takdata_execute_table.tak_Data("SELECT shomareh  FROM hesab_asnad_auto where  tarikh='" & sql_matn(_tarikh) & "' and shomareh_factor ='" & sql_matn(_shomareh) & "'  ")

            ' _shomareh is converted to Int32 and the amount to Decimal while the call text is
            ' built, so a non-numeric value throws and the Catch shows it before anything is sent.
            takdata_execute_table.tak_Data(" exec dbo.kharid_porsant_ezafeh '" & Convert.ToInt32(_shomareh.ToString) & "','" & sql_matn(shomareh_sanad.ToString) & "','" & sql_matn(_tarikh) & "','" & _id_ashkhas.ToString & "','" & id_tarafemo.ToString & "','" & Convert.ToDecimal(ril_faktor.EditValue.ToString) & "','" & sharh_sanad.ToString.Replace("'", "''") & "','" & id_user.ToString & "'")

            ' Only _noe 1 rebinds the grid, using the same query as on load.
            If _noe = 1 Then
                grid.ItemsSource = takdata_execute_table.databasetable("select shomareh_update,tarikh,credit as debit ,tafzil_1 as id_name,sharh,atf from hesab_asnad_auto   where bayegani='" & sal_mali & "'  and noe=1   and  atf='" & sql_matn(_shomareh) & "' and credit >0")
            End If
            payam_msgbox("سند صادر شد  ")
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub namayesh_motalebat_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat.MouseDown
        ' The returned text is discarded; any effect comes from the call itself.
        Dim aa As String = payam_kod_bedehkaran_ril(0)
    End Sub

    Private Sub namayesh_motalebat_tala_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat_tala.MouseDown
        Dim aa As String = payam_kod_bedehkaran_tala()
    End Sub

    Private Sub image_exit_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        ' Totals the same credit rows that the grid shows.
        Dim faktor_0 As String = takdata_execute_table.tak_Data("select sum(credit) from hesab_asnad_auto   where bayegani='" & sal_mali & "' and  noe=1 and  atf='" & sql_matn(_shomareh) & "' and credit >0")
        Dim sahm_digaran As String
        ' The total is compared as text; when it passes, it is formatted with group separators
        ' (1250000 becomes 1,250,000) and written as the label on every non-tolidi line of the
        ' invoice.
        If faktor_0 > "0" Then
            sahm_digaran = (String.Format("{0:N0}", Convert.ToDouble(faktor_0.ToString))) & "ریال سهم دیگران"
            takdata_execute_table.sqlExecute("update kharid  set sharh_kala_dar_in_kharid='" & sql_matn(sahm_digaran) & "' where shomareh_factor ='" & sql_matn(_shomareh) & "' and tarikh ='" & sql_matn(_tarikh) & "' and isnull(tolidi,0)=0")
        End If
    End Sub
    Private Sub ril_faktor_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ril_faktor.LostFocus
        Dim faktor_0 As String
        ' Entries below 101 are read as a percentage of the invoice's non-tolidi arzesh_kol total:
        ' 5 against a total of 2,000,000 becomes 100,000. Larger entries stay as amounts.
        If ril_faktor.EditValue < 101 Then
            faktor_0 = takdata_execute_table.tak_Data("select sum(arzesh_kol) from kharid   where shomareh_factor ='" & sql_matn(_shomareh) & "' and tarikh ='" & sql_matn(_tarikh) & "'  and isnull(tolidi,0)=0")
            ril_faktor.EditValue = Convert.ToDouble(faktor_0.ToString) * (ril_faktor.EditValue / 100)
        End If
    End Sub

    Private Sub button_delete_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_delete.Click
        Try
            ' Nothing changes unless the user answers Yes.
            If msgbox_hazf("آیا مایلید کل رکوردها حذف شود", 4, "حذف رکورد ها") <> Windows.Forms.DialogResult.Yes Then : Exit Sub : End If
            Dim ins As String
            Dim tarikh_sanad As String = ""
            Dim shomareh_sanad As String = ""
            ' The row keys are read only for _noe 1; otherwise they stay empty and the lookups
            ' below match on empty text.
            If _noe = 1 Then
                tarikh_sanad = sql_matn(CType(grid.CurrentItem, DataRowView).Item("tarikh").ToString)
                shomareh_sanad = sql_matn(CType(grid.CurrentItem, DataRowView).Item("shomareh_update").ToString)
            End If

            ' Reads the credit of the selected row, then negates it, because the deleted amount is
            ' taken back off the invoice lines.
            Dim saghf_mane As Double = takdata_execute_table.tak_Data("select credit  from  hesab_asnad_auto where shomareh_update ='" & shomareh_sanad & "' and tarikh ='" & tarikh_sanad & "' and noe='1'  and credit=" & CType(grid.CurrentItem, DataRowView).Item("debit").ToString & " and sharh=N'" & CType(grid.CurrentItem, DataRowView).Item("sharh").ToString.Replace("'", "''") & "'")
            saghf_mane = saghf_mane * -1
            ' top(1) removes a single row even when several rows share the same keys, amount and
            ' description.
            ins = "delete top(1) hesab_asnad_auto where shomareh_update ='" & shomareh_sanad & "' and tarikh ='" & tarikh_sanad & "' and noe='1'  and credit=" & CType(grid.CurrentItem, DataRowView).Item("debit").ToString & " and sharh=N'" & CType(grid.CurrentItem, DataRowView).Item("sharh").ToString.Replace("'", "''") & "'"
            ' A failed delete is reported, and the redistribution below is skipped.
            Try
                ' tak_Data, unlike sqlExecute, lets a failed delete reach the Catch.
                takdata_execute_table.tak_Data(ins)
            Catch ex As Exception
                payam_msgbox(ex.Message)
                Exit Sub
            End Try

            Try
                ' Runs only for a non-zero amount. A failure here is reported, but the cleanup and
                ' the grid refresh below still run.
                If saghf_mane <> 0 Then
                    If noe_hesabdari = 0 Then
                        ' With noe_hesabdari 0, each line's base is ojrat_ril when it is positive
                        ' and arzesh_kol otherwise, and the ratio is the negated amount divided by
                        ' the base total. Removing 100,000 from a base of 2,000,000 gives -0.05,
                        ' so every value drops by 5 percent.
                        Dim arzesh_ghabli As Double = takdata_execute_table.tak_Data("select sum(case when ojrat_ril>0 then ojrat_ril else arzesh_kol end ) from kharid  where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'  and isnull(tolidi,0)=0")
                        Dim zarib_afzayesh_kahesh As Double = saghf_mane / arzesh_ghabli
                        ' Each update truncates through convert(int), so the new total can miss
                        ' the target by a few units.
                        takdata_execute_table.sqlExecute("update kharid  set ojrat_ril =convert(int,(ojrat_ril + " & zarib_afzayesh_kahesh & " * ojrat_ril)) where ojrat_ril >0  and   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'  and isnull(tolidi,0)=0")
                        takdata_execute_table.sqlExecute("update kharid  set arzesh_kol =convert(int,(arzesh_kol + " & zarib_afzayesh_kahesh & " * arzesh_kol)),sahm_digaran =isnull(sahm_digaran,0)+convert(int,(" & zarib_afzayesh_kahesh & " * arzesh_kol))  where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'  and isnull(tolidi,0)=0")
                        ' The invoice's debit rows in hesab_asnad_auto are scaled by the same
                        ' ratio, for the account taken from hesab_moi or the literal fallback id.
                        takdata_execute_table.sqlExecute("update hesab_asnad_auto  set debit =convert(int,(debit + " & zarib_afzayesh_kahesh & "  * debit)) where bayegani =" & sal_mali & " and  noe=1  and  moi_id=isnull((SELECT TOP (1) id  FROM  dbo.hesab_moi  WHERE  (sanad_auto = 224)),'1116004')  and   tarikh_factor ='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'")
                        Dim arzesh_jadid As Double = takdata_execute_table.tak_Data("select sum(case when ojrat_ril>0 then ojrat_ril else arzesh_kol end ) from kharid  where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'  and isnull(tolidi,0)=0")
                        ' The gap between the expected total and the truncated one is added to one
                        ' line whose ojrat_ril is 0: an expected 1,900,000 against an actual
                        ' 1,899,998 adds 2.
                        Dim faktor_0 As Double = arzesh_ghabli + saghf_mane - arzesh_jadid
                        takdata_execute_table.sqlExecute("update top(1)  kharid  set arzesh_kol =arzesh_kol + " & faktor_0 & ",sahm_digaran=isnull(sahm_digaran,0)+ " & faktor_0 & "  where ojrat_ril =0  and   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'  and isnull(tolidi,0)=0")
                        ' sahm_digaran is read from a single line and written as the label on all
                        ' the invoice's non-tolidi lines, which are also marked sabt_hesabdari=1.
                        Dim sahm_ghabl As Double = takdata_execute_table.tak_Data("select  top(1) isnull(sahm_digaran,0) from kharid  where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'  and isnull(tolidi,0)=0")
                        takdata_execute_table.sqlExecute("update  kharid  set sharh_kala_dar_in_kharid='" & (String.Format("{0:N0}", Convert.ToDouble(sahm_ghabl.ToString))) & "ریال سهم دیگران',sabt_hesabdari=1 where shomareh_factor ='" & sql_matn(_shomareh) & "' and tarikh ='" & sql_matn(_tarikh) & "'  and isnull(tolidi,0)=0")
                    Else
                        ' The same sequence without ojrat_ril: the base is arzesh_kol alone, and
                        ' the remainder goes on any one matching line.
                        Dim arzesh_ghabli As Double = takdata_execute_table.tak_Data("select sum(arzesh_kol) from kharid  where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'  and isnull(tolidi,0)=0")
                        Dim zarib_afzayesh_kahesh As Double = saghf_mane / arzesh_ghabli
                        takdata_execute_table.sqlExecute("update kharid  set arzesh_kol =convert(int,(arzesh_kol + " & zarib_afzayesh_kahesh & " * arzesh_kol)),sahm_digaran =isnull(sahm_digaran,0)+convert(int,(" & zarib_afzayesh_kahesh & " * arzesh_kol))  where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'  and isnull(tolidi,0)=0")
                        takdata_execute_table.sqlExecute("update hesab_asnad_auto  set debit =convert(int,(debit + " & zarib_afzayesh_kahesh & "  * debit)) where bayegani =" & sal_mali & " and  noe=1  and  moi_id=isnull((SELECT TOP (1) id  FROM  dbo.hesab_moi  WHERE  (sanad_auto = 224)),'1116004')  and   tarikh_factor ='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'")

                        Dim arzesh_jadid As Double = takdata_execute_table.tak_Data("select sum(arzesh_kol) from kharid  where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'  and isnull(tolidi,0)=0 ")
                        Dim faktor_0 As Double = arzesh_ghabli + saghf_mane - arzesh_jadid
                        takdata_execute_table.sqlExecute("update top(1)  kharid  set arzesh_kol =arzesh_kol + " & faktor_0 & ",sahm_digaran=isnull(sahm_digaran,0)+ " & faktor_0 & "  where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'  and isnull(tolidi,0)=0")
                        Dim sahm_ghabl As Double = takdata_execute_table.tak_Data("select  top(1) isnull(sahm_digaran,0) from kharid  where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_sanad & "' and shomareh_factor= '" & sql_matn(_shomareh) & "'  and isnull(tolidi,0)=0")
                        takdata_execute_table.sqlExecute("update  kharid  set sharh_kala_dar_in_kharid='" & (String.Format("{0:N0}", Convert.ToDouble(sahm_ghabl.ToString))) & "ریال سهم دیگران',sabt_hesabdari=1 where shomareh_factor ='" & sql_matn(_shomareh) & "' and tarikh ='" & sql_matn(_tarikh) & "'  and isnull(tolidi,0)=0")
                    End If
                End If
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
            ' Runs after either branch, for every invoice in sal_mali: any non-zero sahm_digaran
            ' below 1000, negatives included, is reset to 0 and its label cleared.
            takdata_execute_table.sqlExecute("update kharid set sharh_kala_dar_in_kharid='',sahm_digaran =0 where bayegani ='" & sal_mali & "' and sahm_digaran <1000  and not sahm_digaran =0")
            grid.ItemsSource = takdata_execute_table.databasetable("select shomareh_update,tarikh,credit as debit ,tafzil_1 as id_name,sharh,atf from hesab_asnad_auto   where bayegani='" & sal_mali & "'  and noe=1  and  atf='" & sql_matn(_shomareh) & "' and credit >0")
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The two images switch each other; sodor_sanad_Click reads the visibility of noe_pardakht2 to
    ''' choose the cash account.
    ''' </summary>
    Private Sub noe_pardakht_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles noe_pardakht.MouseDown
        noe_pardakht.Visibility = Windows.Visibility.Collapsed
        noe_pardakht2.Visibility = Windows.Visibility.Visible
    End Sub

    Private Sub noe_pardakht2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles noe_pardakht2.MouseDown
        noe_pardakht2.Visibility = Windows.Visibility.Collapsed
        noe_pardakht.Visibility = Windows.Visibility.Visible
    End Sub

    Private Sub grid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles grid.KeyDown
        If e.Key = System.Windows.Input.Key.Delete Then
            ' Starts the same confirm-and-delete flow for the selected row; that handler ignores
            ' its sender and arguments.
            Call button_delete_Click(Nothing, Nothing)
        End If
    End Sub
End Class
