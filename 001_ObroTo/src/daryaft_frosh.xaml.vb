' Shows how one sales invoice, picked by number and date within the current fiscal year, was paid:
' cash plus up to three bank accounts, and the balance still owed. update_data fills the bank
' labels, sums the stored receipts into the four amount fields and sets the invoice total, and the
' shared change handler then recomputes the balance. The next and previous buttons step through
' invoice numbers and reload. sh and tar hold the last pair that loaded, so a failed step can
' restore it. select_factor copies the current number and date to module-level variables and
' raises entekhab_Event after each reload and on closing.
Imports System.Windows
Imports System.Windows.Input

Public Class daryaft_frosh
    ''' <summary>
    ''' Invoice total taken from the rows update_data reads; the balance is computed from it. If the
    ''' query returns no rows, it keeps its earlier value.
    ''' </summary>
    Dim jam_factor As Double = 0
    Public Event entekhab_Event()
    ''' <summary>
    ''' sh and tar hold the last invoice number and date that loaded. Navigation puts them back
    ''' after a failed step, and butt_eslah uses tar as the date currently stored.
    ''' </summary>
    Dim sh As Integer
    Dim tar As String
    ''' <summary>
    ''' Escape and the exit image call select_factor before Close, so closing that way raises
    ''' entekhab_Event a second time here.
    ''' </summary>
    Private Sub daryaft_frosh_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        select_factor()

    End Sub
    Private Sub daryaft_frosh_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

        update_data()
        rilnaghdi.Focus()
    End Sub
    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function sql_text(value As String) As String
        Return Replace(value, "'", "''")
    End Function
    Private Sub update_data()

        ' The loop below adds onto these fields, so they must start at zero or a reload would add
        ' onto the previous invoice's amounts.
        rilbank1.EditValue = 0
        rilbank2.EditValue = 0
        rilbank3.EditValue = 0
        rilnaghdi.EditValue = 0
        mandeh.Content = ""

        ' Lists tafzil_hesab rows with tepe 1 for which dbo.tafzil_not(35, id) returns 1, sorted
        ' by name.
        Dim table_bank = databasetable("select * from (select  name,id  FROM tafzil_hesab  where tepe =1) sss_sql where  dbo.tafzil_not(35,sss_sql.id)=1  order by  sss_sql.name")
        Dim listexpression = table_bank.Select().ToList()
        Dim ii As Integer = 0
        For Each item As DataRow In listexpression
            ' Only the first three rows are used. Tag keeps the account id, which is later matched
            ' against each receipt's receiver code.
            If ii = 0 Then bank1.Content = item.ItemArray(0).ToString : bank1.Tag = item.ItemArray(1).ToString
            If ii = 1 Then bank2.Content = item.ItemArray(0).ToString : bank2.Tag = item.ItemArray(1).ToString
            If ii = 2 Then bank3.Content = item.ItemArray(0).ToString : bank3.Tag = item.ItemArray(1).ToString
            ii = ii + 1
        Next

        ' If the loop left bank3 or bank2 unfilled (fewer than three or two accounts), that bank's
        ' input row is hidden.
        If bank3.Content = "" Then stac_daryaft4.Visibility = Visibility.Collapsed
        If bank2.Content = "" Then stac_daryaft3.Visibility = Visibility.Collapsed

        ' The inner query sums the invoice lines into one row per invoice for this fiscal year,
        ' date and number. The left join then adds every receipt with the same date and number,
        ' giving one row per receipt, or a single row with a receipt amount of 0 when there are
        ' none. Indexes used below: 2 buyer name, 4 invoice total, 8 receiver code, 9 receipt
        ' amount, 10 receipt type.
        Dim datable = databasetable("SELECT  frosh.tarikh_frosh, frosh.frosh_shomareh_factor, frosh.name, frosh.mobile_1, isnull(frosh.ril,0) as ril, daryaft.shomareh_ghabz_daryaft, " & _
                          "daryaft.tarikh_ghabz_daryaft, daryaft.name AS daryaft_konandeh,  daryaft.kod_daryaf_konandeh,isnull(daryaft.ril,0) AS rildaryaft,daryaft.noe_daryaft, daryaft.id " & _
"FROM  (SELECT        frosh_1.tarikh_frosh, frosh_1.frosh_shomareh_factor, ashkhas.name, ashkhas.mobile_1, SUM(frosh_1.arzesh_kol) AS ril " & _
"FROM  frosh frosh_1  LEFT OUTER JOIN " & _
"ashkhas ON frosh_1.kod_kharidar = ashkhas.id  GROUP BY ashkhas.name, ashkhas.mobile_1, frosh_1.tarikh_frosh, frosh_1.frosh_shomareh_factor, frosh_1.bayegani " & _
" HAVING (frosh_1.bayegani = '" & sal_mali & "') AND (frosh_1.tarikh_frosh = '" & sql_text(tarikh1.text) & "') AND (frosh_1.frosh_shomareh_factor = '" & sql_text(shomareh_factor.Text) & "')) frosh LEFT OUTER JOIN " & _
 " (SELECT        daryaft_1.id, daryaft_1.shomareh_ghabz_daryaft, daryaft_1.tarikh_ghabz_daryaft, daryaft_1.kod_pardakht_konandeh, daryaft_1.tarikh, daryaft_1.shomareh_frosh, daryaft_1.ril, daryaft_1.noe_daryaft,   " & _
"tafzil_hesab.name, daryaft_1.kod_daryaf_konandeh " & _
"FROM  daryaft daryaft_1 LEFT OUTER JOIN " & _
" tafzil_hesab ON daryaft_1.kod_daryaf_konandeh = tafzil_hesab.id) daryaft ON frosh.tarikh_frosh = daryaft.tarikh AND frosh.frosh_shomareh_factor = daryaft.shomareh_frosh")

        Dim listexpression1 = datable.Select().ToList()
        Dim jam_daryafti As Double = 0
        For Each item As DataRow In listexpression1


            jam_daryafti = jam_daryafti + item.ItemArray(9)
            If item.ItemArray(8).ToString = bank1.Tag Then rilbank1.EditValue = rilbank1.EditValue + item.ItemArray(9)
            If item.ItemArray(8).ToString = bank2.Tag Then rilbank2.EditValue = rilbank2.EditValue + item.ItemArray(9)
            If item.ItemArray(8).ToString = bank3.Tag Then rilbank3.EditValue = rilbank3.EditValue + item.ItemArray(9)
            If item.ItemArray(10).ToString = "1" Then rilnaghdi.EditValue = rilnaghdi.EditValue + item.ItemArray(9)


            comboashkhas.Text = item.ItemArray(2).ToString
            ' Every row repeats the same invoice columns, so the last row's name and total are the
            ' ones kept.
            jam_factor = item.ItemArray(4)

        Next
        ' The EditValue changes inside the loop fired the handler before jam_factor was set, so
        ' the balance is computed once more with the final total.
        rilnaghdi_EditValueChanged(rilnaghdi, Nothing)

    End Sub
    Private Sub select_factor()
        Try

            ' Any error here is swallowed, and the event is raised regardless.
            shomareh_factor_frosh = shomareh_factor.Text
            tarikh_factor_frosh = tarikh1.text

        Catch ex As Exception
        End Try
        entekhabEvent()

    End Sub

    Public Sub entekhabEvent()
        RaiseEvent entekhab_Event()
    End Sub

    Public Sub New(shomareh_form As Integer, tarikh_form As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        sh = shomareh_form
        tar = tarikh_form
        ' The integer is converted implicitly to text for the box.
        shomareh_factor.Text = sh
        tarikh1.text = tar

    End Sub


    Private Sub daryaft_frosh_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown


        If e.Key = Key.Escape Then
            select_factor()
            Me.Close()
        End If
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        select_factor()
        Me.Close()
    End Sub

    Private Sub badi_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles badi.MouseDown
        Try

            ' Late-bound addition on the text, e.g. "41" + 1 gives 42. Non-numeric text throws,
            ' and the Catch restores sh and tar.
            shomareh_factor.Text = shomareh_factor.Text + 1
            tarikh1.text = tak_Data("select tarikh_frosh from frosh where bayegani='" & sal_mali & "' and frosh_shomareh_factor='" & sql_text(shomareh_factor.Text) & "'")
            If tarikh1.text > "" And shomareh_factor.Text > "" Then

                update_data()

                select_factor()
                ' sh and tar move only after a successful load, so they always name the invoice on
                ' screen.
                sh = shomareh_factor.Text
                tar = tarikh1.text
            Else

                ' If the next number is missing, this falls back to the nearest higher number in
                ' the fiscal year. If none exists, the last loaded pair is restored and nothing reloads.
                shomareh_factor.Text = tak_Data("select frosh_shomareh_factor from frosh where bayegani='" & sal_mali & "' and frosh_shomareh_factor>'" & sql_text(shomareh_factor.Text) & "' order by frosh_shomareh_factor  ")

                tarikh1.text = tak_Data("select tarikh_frosh from frosh where bayegani='" & sal_mali & "' and frosh_shomareh_factor='" & sql_text(shomareh_factor.Text) & "'")
                If tarikh1.text > "" And shomareh_factor.Text > "" Then

                    update_data()

                    select_factor()
                    sh = shomareh_factor.Text
                    tar = tarikh1.text
                Else
                    ' No higher number exists, so the last loaded pair is shown again without
                    ' reloading.
                    shomareh_factor.Text = sh
                    tarikh1.text = tar
                End If
            End If
        Catch ex As Exception
            shomareh_factor.Text = sh
            tarikh1.text = tar
        End Try
    End Sub

    Private Sub ghbli_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles ghbli.MouseDown
        Try

            ' Same as stepping forward but downwards, e.g. "41" - 1 gives 40.
            shomareh_factor.Text = shomareh_factor.Text - 1
            tarikh1.text = tak_Data("select tarikh_frosh from frosh where bayegani='" & sal_mali & "' and frosh_shomareh_factor='" & sql_text(shomareh_factor.Text) & "'")
            If tarikh1.text > "" And shomareh_factor.Text > "" Then

                update_data()

                select_factor()
                sh = shomareh_factor.Text
                tar = tarikh1.text
            Else

                ' Falls back to the nearest lower number in the fiscal year, by taking the first
                ' row in descending order.
                shomareh_factor.Text = tak_Data("select frosh_shomareh_factor from frosh where bayegani='" & sal_mali & "' and frosh_shomareh_factor<'" & sql_text(shomareh_factor.Text) & "' order by frosh_shomareh_factor DESC")

                tarikh1.text = tak_Data("select tarikh_frosh from frosh where bayegani='" & sal_mali & "' and frosh_shomareh_factor='" & sql_text(shomareh_factor.Text) & "'")
                If tarikh1.text > "" And shomareh_factor.Text > "" Then

                    update_data()

                    select_factor()
                    sh = shomareh_factor.Text
                    tar = tarikh1.text
                Else
                    shomareh_factor.Text = sh
                    tarikh1.text = tar
                End If
            End If
        Catch ex As Exception
            shomareh_factor.Text = sh
            tarikh1.text = tar
        End Try
    End Sub

    Private Sub rilnaghdi_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles rilnaghdi.EditValueChanged, rilbank1.EditValueChanged, rilbank2.EditValueChanged, rilbank3.EditValueChanged
        Try
            ' Example: total 1,000,000, cash 300,000, bank1 500,000, the rest 0, shows 200,000. An
            ' error, such as an empty EditValue, leaves the label unchanged.
            mandeh.Content = format_number(jam_factor - (rilnaghdi.EditValue + rilbank1.EditValue + rilbank2.EditValue + rilbank3.EditValue))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub rilnaghdi_MouseMove(sender As Object, e As MouseEventArgs) Handles rilnaghdi.MouseMove
        ' Selects the whole text from the start as the pointer moves over the field, so typing
        ' replaces the amount.
        rilnaghdi.SelectionStart = 0
        rilnaghdi.SelectionLength = rilnaghdi.Text.Length + 3
    End Sub

    Private Sub rilbank1_MouseMove(sender As Object, e As MouseEventArgs) Handles rilbank1.MouseMove
        rilbank1.SelectionStart = 0
        rilbank1.SelectionLength = rilbank1.Text.Length + 3
    End Sub

    Private Sub rilbank2_MouseMove(sender As Object, e As MouseEventArgs) Handles rilbank2.MouseMove
        rilbank2.SelectionStart = 0
        rilbank2.SelectionLength = rilbank2.Text.Length + 3
    End Sub

    Private Sub rilbank3_MouseMove(sender As Object, e As MouseEventArgs) Handles rilbank3.MouseMove
        rilbank3.SelectionStart = 0
        rilbank3.SelectionLength = rilbank3.Text.Length + 3
    End Sub

    Private Sub butt_eslah_Click(sender As Object, e As RoutedEventArgs) Handles butt_eslah.Click
        ' tar is the date the invoice was loaded or last saved with. The procedure runs only when the user
        ' changed it, and it receives both the old and new dates.
        If Not (tarikh1.text = tar) Then

            ' The invoice is identified by sh, the last number loaded, not by the current text in
            ' the number box.
            sqlExecute_output("exec dbo.taghir_tarikh_frosh '" & sal_mali & "','" & sh & "','" & sql_text(tar) & "','" & sql_text(tarikh1.text) & "'")
            ' The procedure may refuse the date (its error is only shown), so tar follows only when
            ' the invoice is no longer under the old date.
            Try
                If tak_Data("select count(*) from frosh where bayegani=@sal and frosh_shomareh_factor=@sh and tarikh_frosh=@tar", New SqlClient.SqlParameter("@sal", sal_mali), New SqlClient.SqlParameter("@sh", sh), New SqlClient.SqlParameter("@tar", tar)) = "0" Then tar = tarikh1.text
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try

        End If

    End Sub
End Class
