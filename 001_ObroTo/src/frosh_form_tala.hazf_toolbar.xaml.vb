' Holds the toolbar and delete actions of the frosh_form_tala form, working on the factor picked
' by shomareh and tarikh_persianDatePicker and shown in grid. Each action first checks the same
' guards (the sabt check box, per-user rights, or counts in daryaft) and only then runs SQL
' through takdata_execute_table. Values go into the SQL as literals after matn_sql doubles their
' quotes. After a change, the grid is reloaded from dbo.frosh_faktor, leaving out rows whose
' noe_ashkhas is 71. Image_MouseDown_1 routes toolbar clicks by image name and can run sabt_Click
' before the chosen action.
Imports DevExpress.Xpf.Bars
Imports System.Data
Imports DevExpress.Xpf.Docking
Imports System.Data.SqlClient
Imports DevExpress.Utils.About
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.LayoutControl
Imports DevExpress.XtraPrinting
Imports System.Management
Imports System.Windows.Controls

Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Returns False straight away when sabt is checked or afzodani is False. Otherwise it runs
    ''' three statements in order: the afzodanihaye_kharid_frosh procedure, a delete of zero-value
    ''' lines, and a rounding update. If one of them fails, the earlier ones stay applied and the
    ''' method returns False.
    ''' </summary>
    Public Function save_insert_afzayesh_kahesh() As Boolean
        If sabt.ischecked Or afzodani = False Then Return False
        new_record = False
        Dim y, str As String
        Dim m As String
        y = matn_sql(shomareh.Text)
        ' The date is sent to the procedure and the two later statements after
        ' StoredProcedures.str_num, but the grid reload below uses the raw picker text.
        m = matn_sql(StoredProcedures.str_num(tarikh_persianDatePicker.text))
        str = " afzodanihaye_kharid_frosh 2,'" + y + "' ,'" + m + "' "


        Try
            takdata_execute_table.sqlExecute(str)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Return False
        End Try
        ' Lines whose arzesh_kol is 0 after the procedure are removed before the rounding step, so
        ' only lines with a value are rounded.
        str = "delete  frosh  where tarikh_frosh ='" + m + "' and frosh_shomareh_factor ='" + y + "' and arzesh_kol =0"
        Try
            takdata_execute_table.sqlExecute(str)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Return False
        End Try


        ' round(arzesh_kol,0) rounds to a whole number, so 1234.5 becomes 1235 in SQL Server.
        str = "update  frosh set arzesh_kol=round(arzesh_kol,0)  where tarikh_frosh ='" + m + "' and frosh_shomareh_factor ='" + y + "' "
        Try
            takdata_execute_table.sqlExecute(str)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Return False
        End Try


        ' This reload is outside any Try block, so a non-numeric factor number makes
        ' Convert.ToInt32 throw to the caller instead of returning False.
        grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.frosh_faktor('" & System.Convert.ToInt32(shomareh.Text) & "','" & matn_sql(tarikh_persianDatePicker.text) & "')  where not isnull(noe_ashkhas,0) =71 ")
        Return True
    End Function
    Private Sub datagrid_save()

    End Sub
    ''' <summary>
    ''' Doubles each single quote, so a value such as O'Neil becomes O''Neil and fits inside a '...'
    ''' literal; Nothing gives an empty string.
    ''' </summary>
    Private Shared Function matn_sql(ByVal value As Object) As String
        Return System.Convert.ToString(value).Replace("'", "''")
    End Function
    ''' <summary>
    ''' Deletes the current grid line. When noe is 0 it first asks for confirmation and afterwards
    ''' gives the view focus; any other value skips both.
    ''' </summary>
    Private Sub _delete(ByVal noe As Integer)
        Dim valuefield As String
        ' With no current row, the cast or the Item lookup throws, and the empty Catch leaves
        ' quietly. A failed rights check also leaves, after showing a message.
        Try
            If dasrasi_user.dasrasi_sabt_delete(Uid, CStr(CType(grid.CurrentItem, DataRowView).Item("tarikh_frosh")), CStr(StoredProcedures.num(CType(grid.CurrentItem, DataRowView).Item("kod_hesabdar").ToString()))) = False Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If
        Catch
            Exit Sub
        End Try
        If active_program = False Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
            Exit Sub
        End If
        If sabt.ischecked Then Exit Sub

        Dim y As Integer
        ' isnull(sum(1),0) counts the matching daryaft rows and gives 0 instead of NULL when there
        ' are none.
        y = takdata_execute_table.tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & matn_sql(sal_mali) & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
        If y > 0 Then
            ' With receipts recorded, only the last remaining line is protected. The receipt's
            ' number and date are kept in shomareh_factor_daryaft and tarikh_factor_daryaft, then
            ' the method leaves. With more lines, it only sets label_payam and goes on deleting.
            If grid.VisibleRowCount = 1 Then
                valuefield = takdata_execute_table.tak_Data("select 'طی قبض شماره '+convert(char(10),shomareh_ghabz_daryaft ) +' تاریخ '+ tarikh_ghabz_daryaft +' دریافتی ثبت شده است . ابتدا دریافتی حذف شود . سپس اقدام به حذف یا اصلاح گردد.'  from daryaft where  bayegani='" & matn_sql(sal_mali) & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
                payam_msgbox(valuefield)
                shomareh_factor_daryaft = takdata_execute_table.tak_Data("select shomareh_ghabz_daryaft  from daryaft where  bayegani='" & matn_sql(sal_mali) & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
                tarikh_factor_daryaft = takdata_execute_table.tak_Data("select tarikh_ghabz_daryaft  from daryaft where  bayegani='" & matn_sql(sal_mali) & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
                Exit Sub
            Else
                label_payam.Content = ("برای این فروش دریافت انجام شده است")
            End If
        End If
        If noe = 0 Then
            Dim y2 As Integer

            y2 = msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد")

            If y2 <> MsgBoxResult.Yes Then Exit Sub
        End If
        Try

            Dim str As String
            Dim i As String
            ' The row is deleted in the database by id first. The grid row stays until
            ' view.DeleteRow below, so CurrentItem still gives this line's values for the kharid
            ' update.
            str = "delete  frosh  where id = " & CType(grid.CurrentItem, DataRowView).Item("id").ToString

            takdata_execute_table.sqlExecute(str)
            ' The > "" string tests pass only for non-empty text, so both the gold value and the
            ' item description must be set before the linked purchase is looked for.
            If CType(grid.CurrentItem, DataRowView).Item("arzesh_roz_tala").ToString > "" And CType(grid.CurrentItem, DataRowView).Item("sharh_kala_dar_in_kharid").ToString > "" Then

                ' Only the first kharid row with kod_noe_kharid 30 and the same kod_kala and
                ' description is reset. Its shomareh_factor_froshandeh becomes 0.
                str = "select top(1) id  FROM  dbo.kharid  WHERE  kod_kala='" & matn_sql(CType(grid.CurrentItem, DataRowView).Item("kod_kala").ToString) & "' and  kod_noe_kharid =30 and sharh_kala_dar_in_kharid='" & matn_sql(CType(grid.CurrentItem, DataRowView).Item("sharh_kala_dar_in_kharid").ToString) & "' "

                i = takdata_execute_table.tak_Data(str)
                If i > "" Then
                    takdata_execute_table.sqlExecute("update kharid set shomareh_factor_froshandeh=0 where  id='" & matn_sql(i) & "'")

                End If
            End If
            If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                view.DeleteRow(view.FocusedRowHandle)
            End If
            If noe = 0 Then

                view.Focus()
            End If
            view.ScrollIntoView(view.FocusedRowHandle)
            view.ShowEditor()

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        Try

            ' After the last line is gone, refresh_shomareh runs. Any error here is ignored.
            If grid.VisibleRowCount = 0 Then
                refresh_shomareh()
            End If
        Catch
        End Try

    End Sub
    Private Sub _delete_kol_factor()
        Dim y, valuefield As String
        ' Unlike the single-line delete, this check is not wrapped; without a current grid row
        ' it leaves silently.
        If grid.CurrentItem Is Nothing Then Exit Sub
        ' The rights check reads tarikh_frosh and kod_hesabdar from the current line, as the
        ' single-line delete does.
        If dasrasi_user.dasrasi_sabt_delete(Uid, CStr(CType(grid.CurrentItem, DataRowView).Item("tarikh_frosh")), CStr(StoredProcedures.num(CType(grid.CurrentItem, DataRowView).Item("kod_hesabdar").ToString()))) = False Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        If sabt.ischecked Then

            payam_msgbox("فاکتور ثبت شده است . برای حذف بایستی ابتدا فاکتور را ثبت خارج نمائید و سپس حذف کنید.")
            Exit Sub
        End If
        Dim tedad_daryaft As Integer
        tedad_daryaft = takdata_execute_table.tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & matn_sql(sal_mali) & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
        ' Unlike the single-line delete, any recorded receipt blocks the whole-factor delete,
        ' whatever the line count. The receipt's number and date are still kept in the shared
        ' fields.
        If tedad_daryaft > 0 Then
            valuefield = takdata_execute_table.tak_Data("select 'طی قبض شماره '+convert(char(10),shomareh_ghabz_daryaft ) +' تاریخ '+ tarikh_ghabz_daryaft +' دریافتی ثبت شده است . ابتدا دریافتی حذف شود . سپس اقدام به حذف یا اصلاح گردد.'  from daryaft where  bayegani='" & matn_sql(sal_mali) & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
            payam_msgbox(valuefield)
            shomareh_factor_daryaft = takdata_execute_table.tak_Data("select shomareh_ghabz_daryaft  from daryaft where  bayegani='" & matn_sql(sal_mali) & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
            tarikh_factor_daryaft = takdata_execute_table.tak_Data("select tarikh_ghabz_daryaft  from daryaft where  bayegani='" & matn_sql(sal_mali) & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
        Else
            If msgbox_hazf("آيا مايليد این  فاکتور حذف شود", 4, "حذف کل فاکتور") = MsgBoxResult.Yes Then
                Try

                    ' Lines with noe_frosh 7 or 8, or with noe_ashkhas 71, are left in the table.
                    ' Because Convert.ToInt32 is inside the Try here, a bad number only shows a
                    ' message.
                    y = "delete  frosh  where tarikh_frosh ='" & matn_sql(tarikh_persianDatePicker.text) & "' and  frosh_shomareh_factor  = " & System.Convert.ToInt32(shomareh.Text) & "  and  not noe_frosh in(7,8) and not isnull(noe_ashkhas,0) =71    "
                    takdata_execute_table.sqlExecute(y)
                    Dim i As Integer, j As String
                    Dim str As String
                    ' The grid still shows the deleted lines until the reload below, so their gold
                    ' items are read from it here; lines with noe_frosh 7, 8 or none (NULL fails the
                    ' NOT IN) were kept and are skipped.
                    For i = 0 To grid.VisibleRowCount - 1
                        Dim noe_frosh_satr As String = System.Convert.ToString(grid.GetCellValue(i, "noe_frosh")).Trim()
                        If noe_frosh_satr = "7" Or noe_frosh_satr = "8" Or noe_frosh_satr = "" Then Continue For
                        If grid.GetCellValue(i, "arzesh_roz_tala").ToString > "" And grid.GetCellValue(i, "sharh_kala_dar_in_kharid").ToString > "" Then

                            str = "select top(1) id  FROM  dbo.kharid " _
                                    & " WHERE  kod_kala='" & matn_sql(grid.GetCellValue(i, "kod_kala").ToString) & "' and  kod_noe_kharid =30 and sharh_kala_dar_in_kharid='" & matn_sql(grid.GetCellValue(i, "sharh_kala_dar_in_kharid").ToString) & "' "

                            j = takdata_execute_table.tak_Data(str)
                            If j > "" Then
                                takdata_execute_table.sqlExecute("update kharid set shomareh_factor_froshandeh=0 where  id='" & matn_sql(j) & "'")

                            End If
                        End If
                    Next
                    ' Reloads the lines that are left, using the same filter as
                    ' save_insert_afzayesh_kahesh.
                    grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.frosh_faktor('" & System.Convert.ToInt32(shomareh.Text) & "','" & matn_sql(tarikh_persianDatePicker.text) & "')  where not isnull(noe_ashkhas,0) =71 ")

                Catch ex As Exception
                    payam_msgbox(ex.Message)
                End Try
                ' Runs after a confirmed delete even when the Try block failed. This moves the
                ' form to the next factor.
                faktor_badi()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the image's effect, then acts on the image name. Names that match no check do nothing
    ''' beyond that.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        CType(e.Source, Image).Effect = Nothing
        ' For these images, when sabt is not checked, the box is checked and sabt_Click runs
        ' first. So factor_jadid runs sabt_Click and then factorjadid, while ghbli and badi never
        ' run sabt_Click.
        If (CType(e.Source, Image).Name.ToString = "factor_jadid" Or _
            CType(e.Source, Image).Name.ToString = "namayesh_sanad" Or _
           CType(e.Source, Image).Name.ToString = "namayesh_daftar" Or _
           CType(e.Source, Image).Name.ToString = "namayesh_motalebat" Or _
           CType(e.Source, Image).Name.ToString = "namayesh_motalebat_tala" Or _
           CType(e.Source, Image).Name.ToString = "image_exit") And Not sabt.ischecked Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)

        End If
        If CType(e.Source, Image).Name.ToString = "ghbli" Then faktor_ghabli()
        If CType(e.Source, Image).Name.ToString = "badi" Then faktor_badi()
        If CType(e.Source, Image).Name.ToString = "factor_jadid" Then factorjadid()
        If CType(e.Source, Image).Name.ToString = "avalin_factor" Then avalin_faktor()
        If CType(e.Source, Image).Name.ToString = "akharin_factor" Then akharin_faktor()
        If CType(e.Source, Image).Name.ToString = "delete_factor" Then _delete_kol_factor()
        If CType(e.Source, Image).Name.ToString = "bargasht_frosh" Then bargashtfrosh()
        If CType(e.Source, Image).Name.ToString = "image_print" Then chap_faktor()
    End Sub
    Private Sub namayesh_motalebat_tala_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat_tala.MouseDown

        Dim prog As String = payam_kod_bedehkaran_tala()

    End Sub
    Private Sub namayesh_motalebat_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat.MouseDown

        Dim prog As String = payam_kod_bedehkaran_ril(0)

    End Sub
    ''' <summary>
    ''' Does nothing while a tab other than the first is selected. Otherwise it picks a print
    ''' routine from user_noe_chap_frosh and noe_hesabdari.
    ''' </summary>
    Private Sub chap_faktor()

        If tab_control_1.SelectedIndex > 0 Then
            Exit Sub
        End If
        ' Values 8 to 10 become noe_print 1 to 3; for example, 9 gives 9 - 7 = 2. A value of 8 to
        ' 10 with noe_hesabdari other than 0 or 1 falls through to the Else branch.
        If user_noe_chap_frosh > 7 And user_noe_chap_frosh < 11 And noe_hesabdari = 0 Then
            ' The factor number and date are copied into the shared fields before the print
            ' control is built.
            shomareh_factor_frosh = shomareh.Text
            tarikh_factor_frosh = tarikh_persianDatePicker.text

            Dim faktor As New print_from_excel_tala
            faktor.noe_print = user_noe_chap_frosh - 7
            Dim power As New Win_Nemoneh With {.VerticalAlignment = Windows.VerticalAlignment.Center, .HorizontalAlignment = Windows.HorizontalAlignment.Center, .user_control = faktor}


        ElseIf user_noe_chap_frosh > 7 And user_noe_chap_frosh < 11 And noe_hesabdari = 1 Then
            shomareh_factor_frosh = shomareh.Text
            tarikh_factor_frosh = tarikh_persianDatePicker.text

            Dim faktor As New print_from_excel
            faktor.noe_print = user_noe_chap_frosh - 7
            Dim power As New Win_Nemoneh With {.VerticalAlignment = Windows.VerticalAlignment.Center, .HorizontalAlignment = Windows.HorizontalAlignment.Center, .user_control = faktor}
        ElseIf user_noe_chap_frosh = 7 Then

            print_faktor_tak_sefareshi()
        ElseIf user_noe_chap_frosh = 6 Then
            print_faktor_taki()
        Else
            ' Every value not handled above, including 0 to 5 and anything above 10, uses this
            ' routine.
            chap_faktor_rol_a4_a5_b5_sefareshi()

        End If


    End Sub
End Class
