Imports System.Windows.Controls
Imports System.Data.SqlClient
Imports DevExpress.XtraReports
Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl

    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        CType(e.Source, Controls.Image).Effect = Nothing
        If CType(e.Source, Controls.Image).Name.ToString <> "delete_factor" And CType(e.Source, Controls.Image).Name.ToString <> "image_frosh" And sabt.ischecked = False Then
            sabt.ischecked = True : sabt_Click(Nothing, Nothing)
        End If
        If CType(e.Source, Controls.Image).Name.ToString = "ghbli" Then faktor_ghabli()
        If CType(e.Source, Controls.Image).Name.ToString = "badi" Then faktor_badi()
        If CType(e.Source, Controls.Image).Name.ToString = "factor_jadid" Then factorjadid()
        If CType(e.Source, Controls.Image).Name.ToString = "avalin_factor" Then avalin_faktor()
        If CType(e.Source, Controls.Image).Name.ToString = "akharin_factor" Then akharin_faktor()
        If CType(e.Source, Controls.Image).Name.ToString = "delete_factor" Then _delete_kol_factor()

        If CType(e.Source, Controls.Image).Name.ToString = "image_refresh" Then data_refresh()
        If CType(e.Source, Controls.Image).Name.ToString = "bargasht_kharid" Then bargashtkharid()
        If CType(e.Source, Controls.Image).Name.ToString = "image_print_barcode" Then chap_barcode()
        If CType(e.Source, Controls.Image).Name.ToString = "image_frosh" Then frosh_mostaghim()
    End Sub


    Private Sub namayesh_motalebat_tala_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat_tala.MouseDown
        Dim pay As String = payam_kod_bedehkaran_tala()
    End Sub

    Private Sub namayesh_motalebat_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat.MouseDown
        Dim pay As String = payam_kod_bedehkaran_ril(1)
    End Sub

    Private Sub bargashtkharid()
        If sabt.ischecked = False Then msgbox1(" این کالا ثبت نشده است , در صورت تمایل  به برگشت خرید , شما میتواند رکورد را حذف کنید", "پیام سیستم", 0) : Exit Sub
        If grid.CurrentItem Is Nothing Then Exit Sub
        If CStr(CType(grid.CurrentItem, System.Data.DataRowView)("tarikh_bargasht").ToString) > "" Then
            If msgbox_hazf("این کالا در تاریخ " & CType(grid.CurrentItem, System.Data.DataRowView)("tarikh_bargasht") & " برگشت شده است . آیا مایلید برگشتی آن لغو شود ؟", MessageBoxButton.YesNo, "حذف کالای برگشتی") = MessageBoxResult.Yes Then
                Dim d As Object = "delete  hesab_asnad_auto where id_other='" & CType(grid.CurrentItem, System.Data.DataRowView)("id") & "' and noe=8  and tarikh='" & CType(grid.CurrentItem, System.Data.DataRowView)("tarikh_bargasht") & "'"
                sqlExecute(CStr(d))
                d = "update kharid set  tarikh_bargasht ='',arzesh_bargashti=0  where   id = " & CType(grid.CurrentItem, System.Data.DataRowView)("id")
                sqlExecute(CStr(d))
                grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & tarikh_persianDatePicker.text & "', 1)")
            End If
        Else
            Dim tar As String = module_payamha.payam_kharid_bargashti_box(CType(grid.CurrentItem, System.Data.DataRowView)("name"))
            If CType(grid.CurrentItem, System.Data.DataRowView)("tarikh") >= tar And tar > "" Then msgbox1("تاریخ برگشت بایستی بزرگتر از تاریخ خرید باشد", "پیام سیستم", 0) : Exit Sub
            If tar > "" Then
                Dim sql As String = "update kharid set  tarikh_bargasht ='" & tar & "' where   id = " & CType(grid.CurrentItem, System.Data.DataRowView)("id")
                sqlExecute(sql)
                Dim t As Double = tedad.EditValue
                sql = "exec dbo.update_sanad_kharid_bargashti '" & CType(grid.CurrentItem, System.Data.DataRowView)("kod_kala") & "','" & CType(grid.CurrentItem, System.Data.DataRowView)("kod_anbar") & "','" & tar & "','" & t & "','" & CType(grid.CurrentItem, System.Data.DataRowView)("id") & "'"
                sqlExecute(sql)
            End If

            grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & tarikh_persianDatePicker.text & "', 1)")
        End If
    End Sub

    Private Sub afzodan_Click(sender As Object, e As Windows.RoutedEventArgs) Handles afzodan.Click, afzodan.DragEnter
        If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 0)
            tarikh_persianDatePicker.Focus() : Exit Sub
        End If
        save_insert() : sharh_kala_dar_in_kharid.Focus()
    End Sub
    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        Try
            view.ExportToXls(CurDir() & "\kharid.xls")
            Process.Start(CurDir() & "\kharid.xls")
        Catch ex As Exception : msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
    End Sub


    Private Sub data_refresh()
        combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
        faktor_moshakhas()
    End Sub
    Private Sub GroupFrame_ojrat_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles GroupFrame_ojrat.MouseDown
        noe_ojrat = Not noe_ojrat
        If noe_ojrat = False Then
            GroupFrame_ojrat.Header = "اجرت گرمی به ریال"

        Else
            GroupFrame_ojrat.Header = "اجرت کل و ارزش سنگ ها"

        End If
        Try
            If noe_ojrat = False And CType(grid.CurrentItem, System.Data.DataRowView)("arzesh_roz_tala") > 0 Then
                ojrat.EditValue = CType(grid.CurrentItem, System.Data.DataRowView)("ojrat_ril") / CType(grid.CurrentItem, System.Data.DataRowView)("vazn")

            Else
                ojrat.EditValue = CType(grid.CurrentItem, System.Data.DataRowView)("ojrat_ril")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub darsad_amani_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles darsad_amani.GotFocus
        old_text_darsad = darsad_amani.Text
    End Sub
    Private Sub darsad_amani_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles darsad_amani.LostFocus
        If old_text_darsad = darsad_amani.Text Then Exit Sub
        other_chang = True
        Dim secl As Integer = payam3_box("آيا مايليد کالای انتخاب شده یا تمامی کالاهای  خریداری در این فاکتور  به کالای امانی ثبت شود", System.Windows.MessageBoxButton.YesNo, "ثبت کالا در کالای امانی", "کالای انتخاب شده", "کل کالای در این فاکتور", "انصراف")
        If secl = 1 Then
            col_chang_name = "darsad_arzesh_amani"
            Me.new_value = darsad_amani.Text
            Me._id = CType(grid.CurrentItem, System.Data.DataRowView)("id").ToString
            Dim s As String = "update kharid set " & col_chang_name & "='" & CStr(new_value).Replace("'", "''") & "' ,kharid_ba_tala='False' where    kod_noe_kharid in(2,3) and  id = " & _id
            Try
                sqlExecute(s)
            Catch ex As Exception : msgbox1(ex.Message, "پیام 24 سیستم", 1)
            End Try
            grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & tarikh_persianDatePicker.text & "', 1)")
        End If
        If secl = 2 Then
            Dim ss As String = "update  kharid  set darsad_arzesh_amani='" & darsad_amani.Text.Replace("'", "''") & "' ,kharid_ba_tala='False'  where  kod_noe_kharid in(2,3) and  tarikh ='" & tarikh_persianDatePicker.text & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
            Try
                sqlExecute(ss)
            Catch ex As Exception : msgbox1(ex.Message, "پیام 23 سیستم", 1)
            End Try
            grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & tarikh_persianDatePicker.text & "', 1)")
        End If

    End Sub
    Private Sub sabt_Checked(sender As Object, e As Windows.RoutedEventArgs)
        del_record.IsEnabled = Not sabt.ischecked
        checbox_eslah.IsEnabled = Not sabt.ischecked
        afzodan.IsEnabled = Not sabt.ischecked
        delete_factor.IsEnabled = Not sabt.ischecked
        darsad_amani.IsEnabled = Not sabt.ischecked
        tabControl1.IsHitTestVisible = Not sabt.ischecked
        tabControl2.IsHitTestVisible = Not sabt.ischecked
        tabControl3.IsHitTestVisible = Not sabt.ischecked
        tabControl4.IsHitTestVisible = Not sabt.ischecked
    End Sub
    Public Sub sabt_faktor()
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then Exit Sub
        Try
            Dim anbar As Integer
            sqlExecute("exec dbo.update_asnad_kharid_kol 2,'" & tarikh_persianDatePicker.text.Replace("'", "''") & "','" & shomareh.Text.Replace("'", "''") & "'")
            Dim sql As String = "update  kharid  set sabt_hesabdari ='" & sabt.ischecked & "' where kod_noe_kharid in(0,1,2,3,9) and tarikh ='" & tarikh_persianDatePicker.text.Replace("'", "''") & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
            sqlExecute(sql)
            If msgbox_sabt Then payam_msgbox("فاکتور ثبت شد")
        Catch ex As Exception : msgbox1(ex.Message, "پیام 25 سیستم", 1) : End Try
    End Sub
    Private Sub sabt_Click(sender As Object, e As Windows.RoutedEventArgs)
        Dim msg_box_text As String
        Try
            If dasrasi_user.dasrasi_cancel_sabt(Me.Uid, CType(grid.CurrentItem, System.Data.DataRowView)("tarikh"), CType(grid.CurrentItem, System.Data.DataRowView)("kod_anbardar").ToString) = False Then payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده") : sabt.ischecked = Not sabt.ischecked : Exit Sub
        Catch ex As Exception : sabt.ischecked = Not sabt.ischecked : Exit Sub : End Try

        If chek_eslah_delete(tarikh_persianDatePicker.text) = False Then payam_msgbox("امکان برگشت ثبت برای روزهای قبل برای شما تعریف نشده") : sabt.ischecked = Not sabt.ischecked : Exit Sub

        Try
            If CType(grid.CurrentItem, System.Data.DataRowView)("mojodi_aval_doreh") = True Then payam_msgbox("این کالا مربوط به اول دوره است بایستی در اول دوره  برگشت یا سند صادر شود") : sabt.ischecked = Not sabt.ischecked : Exit Sub
        Catch ex As Exception : End Try


        Try
            Dim u As String = "select sum(credit) from hesab_asnad_auto   where bayegani='" & sal_mali & "' and  noe=1 and  atf='" & shomareh.Text & "' and credit >0"
            Dim s As String = tak_Data(u)
            If s > "0" Then sabt.ischecked = Not sabt.ischecked : payam_msgbox("برای این فاکتور پورسانت یا کرایه و .. وارد شده است . ابتدا در قسمت پورسانت  موارد را حذف کنید . سپس نسبت به برگشت ثبت شود") : Exit Sub
        Catch ex As Exception
        End Try

        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then sabt.ischecked = Not sabt.ischecked : Exit Sub
        If sabt.ischecked = False Then
            msg_box_text = "آيا مايليد این فاکتور از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"
        Else
            msg_box_text = "آيا مايليد این فاکتور ثبت شده و سند حسابداری آن  صادر گردد ؟"
        End If

        If sabt.ischecked = True Then
            sabt_faktor()
        End If

        If sabt.ischecked = False Then
            If msgbox_hazf(msg_box_text, MessageBoxButton.YesNo, "پیام سیستم") <> MessageBoxResult.Yes Then sabt.ischecked = True : Exit Sub
            Dim sql As String = "update  kharid  set sabt_hesabdari ='" & sabt.ischecked & "' where kod_noe_kharid in(0,1,2,3,9) and tarikh ='" & tarikh_persianDatePicker.text & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
            sqlExecute(sql)
            Try
                sqlExecute("exec dbo.afzodanihaye_kharid_frosh 11,'" & shomareh.Text & "','" & tarikh_persianDatePicker.text & "'")
                sqlExecute("exec dbo.update_asnad_kharid_kol 3,'" & tarikh_persianDatePicker.text & "','" & shomareh.Text & "'")
            Catch ex As Exception : msgbox1(ex.Message, "پیام 26 سیستم", 1) : End Try
        End If

        grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & tarikh_persianDatePicker.text & "', 1)")
    End Sub
    Private Sub Label_noe_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles Label_noe.MouseDown
        If list_box_noe.SelectedIndex = 1 Then
            list_box_noe.SelectedIndex = 0
        Else
            list_box_noe.SelectedIndex = 1
        End If
        tabcontrolha(tab_control.SelectedIndex)
    End Sub
    Private Sub list_box_noe_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles list_box_noe.PreviewMouseDown
        If list_box_noe.SelectedIndex = 1 Then
            list_box_noe.SelectedIndex = 0
        Else
            list_box_noe.SelectedIndex = 1
        End If
        tabcontrolha(tab_control.SelectedIndex)
    End Sub
End Class
