' Shows the rows of one sales invoice, picked by number and date, and on request records the
' selected rows as returned goods in this fiscal year's purchase records, then optionally a cash
' payment of their total to the buyer. Both properties must be set before the window loads,
' because the load query and the return descriptions are built from them.
Imports System.Windows
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports
Public Class frosh_bargashti
    Public Property shomareh As String
    Public Property tarikh As String
    Private Sub frosh_bargashti_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Every row gets an entekhab column starting as 'True'; rows with noe_ashkhas 71 are left
        ' out, and a null noe_ashkhas counts as 0, so those rows stay.
        grid.ItemsSource = takdata_execute_table.databasetable("select 'True' as entekhab,* from dbo.frosh_faktor('" & Replace(shomareh, "'", "''") & "','" & Replace(tarikh, "'", "''") & "')   where not isnull(noe_ashkhas,0) =71  ")
        ' Only rows still marked 'True' stay visible, and the click handler walks visible rows
        ' only.
        grid.FilterString = "entekhab ='True'"
    End Sub
    Private Sub butt_pardakht_Click(sender As Object, e As RoutedEventArgs) Handles butt_pardakht.Click
        'بابت هر ایتم بعنوان کالای برگشتی ثبت میشه.اگر از من پرسیدید که چرا من برگشتی رو تو کوتاه مدت ثبت کردم میگم چون قبلا روش کار کرده بودم.تو میتونی تو بلند مدت خرید ثبت بشه
        'مشتری رو به عنوان بدهکار خرید ثبت می کنه و در همون لحظه به عنوان پرداخت وجه نقد ثبت میکنه . این یعنی یک کالای برگشتی که خریدار بدهکاره و فورا پرداختی به همون مقدار تسویه کرده . 
        If grid.VisibleRowCount = 0 Then Return
        ' A result of 6 is the Yes answer; any other answer does nothing.
        If module_payamha.msgbox_hazf(" آیا مایلید که این فاکتور برگشت داده شود و وجه مربوطه به خریدار نقدا پرداخت شود ؟ ", 4, "برگشت کالا") = 6 Then
            ' An earlier return is found by its description text in this fiscal year. Any
            ' non-empty sum of ids means one exists, so a second return is refused.
            If takdata_execute_table.tak_Data("select sum(id)  from kharid  where bayegani ='" & Module_dadeha.sal_mali & "'  and  sharh_kala_dar_in_kharid=N'برگشتی از ف ش" & Replace(shomareh, "'", "''") & "در" & Replace(Right(tarikh, 5), "'", "''") & "'") > "" Then
                module_payamha.payam_msgbox("برای این فاکتور یک بار برگشتی صادر شده است ")
            Else
                ' The next number is the latest factor number (by date, then number) plus one. For
                ' example, a latest of 57 gives 58, and an empty year gives 0 + 1 = 1. All rows of
                ' this return share it.
                Dim shomareh_b As Integer = Convert.ToInt32(takdata_execute_table.tak_Data(" select isnull(( select top(1) shomareh_factor  from kharid  where bayegani ='" & Module_dadeha.sal_mali & "'   order by tarikh desc ,shomareh_factor desc ),0) ")) + 1
                Dim arzesh_ = 0.0
                For n = 0 To grid.VisibleRowCount - 1
                    If grid.GetCellValue(n, "entekhab") = "True" Then
                        Try
                            Dim kod_anbar_ = grid.GetCellValue(n, "kod_anbar")
                            Dim kod_kala_ = grid.GetCellValue(n, "kod_kala")
                            Dim tedad_ = grid.GetCellValue(n, "tedad")
                            Dim arzesh_kol As Double = grid.GetCellValue(n, "arzesh_kol")
                            Dim kod_kharid = grid.GetCellValue(n, "kod_kharidar")
                            ' Row totals are summed for the payment step; for example, rows of
                            ' 2,000 and 3,000 give 5,000.
                            arzesh_ += arzesh_kol
                            Dim q As Boolean = StoredProcedures.buoght_insert("3", Module1.tarikh_roz_sal(), shomareh_b, kod_kharid, "", 13, Module_dadeha.id_user, 0, "01", "", "False", 0, Module_dadeha.id_user, Module_dadeha.id_user, Module_dadeha.id_user, "", "", kod_anbar_, kod_kala_, "برگشتی از ف ش" & shomareh & "در" & Right(tarikh, 5), 0, tedad_, "0", "0", "0", "0", "0", arzesh_kol, 0, 0, 0, True, "0")
                            ' A failed insert stops the loop and leaves before the payment step
                            ' and before closing the window.
                            If q = False Then module_payamha.payam_msgbox("ثبت برگشت کالا انجام نشد") : Exit Sub
                        Catch ex As Exception
                            module_payamha.payam_msgbox("ثبت برگشت کالا انجام نشد") : Exit Sub
                        End Try
                    End If
                Next

                If MsgBox("آيا مايليد مبلغ " & Module1.format_number_ril(arzesh_) & " ریال نقدا پرداخت شود ", MsgBoxStyle.YesNo, "پرداخت وجه") = MsgBoxResult.Yes Then
                    ' The payment number follows the same latest-plus-one rule in the pardakht
                    ' table.
                    Dim shomareh_pardakht_ As Integer = Convert.ToInt32(takdata_execute_table.tak_Data(" select isnull(( select top(1) shomareh  from pardakht  where bayegani ='" & Module_dadeha.sal_mali & "'   order by tarikh desc ,shomareh desc ),0) ")) + 1
                    ' The payee comes from the grid's current row, not from each returned row.
                    Dim kod_kahid_ = CType(grid.CurrentItem, DataRowView)("kod_kharidar")
                    Dim q As Boolean = StoredProcedures.pardakht_insert(Convert.ToInt32(shomareh_pardakht_), Module1.tarikh_roz_sal(), kod_kahid_, "1", Module1.tarikh_roz_sal(), "پرداخت وجه نقد بابت اقلام برگشتی از ف ش" & shomareh & "در" & Right(tarikh, 5), "0", arzesh_, "", "", "", "", Module_dadeha.id_user, Module_dadeha.id_user, "0", "")
                    If q Then module_payamha.payam_msgbox("پرداخت مبلغ " & Module1.format_number_ril(arzesh_) & " ریال ثبت شد 0") Else module_payamha.payam_msgbox("ثبت پرداخت انجام نشد . مبلغ برگشتی به حساب بستانکار مشتری منظور شد")
                Else
                    module_payamha.payam_msgbox("مبلغ برگشتی به حساب بستانکار مشتری منظور شد . برای پرداخت  میتوانید در قسمت پرداخت اقدام بفرمائید")
                End If
                Me.Close()
            End If
        End If
    End Sub
End Class
