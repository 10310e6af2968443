Imports System.Data.SqlClient

''' <summary>
''' Renumbering of a receipt (daryaft) or payment (pardakht) voucher, shared by daryaft_form and
''' pardakht_form: both keep a voucher as the rows of one table with the same number and date in
''' the current fiscal year.
''' </summary>
Module ghabz_shomareh_tarikh
    ''' <summary>
    ''' Moves the rows of the voucher with number shomareh_old and date tarikh_old in table jadval
    ''' (its date and number columns named sotoon_tarikh and sotoon_shomareh) to shomareh_jadid and
    ''' tarikh_jadid. Returns False, changing nothing, when both are unchanged, the new number is
    ''' not positive, the new date lies outside the fiscal year, or the user does not want to join
    ''' a voucher that already has the new number and date. noe_ghabz names the voucher type in the
    ''' question.
    ''' </summary>
    Public Function taghir_shomareh_tarikh_ghabz(jadval As String, sotoon_tarikh As String, sotoon_shomareh As String, noe_ghabz As String,
                                                 shomareh_old As Integer, tarikh_old As String, shomareh_jadid As Integer, tarikh_jadid As String) As Boolean
        If shomareh_jadid = shomareh_old And tarikh_jadid = tarikh_old Then Return False
        If shomareh_jadid <= 0 Then Return False

        If kontrol_tarikh_salmali(tarikh_jadid) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            Return False
        End If

        Dim sal As String = CStr(sal_mali)
        Dim tedad_ghabli As Object = ejra_ba_parameter(
            "select count(id) from " & jadval & " where bayegani=@sal and " & sotoon_tarikh & "=@tarikh and " & sotoon_shomareh & "=@shomareh",
            True, New SqlParameter("@sal", sal), New SqlParameter("@tarikh", tarikh_jadid), New SqlParameter("@shomareh", shomareh_jadid))
        If CInt(num(tedad_ghabli)) > 0 Then
            If msgbox_hazf("با این شماره و تاریخ قبلا قبض " & noe_ghabz & " صادر شده است . آیا مایلید این قبض هم به قبض قبلی اضافه شود؟", 4, "کنترل قبض ها") <> 6 Then
                Return False
            End If
        End If

        ejra_ba_parameter(
            "update " & jadval & " set " & sotoon_tarikh & "=@tarikh_jadid, " & sotoon_shomareh & "=@shomareh_jadid where bayegani=@sal and " & sotoon_tarikh & "=@tarikh_old and " & sotoon_shomareh & "=@shomareh_old",
            False, New SqlParameter("@tarikh_jadid", tarikh_jadid), New SqlParameter("@shomareh_jadid", shomareh_jadid),
            New SqlParameter("@sal", sal), New SqlParameter("@tarikh_old", tarikh_old), New SqlParameter("@shomareh_old", shomareh_old))
        Return True
    End Function

    ''' <summary>
    ''' Runs one statement with its values as parameters; with scalar it returns the first column
    ''' of the first row (Nothing when there is none).
    ''' </summary>
    Private Function ejra_ba_parameter(sql As String, scalar As Boolean, ParamArray parameters As SqlParameter()) As Object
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
End Module
