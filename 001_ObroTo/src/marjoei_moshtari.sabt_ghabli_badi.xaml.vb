Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Core
Imports System.Windows.Input
Imports DevExpress.Utils.Menu
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Grid.Printing
Imports DevExpress.Xpf.Core.DataPager
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.PivotGrid
Imports DevExpress.Xpf.PivotGrid.OLAP
Imports DevExpress.Xpf.PivotGrid.OLAP.Data
Imports DevExpress.Mvvm.UI.Interactivity
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.XamlExport
Imports DevExpress.XtraReports.UI
Imports DevExpress.Xpf.LayoutControl
Imports DevExpress.Xpf.Docking


Partial Public Class marjoei_moshtari
    Inherits System.Windows.Controls.UserControl

#Region "namayeshe takvim"
    Private Sub Image_MouseDown_1(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        CType(e.Source, Image).Effect = Nothing
        If Not CType(e.Source, Image).Name.ToString = "delete_factor" And Not CType(e.Source, Image).Name.ToString = "image_frosh" Then
            If sabt.ischecked = False Then
                sabt.ischecked = True
                sabt_Click(Nothing, Nothing)
            End If
        End If

        If CType(e.Source, Image).Name.ToString = "ghbli" Then faktor_ghabli()
        If CType(e.Source, Image).Name.ToString = "badi" Then faktor_badi()
        If CType(e.Source, Image).Name.ToString = "factor_jadid" Then factorjadid()
        If CType(e.Source, Image).Name.ToString = "avalin_factor" Then avalin_faktor()
        If CType(e.Source, Image).Name.ToString = "akharin_factor" Then akharin_faktor()
        If CType(e.Source, Image).Name.ToString = "delete_factor" Then _delete_kol_factor()
        If CType(e.Source, Image).Name.ToString = "image_refresh" Then data_refresh()
        If CType(e.Source, Image).Name.ToString = "image_print_barcode" Then chap_barcode()
        If CType(e.Source, Image).Name.ToString = "image_frosh" Then frosh_mostaghim()
    End Sub
    Private Sub namayesh_motalebat_tala_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat_tala.MouseDown
        Dim matn_ As String
        matn_ = payam_kod_bedehkaran_tala()
    End Sub
    Private Sub namayesh_motalebat_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat.MouseDown
        Dim matn_ As String
        matn_ = payam_kod_bedehkaran_ril(1)
    End Sub
    Private Sub tarikh_persianDatePicker_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter And new_record = False Then
            combo_noe_anbar.Focus()
        End If
    End Sub
    Private Sub afzodan_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.DragEnter, afzodan.Click

        If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 0)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If

        save_insert()
        sharh_kala_dar_in_kharid.Focus()
    End Sub
    Private Sub image_excel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, " مرجوعی ", " فاکتور شماره  " & shomareh.Text)
    End Sub
    Private Sub data_refresh()
        combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
        faktor_moshakhas()
    End Sub
    Private Sub darsad_amani_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles darsad_amani.GotFocus
        old_text_darsad = darsad_amani.Text
    End Sub

    Public Sub sabt_faktor()
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then Exit Sub
        Try


            Dim k As Integer
            Dim strsql As String
            k = 0


            sqlExecute("exec dbo.update_asnad_kharid_kol 2,@tarikh,@shomareh", New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text))

            strsql = "update  kharid  set sabt_hesabdari ='" & sabt.ischecked & "' where bayegani='" & sal_mali & "' and nahveh_tasvieh=13 and kod_noe_kharid in(0,1,2,3,9) and tarikh =@tarikh and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & ""
            sqlExecute(strsql, New SqlParameter("@tarikh", tarikh_persianDatePicker.text))
            If msgbox_sabt Then payam_msgbox("فاکتور ثبت شد")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 25 سیستم", 1)
        End Try


    End Sub
    Private Sub sabt_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)


        del_record.IsEnabled = Not sabt.ischecked
        checbox_eslah.IsEnabled = Not sabt.ischecked
        afzodan.IsEnabled = Not sabt.ischecked
        delete_factor.IsEnabled = Not sabt.ischecked
        darsad_amani.IsEnabled = Not sabt.ischecked
        group_vorod.IsHitTestVisible = Not sabt.ischecked


    End Sub
    Private Sub sabt_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim matn_, strsql As String
        Try


            If Not dasrasi_sabt_eslah(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("kod_anbardar").ToString) Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                sabt.ischecked = Not (sabt.ischecked)
                Exit Sub
            End If


        Catch ex As Exception
            sabt.ischecked = Not (sabt.ischecked)
            Exit Sub
        End Try

        If Not chek_eslah_delete(tarikh_persianDatePicker.text) Then
            payam_msgbox("امکان برگشت ثبت برای روزهای قبل برای شما تعریف نشده")
            sabt.ischecked = Not (sabt.ischecked)
            Exit Sub
        End If


        'dar mojodi aval doreh
        Try


            If CType(grid.CurrentItem, DataRowView)("mojodi_aval_doreh") = True Then
                payam_msgbox("این کالا مربوط به اول دوره است بایستی در اول دوره  برگشت یا سند صادر شود")
                sabt.ischecked = True
                Exit Sub
            End If
        Catch ex As Exception

        End Try


        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then
            sabt.ischecked = Not (sabt.ischecked)
            Exit Sub
        End If

        If Not sabt.ischecked Then
            matn_ = "آيا مايليد این فاکتور از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"
        Else
            matn_ = "آيا مايليد این فاکتور ثبت شده و سند حسابداری آن  صادر گردد ؟"
        End If
        ' Only the user's click asks; the posting that runs when the invoice is left or another
        ' screen is opened (sabt_Click(Nothing, Nothing)) goes on unasked.
        If sender IsNot Nothing AndAlso Not msgbox_hazf(matn_, 4, "پیام سیستم") = 6 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If
        If sabt.ischecked Then
            sabt_faktor()
        End If

        If Not sabt.ischecked Then



            strsql = "update  kharid  set sabt_hesabdari ='" & sabt.ischecked & "' where  bayegani='" & sal_mali & "' and nahveh_tasvieh=13 and  kod_noe_kharid in(0,1,2,3,9) and tarikh =@tarikh and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & ""

            sqlExecute(strsql, New SqlParameter("@tarikh", tarikh_persianDatePicker.text))


            Try
                sqlExecute("exec dbo.afzodanihaye_kharid_frosh 11,@shomareh,@tarikh", New SqlParameter("@shomareh", shomareh.Text), New SqlParameter("@tarikh", tarikh_persianDatePicker.text))

                sqlExecute("exec dbo.update_asnad_kharid_kol 3,@tarikh,@shomareh", New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text))


            Catch ex As Exception
                msgbox1(ex.Message, "پیام 26 سیستم", 1)
            End Try
        End If
        grid_update()
    End Sub
    Private Sub grid_update()
        If vahed_andazeh_giri_dovom Then
            grid.ItemsSource = databasetable("select dbo.tedad_kala_kol_joz(ojrat_ril,kod_kala) as tedad_kol_joz,* from dbo.kharid_faktor('" & num_Integer(shomareh.Text) & "','" & tarikh_persianDatePicker.text & "', 1) where  isnull(nahveh_tasvieh,0)=13 ")
        Else
            grid.ItemsSource = databasetable("select '' as tedad_kol_joz,* from dbo.kharid_faktor('" & num_Integer(shomareh.Text) & "','" & tarikh_persianDatePicker.text & "', 1) where  isnull(nahveh_tasvieh,0)=13 ")
        End If

    End Sub
