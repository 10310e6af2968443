' Builds a gold-position summary window from one database result. The Loaded handler reads the row
' returned by dbo.sorat_vazeiat_tala() into the class fields. It then fills rows of weight (m),
' rial amount (f) and rate (r) labels for opening stock, purchases, sales, receipts, payments and
' their net balances. Weights are divided by 1000 for display, and rates are rial divided by
' weight, times 1000. A final row compares the net stock valued at arzesh_roz_tala against its
' book amount. The sign of several totals picks caption text and a red or green background.
Imports System.Data.SqlClient
Imports System.Windows.Input
Imports System.Windows.Media

Public Class sorat_tala

    ''' <summary>
    ''' Class-level totals that only the Loaded handler sets. They stay at zero when the query
    ''' returns no rows.
    ''' </summary>
    Dim aval_mandeh_vazn As Double
    Dim aval_mandeh_ril As Double
    Dim aval_vazn As Double
    Dim aval_ril As Double
    Dim kharid_vazn As Double
    Dim kharid_ril As Double
    Dim frosh_vazn As Double
    Dim frosh_ril As Double
    Dim daryaft_vazn As Double
    Dim daryaft_ril As Double
    Dim pardakht_vazn As Double
    Dim pardakht_ril As Double
    Dim ojrat_daryafti_vazn As Double
    Dim ojrat_daryafti_ril As Double
    Dim ojrat_pardakhti_vazn As Double
    Dim ojrat_pardakhti_ril As Double

    Private Sub sorat_tala_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

      
        ' Each row overwrites every field, so with several rows only the last one's values are
        ' shown. With no rows the fields stay zero and mandeh_aval_bedehi keeps its designer
        ' caption.
        For Each dr As DataRow In takdata_execute_table.databasetable(" select * from  dbo.sorat_vazeiat_tala() ").Select.ToList

            ' The opening balance is negated on read. Every later sum and sign test, including the
            ' check just below and m14/m7, uses this flipped sign.
            aval_mandeh_vazn = -dr("aval_mandeh_vazn")
            aval_mandeh_ril = -dr("aval_mandeh_ril")

            aval_vazn = dr("aval_vazn")
            aval_ril = dr("aval_ril")

            kharid_vazn = dr("kharid_vazn")
            kharid_ril = dr("kharid_ril")

            frosh_vazn = dr("frosh_vazn")
            frosh_ril = dr("frosh_ril")

            daryaft_vazn = dr("dardaft_vazn")
            daryaft_ril = dr("daryaft_ril")

            pardakht_vazn = dr("pardakht_vazn")
            pardakht_ril = dr("pardakht_ril")


            ojrat_daryafti_ril = dr("ojrat_daryafti_ril")
            ojrat_daryafti_vazn = dr("ojrat_daryafti_vazn")

            ojrat_pardakhti_ril = dr("ojrat_pardakhti_ril")
            ojrat_pardakhti_vazn = dr("ojrat_pardakhti_vazn")

            If aval_mandeh_vazn < 0 Then
                mandeh_aval_bedehi.Content = "طلب طلا در اول دوره"
            Else
                mandeh_aval_bedehi.Content = "بدهی طلا در اول دوره"
            End If

        Next

        ' The fee tooltips appear only when the fee weight is positive, so zero or negative fees
        ' leave the sales and purchase labels without a tooltip.
        If ojrat_pardakhti_vazn > 0 Then frosh.ToolTip = String.Format("{0:N0}", (ojrat_pardakhti_vazn / 1000)) & " گرم از فروش به مبلغ   " & String.Format("{0:N0}", (ojrat_pardakhti_ril)) & " ریال مربوط به اجرت پرداختی به بنکداران است. "
        If ojrat_daryafti_vazn > 0 Then kharid.ToolTip = String.Format("{0:N0}", (ojrat_daryafti_vazn / 1000)) & " گرم از خرید به مبلغ   " & String.Format("{0:N0}", (ojrat_daryafti_ril)) & " ریال مربوط به اجرت دریافتی از مشتری است. "

        ' The day value is truncated to Integer here and used as the rial price per displayed
        ' weight unit in the valuation rows m12 and m13.
        Dim arzesh_roz As Integer = arzesh_roz_tala
        Dim brush As New SolidColorBrush
        brush.Color = Colors.DarkRed
        Dim brush1 As New SolidColorBrush
        brush1.Color = Colors.Green

        m1.Content = String.Format("{0:N0}", aval_vazn / 1000)
        f1.Content = String.Format("{0:N0}", aval_ril)
        ' The rate is rial per displayed unit. For example, ril 5,000,000 and vazn 2,000 show m1
        ' "2" and r1 "2,500,000". A zero weight makes the Double division give NaN or infinity
        ' rather than throw.
        r1.Content = String.Format("{0:N0}", aval_ril / aval_vazn * 1000)
        ' The guard tests the rounded display text, not the raw weight. It hides a bad zero-weight
        ' rate, but it also zeroes the rate whenever the weight rounds to "0". For example, vazn
        ' 400 shows as 0.4 and formats to "0".
        If m1.Content = "0" Then r1.Content = "0"

        m2.Content = String.Format("{0:N0}", kharid_vazn / 1000)
        f2.Content = String.Format("{0:N0}", kharid_ril)
        r2.Content = String.Format("{0:N0}", kharid_ril / kharid_vazn * 1000)
        If m2.Content = "0" Then r2.Content = "0"

        m3.Content = String.Format("{0:N0}", frosh_vazn / 1000)
        f3.Content = String.Format("{0:N0}", frosh_ril)
        r3.Content = String.Format("{0:N0}", frosh_ril / frosh_vazn * 1000)
        If m3.Content = "0" Then r3.Content = "0"

        m4.Content = String.Format("{0:N0}", (aval_vazn + kharid_vazn - frosh_vazn) / 1000)
        f4.Content = String.Format("{0:N0}", (aval_ril + kharid_ril - frosh_ril))
        r4.Content = String.Format("{0:N0}", ((aval_ril + kharid_ril - frosh_ril) / (aval_vazn + kharid_vazn - frosh_vazn)) * 1000)
        If m4.Content = "0" Then r4.Content = "0"

        ' Absolute values are used so the opening-balance row shows magnitudes, while the caption
        ' set in the loop carries the direction.
        Dim absaval_mandeh_vazn As Double = aval_mandeh_vazn
        Dim absaval_mandeh_ril As Double = aval_mandeh_ril
        If absaval_mandeh_vazn < 0 Then absaval_mandeh_vazn = -absaval_mandeh_vazn
        If absaval_mandeh_ril < 0 Then absaval_mandeh_ril = -absaval_mandeh_ril

        ma1.Content = String.Format("{0:N0}", absaval_mandeh_vazn / 1000)
        fa1.Content = String.Format("{0:N0}", absaval_mandeh_ril)
        ra1.Content = String.Format("{0:N0}", absaval_mandeh_ril / absaval_mandeh_vazn * 1000)
        If ma1.Content = "0" Then ra1.Content = "0"


        m5.Content = String.Format("{0:N0}", daryaft_vazn / 1000)
        f5.Content = String.Format("{0:N0}", daryaft_ril)
        r5.Content = String.Format("{0:N0}", daryaft_ril / daryaft_vazn * 1000)
        If m5.Content = "0" Then r5.Content = "0"

        m6.Content = String.Format("{0:N0}", pardakht_vazn / 1000)
        f6.Content = String.Format("{0:N0}", pardakht_ril)
        r6.Content = String.Format("{0:N0}", pardakht_ril / pardakht_vazn * 1000)
        If m6.Content = "0" Then r6.Content = "0"

        ' The net of receipts and payments starts from the negated opening balance, so its sign
        ' follows the flipped convention.
        m14.Content = String.Format("{0:N0}", (aval_mandeh_vazn + daryaft_vazn - pardakht_vazn) / 1000)
        f14.Content = String.Format("{0:N0}", (aval_mandeh_ril + daryaft_ril - pardakht_ril))
        r14.Content = String.Format("{0:N0}", ((aval_mandeh_ril + daryaft_ril - pardakht_ril) / (aval_mandeh_vazn + daryaft_vazn - pardakht_vazn)) * 1000)
        If m14.Content = "0" Then r14.Content = "0"


        ' This caption tests only receipts minus payments, without the opening balance included in
        ' m14.
        If daryaft_vazn - pardakht_vazn < 0 Then
            talab_bedehi_tala.Content = "مانده دریافت و پرداخت طلا (طلا ما نزد دیگران)"
        Else
            talab_bedehi_tala.Content = "مانده دریافت و پرداخت طلا (طلا دیگران نزد ما)"
        End If

        ' The overall position adds the stock total (as in m4) to the receipt and payment balance
        ' (as in m14).
        m7.Content = String.Format("{0:N0}", (aval_vazn + kharid_vazn - frosh_vazn + aval_mandeh_vazn + daryaft_vazn - pardakht_vazn) / 1000)
        f7.Content = String.Format("{0:N0}", (aval_ril + kharid_ril - frosh_ril + aval_mandeh_ril + daryaft_ril - pardakht_ril))
        r7.Content = String.Format("{0:N0}", ((aval_ril + kharid_ril - frosh_ril + aval_mandeh_ril + daryaft_ril - pardakht_ril) / (aval_vazn + kharid_vazn - frosh_vazn + aval_mandeh_vazn + daryaft_vazn - pardakht_vazn)) * 1000)
        If m7.Content = "0" Then r7.Content = "0"

        ' A negative net of purchases minus sales selects the "deducted" caption and a dark-red
        ' background on the next lines. Zero or positive selects the "added" caption and green.
        m8.Content = String.Format("{0:N0}", (kharid_vazn - frosh_vazn) / 1000)
        f8.Content = String.Format("{0:N0}", (kharid_ril - frosh_ril))
        r8.Content = String.Format("{0:N0}", ((kharid_ril - frosh_ril) / (kharid_vazn - frosh_vazn) * 1000))
        If m8.Content = "0" Then r8.Content = "0"

        If kharid_vazn - frosh_vazn < 0 Then tala_ezafeh_shodeh.Content = "طلای کسر شده از سرمایه طی دوره" Else tala_ezafeh_shodeh.Content = "طلای اضافه شده به سرمایه طی دوره"
        If kharid_vazn - frosh_vazn < 0 Then label1.Background = brush Else label1.Background = brush1

        m11.Content = String.Format("{0:N0}", (aval_vazn + kharid_vazn - frosh_vazn) / 1000)
        f11.Content = String.Format("{0:N0}", (aval_ril + kharid_ril - frosh_ril))
        r11.Content = String.Format("{0:N0}", ((aval_ril + kharid_ril - frosh_ril) / (aval_vazn + kharid_vazn - frosh_vazn) * 1000))
        If m11.Content = "0" Then r11.Content = "0"

        ' The stock weight is valued at the day price. For example, 3 displayed units at
        ' arzesh_roz 1,000,000 gives f12 3,000,000.
        m12.Content = String.Format("{0:N0}", (aval_vazn + kharid_vazn - frosh_vazn) / 1000)
        f12.Content = String.Format("{0:N0}", (aval_vazn + kharid_vazn - frosh_vazn) / 1000 * arzesh_roz)
        r12.Content = String.Format("{0:N0}", arzesh_roz)
        If m12.Content = "0" Then r12.Content = "0"

        ' The weight column is fixed at 0 because this row is a pure value difference.
        m13.Content = String.Format("{0:N0}", (0))
        ' Market value minus book amount: f12 minus f11. Unlike the other rows, r13 has no
        ' zero-weight guard.
        f13.Content = String.Format("{0:N0}", (aval_vazn + kharid_vazn - frosh_vazn) / 1000 * arzesh_roz - (aval_ril + kharid_ril - frosh_ril))
        r13.Content = String.Format("{0:N0}", arzesh_roz - (aval_ril + kharid_ril - frosh_ril) / (aval_vazn + kharid_vazn - frosh_vazn) * 1000)


        ' The same difference as f13 sets the decrease or increase caption and a red or green
        ' label2 background.
        If ((aval_vazn + kharid_vazn - frosh_vazn) / 1000 * arzesh_roz - (aval_ril + kharid_ril - frosh_ril)) < 0 Then modirat_tala.Content = "کاهش ارزش اسمی سرمایه طلائی" Else modirat_tala.Content = "افزایش ارزش اسمی سرمایه طلائی"
        If ((aval_vazn + kharid_vazn - frosh_vazn) / 1000 * arzesh_roz - (aval_ril + kharid_ril - frosh_ril)) < 0 Then label2.Background = brush Else label2.Background = brush1


    End Sub

    ''' <summary>
    ''' PreviewKeyDown is a tunnelling event, so Escape closes the window even when a child control
    ''' has focus.
    ''' </summary>
    Private Sub sorat_tala_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles MyBase.PreviewKeyDown
        If e.Key = Key.Escape Then Me.Close()
    End Sub


End Class
