Imports System.Data.SqlClient
Imports System.Windows

Partial Public Class daryaft_form
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' The payment screen opened from label_ril (return of an overpayment) was unloaded: the
    ''' invoices' balances have changed, so the invoice list is rebuilt.
    ''' </summary>
    Private Sub gm(sender As Object, e As RoutedEventArgs)
        Unloaded_pardakht()
    End Sub

    ''' <summary>
    ''' A receipt was chosen in the list of receipts (shomareh_kharid_frosh, noe 3): it has set
    ''' shomareh_factor_daryaft and tarikh_factor_daryaft, and the screen shows that receipt.
    ''' </summary>
    Private Sub gn()
        faktor_moshakhas()
    End Sub

    ''' <summary>
    ''' The number and date dialog (shomareh_tarikh_chang) was confirmed: the receipt shown moves
    ''' from its number and date on screen to the ones chosen in the dialog. Nothing happens when
    ''' both are unchanged, when the new date lies outside the fiscal year, or when the user does
    ''' not want to join a receipt that already has the new number and date.
    ''' </summary>
    Private Sub ok_tayid(chang As shomareh_tarikh_chang)
        Dim shomareh_old As Integer = CInt(num(shomareh.Text))
        Dim tarikh_old As String = tarikh_persianDatePicker.text
        Dim shomareh_jadid As Integer = chang.shomareh
        Dim tarikh_jadid As String = chang.tarikh
        If shomareh_jadid = shomareh_old And tarikh_jadid = tarikh_old Then Exit Sub
        If shomareh_jadid <= 0 Then Exit Sub

        If kontrol_tarikh_salmali(tarikh_jadid) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            Exit Sub
        End If

        Dim sal As String = CStr(sal_mali)
        Dim tedad_ghabli As Object = ejra_ba_parameter(
            "select count(id) from daryaft where bayegani=@sal and tarikh_ghabz_daryaft=@tarikh and shomareh_ghabz_daryaft=@shomareh",
            True, New SqlParameter("@sal", sal), New SqlParameter("@tarikh", tarikh_jadid), New SqlParameter("@shomareh", shomareh_jadid))
        If CInt(num(tedad_ghabli)) > 0 Then
            If msgbox_hazf("با این شماره و تاریخ قبلا قبض دریافت صادر شده است . آیا مایلید این قبض هم به قبض قبلی اضافه شود؟", 4, "کنترل قبض ها") <> 6 Then
                Exit Sub
            End If
        End If

        ejra_ba_parameter(
            "update daryaft set tarikh_ghabz_daryaft=@tarikh_jadid, shomareh_ghabz_daryaft=@shomareh_jadid where bayegani=@sal and tarikh_ghabz_daryaft=@tarikh_old and shomareh_ghabz_daryaft=@shomareh_old",
            False, New SqlParameter("@tarikh_jadid", tarikh_jadid), New SqlParameter("@shomareh_jadid", shomareh_jadid),
            New SqlParameter("@sal", sal), New SqlParameter("@tarikh_old", tarikh_old), New SqlParameter("@shomareh_old", shomareh_old))

        shomareh.Text = shomareh_jadid.ToString
        tarikh_persianDatePicker.text = tarikh_jadid
        tarikh_shomareh_old = ""
        namayesh_factor()
        msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
    End Sub

    ''' <summary>
    ''' Runs one statement with its values as parameters; with scalar it returns the first column
    ''' of the first row (Nothing when there is none).
    ''' </summary>
    Private Shared Function ejra_ba_parameter(sql As String, scalar As Boolean, ParamArray parameters As SqlParameter()) As Object
        Using conecto As New SqlConnection(Module_conection.ConnectionString)
            Using command As New SqlCommand(sql, conecto)
                command.Parameters.AddRange(parameters)
                conecto.Open()
                If scalar Then Return command.ExecuteScalar()
                command.ExecuteNonQuery()
                Return Nothing
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The edit window of one grid cell (eslah_kharid_frosh) for the receipt shown: when it
    ''' closes, the receipt is read again and the row that was edited gets the focus back.
    ''' </summary>
    Private Class i
        ''' <summary>The receipt screen.</summary>
        Public ms As daryaft_form
        ''' <summary>The focused row handle when the edit began.</summary>
        Public mr As Integer

        Public Sub mt()
            ms.tarikh_shomareh_old = ""
            ms.namayesh_factor()
            ms.view.FocusedRowHandle = mr
        End Sub
    End Class

End Class
