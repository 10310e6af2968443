' Spreads an invoice-wide extra cost (a positive amount) or discount (a negative amount) across
' the purchase lines of the invoice currently shown. The handler reads the invoice total and
' scales each qualifying line by the same ratio. It then re-reads the total, puts the rounding
' remainder onto one line and refreshes the grid. Every query picks lines by the date picker text
' and the invoice number box, so both must show the target invoice before the click. A line's
' value sits in ojrat_ril when that is positive, otherwise in arzesh_kol, and every step keeps
' that split.
Imports System.Drawing.Printing
Imports System.Windows
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.NavBar
Imports clas_welrarel
Imports System.Management
Imports System.Printing
Imports DevExpress.XtraPrinting
Imports System.Drawing
Partial Public Class form_kharid
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' The steps must run in order: total, both scalings, re-read total, then adjustment, because
    ''' the remainder is measured only after both scalings.
    ''' </summary>
    Private Sub sarshekan_kerayeh_takhfif_Click(sender As Object, e As RoutedEventArgs) Handles sarshekan_kerayeh_takhfif.Click
     
   
        Try
            Dim moblagh_kol_takhfif As Double = inputbox_payam("سرشکن هزینه های فاکتور به کالاها", "مبلغ هزینه (به صورت معمولی) یا مبلغ تخفیف را (به صورت منفی) وارد کنید", 0)
            ' An entry of zero does nothing, and the work runs only while sabt is unchecked.
            If moblagh_kol_takhfif <> 0 And sabt.ischecked = False Then

                 
                ' Lines with nahveh_tasvieh 13, a set tolidi flag or type 103 are left out here
                ' and in every later query.
                Dim sql As String = "select sum(case when ojrat_ril>0 then ojrat_ril else arzesh_kol end ) from kharid " & _
            " where  bayegani='" & sal_mali & "' and isnull(nahveh_tasvieh,0)<>13  and  kod_noe_kharid in(0,1,2,3) and   tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'" & _
               " and shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "' and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103 "
                Dim moblagh_kol_kharid As Double = tak_Data(sql)

                Dim pyam As String = "آیا مایلید مبلغ فاکتور به  " & String.Format("{0:#,#}", moblagh_kol_kharid + moblagh_kol_takhfif) & " ریال تغییر کند و مبلغ " & String.Format("{0:#,#}", moblagh_kol_takhfif) & " ریال به تمام اقلام خریداری این فاکتور سرشکن شود ؟"
                Dim natijeh As Integer = msgbox_hazf(pyam, 4, "تخفیفات و اضافات کلی فاکتور")
                ' msgbox_hazf gets 4 for Yes/No buttons, and the run goes on only on 6, the Yes
                ' result.
                If Not natijeh = 6 Then
                    Return

                End If
                ' This check comes before the division, so a zero invoice total cannot produce an
                ' infinite ratio.
                If moblagh_kol_kharid = 0 Then payam_msgbox("جمع فاکتور برابر صفر است") : Return
                ' For example, a total of 1,000,000 and an entry of -50,000 give a ratio of -0.05,
                ' so a 300,000 line becomes 285,000 and the target total is 950,000.
                Dim ratio As Double = moblagh_kol_takhfif / moblagh_kol_kharid

                ' convert(int) truncates each line toward zero, so the new sum can fall short of
                ' the target by up to about one rial per line.
                ' This runs before the ojrat_ril update, so a line whose ojrat_ril is truncated to
                ' 0 there is not also scaled here on arzesh_kol.
                sql = "update kharid  set arzesh_kol =convert(int,(arzesh_kol + " & ratio & " * arzesh_kol))" & _
                " where ojrat_ril =0  and   kod_noe_kharid in(0,1,2,3) and   tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "' " & _
                " and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103 and isnull(nahveh_tasvieh,0)<>13  "
                tak_Data(sql)
                ' Lines that carry ojrat_ril get the same scaling on that column instead.
                sql = "update kharid  set ojrat_ril =convert(int,(ojrat_ril + " & ratio & " * ojrat_ril))" & _
                " where ojrat_ril >0  and   kod_noe_kharid in(0,1,2,3) and   tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "' " & _
                " and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103  and isnull(nahveh_tasvieh,0)<>13 "
                tak_Data(sql)
                sql = "select sum(case when ojrat_ril>0 then ojrat_ril else arzesh_kol end ) from kharid " & _
            " where  bayegani='" & sal_mali & "' and isnull(nahveh_tasvieh,0)<>13  and  kod_noe_kharid in(0,1,2,3) and   tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'" & _
               " and shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "' and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103  and isnull(nahveh_tasvieh,0)<>13 "

                Dim moblagh_jadid As Double = tak_Data(sql)
                ' This is the remainder left by truncation: if the scaled lines sum to 949,998
                ' against a 950,000 target, tafazol is 2.
                Dim tafazol As Double = ((moblagh_kol_kharid + moblagh_kol_takhfif) - moblagh_jadid)
                ' top(1) without an order puts the whole difference on one arbitrary line, on the
                ' column that holds its value.
                sql = "update top(1)  kharid  set arzesh_kol =case when ojrat_ril>0 then arzesh_kol else arzesh_kol + " & tafazol & " end, ojrat_ril =case when ojrat_ril>0 then ojrat_ril + " & tafazol & " else ojrat_ril end  where kod_noe_kharid in(0,1,2,3)" & _
                " and   tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "'" & _
                " and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103 and isnull(nahveh_tasvieh,0)<>13 "
                tak_Data(sql)


                ' Reloads the grid so it shows the rewritten line values.
                grid_update()

                payam_msgbox("مبلغ فوق به تمامی اقلام خرید سرشکن و اصلاح شد")


            End If


        Catch ex As Exception
            ' Any error from the input, the queries or the updates ends the run and shows its
            ' message.
            payam_msgbox(ex.Message)
        End Try
    End Sub
End Class
