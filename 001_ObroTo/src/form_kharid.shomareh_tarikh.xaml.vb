' Lets the user change the number and date of the purchase invoice shown on the form, then moves
' its stored rows to the new key. Clicking the control opens a dialog filled with the current
' values. When the dialog closes, a handler checks for a clash with an existing invoice, rekeys
' the kharid and hesab_asnad_auto rows, and reposts the invoice through sabt_faktor.
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Docking


Partial Public Class form_kharid
    Inherits System.Windows.Controls.UserControl

#Region "Change Old"


    Private Sub shomareh_tarikh_Click_ordibahesht_ali(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles shomareh_tarikh.Click

        ' The clicked control holds the old key, date in Uid and number in Text, and every later
        ' WHERE clause uses it.
        Dim tarikh_old = sender.Uid
        Dim shomareh_old = sender.Text


        Dim obj1 As New shomareh_tarikh_chang

        obj1.shomareh = shomareh_old
        obj1.tarikh = tarikh_old

        ' The handler is attached before ShowDialog so that it runs when the dialog closes. If
        ' both values are unchanged, it ends without touching the database.
        AddHandler obj1.Closed, Sub()
                                    If tarikh_old = obj1.tarikh And shomareh_old = obj1.shomareh Then Return

                                    Dim shomareh_factor = obj1.shomareh

                                    Dim tarikh_kharid = obj1.tarikh
                                    ' Counts purchase rows already under the new key, using the
                                    ' same filters as the updates. If any exist, any answer but 6
                                    ' abandons the change; otherwise the rows are merged under
                                    ' that key.
                                    If takdata_execute_table.tak_Data("select count(id) from kharid  where tarikh='" + sql_matn(tarikh_kharid) + "' and shomareh_factor= '" & sql_matn(shomareh_factor) & "' and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103 and isnull(nahveh_tasvieh,0)<>13    ") > "0" Then
                                        If Not msgbox_hazf("با این شماره و تاریخ قبلا فاکتور صادر شده و ثبت شده است . آیا مایلید این فاکتور هم به فاکتور قبلی اضافه شود؟", 4, "کنترل فاکتورها") = 6 Then Return
                                    End If

                                    shomareh.Text = shomareh_factor
                                    tarikh_persianDatePicker.text = tarikh_kharid
                                    ' Before the rows are rekeyed, they are marked unposted and
                                    ' the procedure runs for the old date and number.
                                    sqlExecute("update kharid set sabt_hesabdari=0   where  kod_noe_kharid in(0,1,2,3) and   tarikh='" & sql_matn(tarikh_old) & "' and shomareh_factor= '" & sql_matn(shomareh_old) & "' and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103 and isnull(nahveh_tasvieh,0)<>13 ")
                                    sqlExecute("exec dbo.update_asnad_kharid_kol 3,'" & sql_matn(tarikh_old) & "','" & sql_matn(shomareh_old) & "'")

                                    Dim str As String = "update kharid set tarikh='" + sql_matn(tarikh_persianDatePicker.text) + "',shomareh_factor= '" + sql_matn(shomareh.Text) + "'   where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & sql_matn(tarikh_old) & "' and shomareh_factor= '" & sql_matn(shomareh_old) & "' and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103 and isnull(nahveh_tasvieh,0)<>13 "

                                    Try
                                        ' sqlExecute hides every error, so tak_Data runs it and the failure reaches the catch.
                                        takdata_execute_table.tak_Data(str)
                                    Catch ex As Exception
                                        shomareh.Text = shomareh_old
                                        tarikh_persianDatePicker.text = tarikh_old
                                        ' The rows stay under the old key: post them there again.
                                        sabt_faktor()
                                        msgbox1(ex.Message, "", 0)
                                        Return
                                    End Try
                                    ' Automatic voucher rows for the current year with corrector
                                    ' code 333 that still carry the old key are given the new one.
                                    sqlExecute("update  hesab_asnad_auto  set tarikh_factor  ='" & sql_matn(tarikh_persianDatePicker.text) & "',tarikh  ='" & sql_matn(tarikh_persianDatePicker.text) & "',shomareh_factor='" & sql_matn(shomareh.Text) & "',atf='" & sql_matn(shomareh.Text) & "'  " & " where bayegani='" & sal_mali & "'  and kod_eslah_konandeh =333 and   tarikh='" & sql_matn(tarikh_old) & "' and shomareh_factor= '" & sql_matn(shomareh_old) & "' ")


                                    ' Reposts under the new key, clears tarikh_shomareh_old and
                                    ' redisplays the invoice.
                                    sabt_faktor()
                                    tarikh_shomareh_old = ""
                                    msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
                                    namayesh_factor()
                                End Sub

        obj1.ShowDialog()

    End Sub



#End Region

End Class