#End Region
#Region "محل پر کردن گرید"
    Private Sub arzesh_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles arzesh.EditValueChanged

        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If grid.CurrentItem("kod_noe_kharid") = 9 Then Exit Sub

            If not_chage Then Exit Sub
            Dim noe_kharid, vazn As Object
            noe_kharid = grid.CurrentItem("kod_noe_kharid")
            vazn = grid.CurrentItem("vazn")
            If tab_index = 4 Then
                Dim tedad1 As Double
                tedad1 = tedad.EditValue
                fi.EditValue = arzesh.EditValue / tedad1
            End If

        Catch ex As Exception
        End Try

    End Sub
    Private Sub fi_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles fi.EditValueChanging

        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If tab_index = 4 Then
                Dim tedad1 As Double
                tedad1 = tedad.EditValue
                Dim fi2 As Double
                fi2 = Convert.ToDouble(e.NewValue)

                not_chage = False
                arzesh.EditValue = fi2 * tedad1
            End If
        Catch
        End Try
    End Sub
    Private Sub tedad_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs)
        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If tab_index = 4 Then
                Dim tedad1 As Double
                tedad1 = Convert.ToDouble(e.NewValue)

                not_chage = False
                arzesh.Text = (fi.EditValue * tedad1).ToString
            End If
        Catch
        End Try
    End Sub
    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            If _lookup_kala_PreviewMouseDown Then
                _lookup_kala_PreviewMouseDown = False
                Exit Sub
            End If
            public_name_kala = combokala.Text
            my_Content = Me.Content
            Dim control As New form_kart_anbar

            If Not dasrasi_user_form_loaded(control.Uid) Then

                Exit Sub
            End If
            AddHandler control.image_exit.MouseDown, AddressOf exit_kart_anbar
            Me.Content = control
        Catch ex As Exception
        End Try
    End Sub
    Private Sub namayesh_menu_asli()
        Me.Content = Nothing
        Me.Content = my_Content
    End Sub

    Private Sub group_grid_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Group_grid.PreviewKeyDown
        If e.Key = Key.Delete And del_record.IsEnabled Then
            _delete()
        End If
    End Sub
