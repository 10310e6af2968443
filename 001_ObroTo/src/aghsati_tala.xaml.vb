' Shows a person's account statement next to an editable installment plan, weighs both by days to
' a common date, and derives a monthly difference plus a penalty or bonus from it. The constructor
' stores the person code and opens the window modally. Loaded fills both grids, drops zero-amount
' installments and then enables mohasebeh, which grid navigation and row deletions call to refresh
' every total. save_ok links the save button to the Unloaded handler so that the plan is written
' once per close. buttn_manzor_to_hesab turns the computed amount into an accounting document
' through stored procedures.
Imports System.Windows.Forms
Imports System.Windows.Input
Imports System.Windows.Controls
Imports DevExpress.Xpf.Grid

Public Class aghsati_tala
    ''' <summary>
    ''' Person code used in every query of this window; single quotes are doubled each time it is
    ''' put into SQL text.
    ''' </summary>
    Private ReadOnly _kod_ashkhas As String
    ''' <summary>
    ''' start stays False until Loaded has filled both grids, so current-item events raised while
    ''' grid is being filled return early from mohasebeh instead of computing against an empty
    ''' grid1.
    ''' </summary>
    Dim start, save_ok As Boolean
    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown, image_refresh.MouseDown
        If CType(e.Source, System.Windows.Controls.Image).Name.ToString = "image_exit" Then
            Me.Close()
        End If
        If CType(e.Source, System.Windows.Controls.Image).Name.ToString = "image_refresh" Then
            ' Refresh reloads only the statement grid; grid1 and the totals are left as they are
            ' until the next grid event calls mohasebeh.
            grid.ItemsSource = takdata_execute_table.databasetable("select bedehi_talaei/1000 as bedehi_talaei1,talab_talaei/1000 as talab_talaei1,mandeh_tala/1000 as mandeh_tala1,* from dbo.sorat_hesab_tarikh_vagheei('" & Replace(_kod_ashkhas, "'", "''") & "'," & noe_hesabdari & ") where bedehi_talaei+talab_talaei>0")
        End If
    End Sub
    Public Sub New(ByVal kod_ashkhas As String)

        InitializeComponent()
        Me.Uid = "صورتحساب اشخاص"
        ' The code must be stored before ShowDialog, because Loaded reads it while the dialog is
        ' already running. New does not return until the window closes.
        _kod_ashkhas = kod_ashkhas
        Me.ShowDialog()
    End Sub

    Private Sub aghsati_tala_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Amount columns are divided by 1000 into the ...1 aliases that mohasebeh reads, and rows
        ' with no debit and no credit are filtered out.
        grid.ItemsSource = takdata_execute_table.databasetable("select bedehi_talaei/1000 as bedehi_talaei1,talab_talaei/1000 as talab_talaei1,mandeh_tala/1000 as mandeh_tala1,* from dbo.sorat_hesab_tarikh_vagheei('" & Replace(_kod_ashkhas, "'", "''") & "'," & noe_hesabdari & ") where bedehi_talaei+talab_talaei>0")
        name_kharidar.Content = takdata_execute_table.tak_Data("select name from ashkhas where id='" & Replace(_kod_ashkhas, "'", "''") & "'")
        ' Installments with a null or zero amount are deleted before grid1 is loaded, so the plan
        ' shows only rows that carry an amount.
        takdata_execute_table.sqlExecute("delete  hesab_aghsati  where kod_kharidar='" & Replace(_kod_ashkhas, "'", "''") & "' and isnull(ril,0)=0")
        grid1.ItemsSource = takdata_execute_table.databasetable("select * from hesab_aghsati where kod_kharidar='" & Replace(_kod_ashkhas, "'", "''") & "' and noe_ghest =1")
        ' Set only after both grids have their data; the mohasebeh call right after it is the
        ' first one that really computes.
        start = True
        mohasebeh()
    End Sub

    Private Sub aghsati_tala_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Closing without pressing save still replaces the stored plan with the grid contents. save_ok
    ''' is set only by the save button, to stop a second write here; any later change clears it.
    ''' </summary>
    Private Sub aghsati_tala_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        If save_ok Then Return
        takdata_execute_table.sqlExecute("delete  hesab_aghsati  where kod_kharidar='" & Replace(_kod_ashkhas, "'", "''") & "'  and noe_ghest =1 ")
        save_data()
    End Sub

    Private Sub hazf_radif_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles hazf_radif.Click
        ' Deletes only the focused statement row in the grid, not in the database; the totals are
        ' recomputed right away.
        If grid.IsValidRowHandle(view.FocusedRowHandle) Then
            view.DeleteRow(view.FocusedRowHandle)
            mohasebeh()
        End If
    End Sub

    Private Sub hazf_ta_in_radif_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles hazf_ta_in_radif.Click
        Try

            ' Removes every row above the current one by repeatedly deleting row handle 0 until
            ' the top row's radif matches the selected one; the selected row itself stays. The
            ' loop bound is read once, so the loop ends after at most the starting row count. Any
            ' error, such as no current row, is ignored.
            Dim id_selected As String = CType(grid.CurrentItem, System.Data.DataRowView)("radif").ToString
            For i As Integer = 0 To grid.VisibleRowCount - 1
                view.MoveFocusedRow(0)
                grid.SelectItem(view.FocusedRowHandle)
                If grid.GetCellValue(0, "radif").ToString = id_selected Then Exit For
                view.DeleteRow(0)
            Next i
            mohasebeh()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub mohasebeh()
        Try
            ' Any recomputation counts as a change, so after saving, even moving to another cell
            ' makes Unloaded write the plan again.
            save_ok = False
            Dim i As Integer
            If start = False Then Return

            Dim Cls_date As New Class_date
            Dim mandeh_hesab_kol As Double
            Dim pol_roz_ma, pol_roz_kharidar As Double
            ' The reference date starts at today's date and is raised to the latest due date in
            ' grid1. Dates are compared as strings, so this relies on the fixed positions that
            ' chek_tarikh checks (month at characters 6-7, day at 9-10).
            Dim date_kom_tarin As String = tarikh_roz

            Try
                For i = 0 To grid1.VisibleRowCount - 1
                    If chek_tarikh(grid1.GetCellValue(i, "tarikh_sarresid")) = False Then
                        payam_msgbox("تاریخ اشتباه است")
                        ' A bad due date stops the whole computation and leaves the labels showing
                        ' their previous values.
                        Return
                    End If
                    If grid1.GetCellValue(i, "tarikh_sarresid") > date_kom_tarin Then date_kom_tarin = grid1.GetCellValue(i, "tarikh_sarresid")
                Next
            Catch ex As Exception
            End Try

            If date_kom_tarin = "" Then date_kom_tarin = tarikh_roz
            ' Each statement row is weighted by the days from its date to the reference date. For
            ' example, a debit of 2 with 10 days adds 20 to pol_roz_ma, and a credit adds to
            ' pol_roz_kharidar the same way. The balance sums every debit minus every credit,
            ' whatever their sign.
            For i = 0 To grid.VisibleRowCount - 1
                Dim tedad_roz As Integer
                Try
                    tedad_roz = Cls_date.date_dif(CType(grid.GetCellValue(i, "tarikh"), Object).ToString, date_kom_tarin.ToString)
                Catch ex As Exception
                    payam_msgbox("تاریخ اشتباه است")
                    Exit Sub
                End Try
                If CType(grid.GetCellValue(i, "bedehi_talaei1"), Double) > 0 Then pol_roz_ma += (tedad_roz * CType(grid.GetCellValue(i, "bedehi_talaei1"), Double))
                If CType(StoredProcedures.num(CType(grid.GetCellValue(i, "talab_talaei1"), Object).ToString), Double) > 0 Then pol_roz_kharidar += (tedad_roz * CType(grid.GetCellValue(i, "talab_talaei1"), Double))
                mandeh_hesab_kol = CType(mandeh_hesab_kol, Double) + CType(CType(grid.GetCellValue(i, "bedehi_talaei1"), Double), Double) - CType(CType(grid.GetCellValue(i, "talab_talaei1"), Double), Double)
            Next
            Dim jam_girandegan As Double = 0
            ' Each installment counts as a credit by the customer, weighted by days from its due
            ' date. An amount of 5 due 4 days before the reference date adds 20, which would
            ' cancel the debit in the example above.
            For i = 0 To grid1.VisibleRowCount - 1
                Dim tedad_roz As Integer
                Try
                    tedad_roz = Cls_date.date_dif(CType(grid1.GetCellValue(i, "tarikh_sarresid"), Object).ToString, date_kom_tarin.ToString)
                Catch ex As Exception
                    payam_msgbox("تاریخ اشتباه است")
                    Exit Sub
                End Try
                pol_roz_kharidar += (tedad_roz * CType(grid1.GetCellValue(i, "ril"), Double))
                jam_girandegan += CType(grid1.GetCellValue(i, "ril"), Double)
            Next

            mandeh_hesab.Content = String.Format("{0:N3}", mandeh_hesab_kol)
            jam_ghest.Content = String.Format("{0:N3}", jam_girandegan)
            mandeh_ghest_bandi_nashodeh.Content = String.Format("{0:N3}", mandeh_hesab_kol - jam_girandegan)

            pol_ma.Content = String.Format("{0:N3}", pol_roz_ma)
            pol_kharidar.Content = String.Format("{0:N3}", pol_roz_kharidar)
            mandeh_pol_roz.Content = String.Format("{0:N3}", pol_roz_ma - pol_roz_kharidar)
            ' The day-weighted difference divided by 30 gives a monthly figure. With a difference
            ' of 300 this shows 10, and with text_darsad at 2 the penalty on the next line becomes
            ' 10 × 0.02 = 0.2.
            mandeh_pol_mah.Content = String.Format("{0:N0}", (pol_roz_ma - pol_roz_kharidar) / 30)

            text_jarimeh.EditValue = ((pol_roz_ma - pol_roz_kharidar) / 30) * (text_darsad.EditValue / 100)

            ' A positive result picks the first label; zero or a negative result picks the second.
            If text_jarimeh.EditValue > 0 Then
                label_jarimeh_daramad.Content = "ریال اختلاف نسیه  "
            Else
                label_jarimeh_daramad.Content = "ریال پاداش  "

            End If
            ' Ratio of the day-weighted difference to the balance. A zero balance gives Infinity
            ' or NaN from the Double division rather than an error.
            text_rasi.EditValue = (pol_roz_ma - pol_roz_kharidar) / mandeh_hesab_kol

        Catch ex As Exception

        End Try

    End Sub

    Private Sub hazf_ta_in_radif2_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles hazf_ta_in_radif2.Click
        Try
            ' Same top-down deletion as hazf_ta_in_radif_Click, but on grid1, matching rows by id.
            Dim id_selected As String = CType(grid1.CurrentItem, System.Data.DataRowView)("id").ToString
            For i As Integer = 0 To grid1.VisibleRowCount - 1
                view1.MoveFocusedRow(0)
                grid1.SelectItem(view1.FocusedRowHandle)
                If grid1.GetCellValue(0, "id").ToString = id_selected Then Exit For
                view1.DeleteRow(0)
            Next i
            mohasebeh()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub hazf_radif1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles hazf_radif1.Click
        ' Deletes only from grid1; the database changes when the plan is saved or the window is
        ' unloaded.
        If grid1.IsValidRowHandle(view1.FocusedRowHandle) Then
            view1.DeleteRow(view1.FocusedRowHandle)
            mohasebeh()
        End If
    End Sub

    Private Sub buttn_manzor_to_hesab_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles buttn_manzor_to_hesab.Click
        Dim i As Integer
        Dim kod_ashkhas As String
        Dim shomareh_update_asnad_tala As Integer

        ' Radio button unchecked means the gold branch. It starts with account code 1014, which
        ' the positive case replaces with 1013.
        If RadioButton_ril.IsChecked = False Then ' tala

            kod_ashkhas = "1014"
            Try
                ' The new document number is the year's highest shomareh_update plus 1. If the
                ' lookup fails, the number stays 0 and the document is numbered 1.
                shomareh_update_asnad_tala = takdata_execute_table.tak_Data("select max(shomareh_update ) from hesab_asnad_auto where bayegani='" & sal_mali & "'")
            Catch ex As Exception
            End Try

            If text_jarimeh.EditValue > 0 Then ' asnad pas andaz

                kod_ashkhas = "1013"
                Dim mablaghe_jarimeh_24_ayar As Double
                ' 750 / 750 cancels, so the amount is the penalty times mazaneh_tala / 4.33152. A
                ' penalty of 2 gives 2 × mazaneh_tala / 4.33152.
                mablaghe_jarimeh_24_ayar = text_jarimeh.EditValue * 750 / 750 * (mazaneh_tala / 4.331519999999999)

                takdata_execute_table.sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")

                takdata_execute_table.tak_Data(" exec dbo.sanad_tabdilat_tala '" & shomareh_update_asnad_tala + 1 & "','" & shomareh_update_asnad_tala + 1 & "','" & tarikh_roz & "','" & _
                     sal_mali.ToString & "','" & Replace(_kod_ashkhas, "'", "''") & "','" & CType(text_jarimeh.EditValue, Double) & "','" & 750 & "','" & mablaghe_jarimeh_24_ayar & "','" & kod_ashkhas & "','" & id_user.ToString & "',0")

                payam_msgbox("سند حسابداری صادر شد . شما میتوانید سند را در بخش تبادلات  طلا و ریال   طی سند شماره  " & CType(shomareh_update_asnad_tala + 1, String) & " مشاهده کنید ")
            End If
            ' The negative case sends the absolute value of the penalty. A zero penalty issues no
            ' document in either branch.
            If text_jarimeh.EditValue < 0 Then ' asnad az bes andaz

                Dim mablaghe_jarimeh_24_ayar As Double
                mablaghe_jarimeh_24_ayar = CType(text_jarimeh.EditValue, Double) * -1 * 750 / 750 * (mazaneh_tala / 4.331519999999999)

                takdata_execute_table.tak_Data(" exec dbo.sanad_tabdilat_tala '" & shomareh_update_asnad_tala + 1 & "','" & shomareh_update_asnad_tala + 1 & "','" & tarikh_roz & "','" & _
                                    sal_mali.ToString & "','" & Replace(_kod_ashkhas, "'", "''") & "','" & CType(text_jarimeh.EditValue, Double) * -1 & "','" & 750 & "','" & mablaghe_jarimeh_24_ayar & "','" & kod_ashkhas & "','" & id_user.ToString & "',0")
                payam_msgbox("سند حسابداری صادر شد . شما میتوانید سند را در بخش تبادلات  طلا و ریال   طی سند شماره  " & CType(shomareh_update_asnad_tala + 1, String) & " مشاهده کنید ")

            End If

        End If

        If RadioButton_ril.IsChecked = True Then ' ril

            ' The cash branch posts the same converted amount through enteghal_bank_va_sandogh,
            ' with the customer's name in the description. The positive and negative cases differ
            ' in the first argument, the account codes and the side on which the customer code is
            ' placed.
            If text_jarimeh.EditValue > 0 Then ' asnad pas andaz

                Dim mablaghe_jarimeh_24_ayar As Double
                mablaghe_jarimeh_24_ayar = text_jarimeh.EditValue * 750 / 750 * (mazaneh_tala / 4.331519999999999)

                takdata_execute_table.sqlExecute("exec dbo.enteghal_bank_va_sandogh 2, 0,  '239600' , '" & tarikh_roz & "','" & Replace(_kod_ashkhas, "'", "''") & "','" & 0 & "','" & _
                "26" & "','" & mablaghe_jarimeh_24_ayar & "','بابت اختلاف نسیه (طلا) از " & Replace(Convert.ToString(name_kharidar.Content), "'", "''") & "','" & id_user.ToString & "'")
                takdata_execute_table.sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
                payam_msgbox("سند حسابداری صادر شد - اصل سند  میتوانید را در فرم سایر دریافتها و پرداخت ها و جابجائی  حسابها  مشاهده کنید  ")
            End If
            If text_jarimeh.EditValue < 0 Then ' asnad az bes andaz

                Dim mablaghe_jarimeh_24_ayar As Double
                mablaghe_jarimeh_24_ayar = CType(text_jarimeh.EditValue, Double) * -1 * 750 / 750 * (mazaneh_tala / 4.331519999999999)

                takdata_execute_table.sqlExecute("exec dbo.enteghal_bank_va_sandogh 1, 0, '500239', '" & tarikh_roz & "','" & _
                "26" & "','" & 0 & "','" & Replace(_kod_ashkhas, "'", "''") & "','" & _
                mablaghe_jarimeh_24_ayar & "','بابت اختلاف نسیه (طلا) به  " & Replace(Convert.ToString(name_kharidar.Content), "'", "''") & "','" & id_user.ToString & "'")
                takdata_execute_table.sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
                payam_msgbox("سند حسابداری صادر شد - اصل سند  میتوانید را در فرم سایر دریافتها و پرداخت ها و جابجائی  حسابها  مشاهده کنید  ")
            End If
        End If

    End Sub

    Private Sub grid_CurrentColumnChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        mohasebeh()
    End Sub

    Private Sub grid_CurrentItemChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        mohasebeh()
    End Sub

    Private Sub grid1_CurrentColumnChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid1.CurrentColumnChanged
        Try
            mohasebeh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub grid1_CurrentItemChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid1.CurrentItemChanged
        mohasebeh()
    End Sub

    Private Sub view1_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view1.CellValueChanged
        ' Only edits in the installment grid clear the flag here; mohasebeh clears it as well.
        save_ok = False
    End Sub

    Private Sub text_darsad_EditValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles text_darsad.EditValueChanging
        Try
            ' Uses e.NewValue because text_darsad.EditValue still holds the old percent at this
            ' point. The formatted label texts are converted back to Double, and a failed
            ' conversion leaves the penalty unchanged.
            text_jarimeh.EditValue = ((CType(pol_ma.Content, Double) - CType(pol_kharidar.Content, Double)) / 30) * (e.NewValue / 100)
        Catch ex As Exception
        End Try


    End Sub

    Private Sub button_save_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_save.Click
        ' The old plan of type 1 is deleted first because save_data only inserts; without the
        ' delete each save would add duplicate rows.
        takdata_execute_table.sqlExecute("delete  hesab_aghsati  where kod_kharidar='" & Replace(_kod_ashkhas, "'", "''") & "'  and noe_ghest =1 ")
        save_data()
        save_ok = True
    End Sub
    Private Sub save_data()
        ' Every row of the table is stored, also rows that a filter or the search panel hides.
        For Each r As DataRow In CType(grid1.ItemsSource, DataTable).Select()
            ' Rows with an empty or zero amount are skipped, so they do not survive a save.
            If Not IsDBNull(r("ril")) AndAlso r("ril") <> 0 Then
                Dim sql As Object
                sql = "INSERT INTO hesab_aghsati (kod_kharidar, tarikh_sarresid, ril,noe_ghest) VALUES ('" & Replace(_kod_ashkhas, "'", "''") & "','" & _
                Replace(Convert.ToString(r("tarikh_sarresid")), "'", "''") & "','" & Replace(Convert.ToString(r("ril")), "'", "''") & "',1)"
                takdata_execute_table.sqlExecute(sql)
            End If
        Next
    End Sub
    Function chek_tarikh(ByVal tarikh As String) As Boolean
        ' Months come from characters 6-7 and days from 9-10, compared as strings. A month over
        ' 12, a day over 30 in months after 06, or a day over 29 in months after 11 is rejected.
        ' "1400/07/31" and "1400/12/30" both fail, while "1400/06/31" passes.
        If tarikh = "" Then Return False
        If Mid(tarikh, 6, 2) > "12" Then Return False ' az sale 96 padid amad baraye az yek ta 12
        If Mid(tarikh, 6, 2) > "06" And Mid(tarikh, 9, 2) > "30" Then Return False
        If Mid(tarikh, 6, 2) > "11" And Mid(tarikh, 9, 2) > "29" Then Return False
        Return True
    End Function


    Private Sub noe_ril_tala_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles noe_ril_tala.MouseDown
        ' Creates an aghsati for the same person code; the instance is not kept.
        Dim aghsati As New aghsati(_kod_ashkhas)
    End Sub
End Class