#End Region
#Region "barkod"
    Private Sub chap_barcode()
        Dim df As print_barcode = New print_barcode
        Dim dt As DataTable = New DataTable()

        Dim str As String = file_dll_read("barkod")
        str = Replace(str, "N'1111/11/11'", "@tarikh")
        str = Replace(str, "N'999999'", "@shomareh")
        str = Replace(str, "table_barcode", "_table_barcode" & id_user.ToString)
        str = Replace(str, "LEFT(dbo.kharid.tarikh, 4)", "'" & sal_mali & "'")


        sqlExecute(str, New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text))

        dt = databasetable("select * from _table_barcode" & id_user.ToString)
        df.DataSource = dt
        df.ReportPrintOptions.DetailCountOnEmptyDataSource = dt.Rows.Count

        Using printTool As New ReportPrintTool(df)
            printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1

            printTool.ShowRibbonPreviewDialog()
        End Using
    End Sub
#End Region
#Region "مشخصات فاکتور"
    Private Sub combo_shomareh_SelectionChanged()
        namayesh_factor()
    End Sub
    Private Sub faktor_moshakhas()
        Me.fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        tab_control_1.SelectedIndex = 0
        shomareh.Text = Module_dadeha.shomareh_factor_kharid
        tarikh_persianDatePicker.text = Module_dadeha.tarikh_factor_kharid
        namayesh_factor()
    End Sub
    Private Sub faktor_ghabli()
        Me.fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Dim tarikh1 As String
        Dim strsql As String
        tarikh1 = shomareh.Text
        strsql = "select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "'  and  nahveh_tasvieh=13 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)  and ((tarikh =@tarikh  and shomareh_factor <@shomareh ) or (tarikh <@tarikh )) order by tarikh desc ,shomareh_factor desc "
        shomareh.Text = tak_Data(strsql, New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text))
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            avalin_faktor()
            Exit Sub
        End If
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "' and  nahveh_tasvieh=13 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)  and ((tarikh =@tarikh  and shomareh_factor <@shomareh ) or (tarikh <@tarikh )) order by tarikh desc ,shomareh_factor desc ", New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", tarikh1))
        combo_shomareh_SelectionChanged()
    End Sub
    Private Sub faktor_badi()
        Me.fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Dim tarikh1 As String
        Dim strsql As String
        tarikh1 = shomareh.Text
        strsql = "select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "' and  nahveh_tasvieh=13 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)   and ((tarikh =@tarikh  and shomareh_factor >@shomareh ) or (tarikh >@tarikh )) order by tarikh,shomareh_factor  "
        shomareh.Text = tak_Data(strsql, New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text))
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            akharin_faktor()
            Exit Sub
        End If
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "'  and  nahveh_tasvieh=13 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)   and ((tarikh =@tarikh  and shomareh_factor >@shomareh ) or (tarikh >@tarikh )) order by tarikh,shomareh_factor  ", New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", tarikh1))
        combo_shomareh_SelectionChanged()
    End Sub
    Private Sub avalin_faktor()
        Me.fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        shomareh.Text = tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "' and  nahveh_tasvieh=13 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)   order by tarikh ,shomareh_factor ")
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "'  and  nahveh_tasvieh=13 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)   order by tarikh ,shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
    End Sub
    Private Sub akharin_faktor()
        Me.fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        shomareh.Text = tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "' and  nahveh_tasvieh=13 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)    order by tarikh desc ,shomareh_factor desc  ")
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "' and  nahveh_tasvieh=13 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)   order by tarikh desc ,shomareh_factor desc  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
    End Sub

#End Region

End Class
