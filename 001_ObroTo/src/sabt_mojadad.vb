Imports System.Data.SqlClient

''' <summary>
''' Re-saving the year's sales after new purchases (form_khadamat, frosh_sabt_mojadad,
''' amval_ghabz, masraf_tolid F6).
''' </summary>
Module sabt_mojadad
    ''' <summary>
    ''' Recomputes the cost price of every sale of the fiscal year from the purchases now on file
    ''' (dbo.ghimat_update, as the sale screens run it), then posts again: the year's sales are
    ''' marked unposted, so sabt_automat_faktorha posts the unposted purchases, receipts and
    ''' payments, re-posts every sale voucher of the year with the new costs (in shop mode
    ''' sanad_frosh_froshgahi re-posts only days with unposted sales), numbers the vouchers and
    ''' updates the ledger balances.
    ''' </summary>
    Public Sub sabt_mojadad_gh_t_sh_frosh_ba_kharid_jadid_va_update_sanad()
        Dim pmb As New msgbox_wait("درحال ثبت مجدد قیمت تمام شده فروش و صدور اسناد ...", 2, "")
        takdata_execute_table.sqlExecute_time("exec dbo.ghimat_update @sal", New SqlParameter("@sal", sal_mali))
        takdata_execute_table.sqlExecute("update frosh set sabt_hesabdari = 'False' where bayegani = @sal", New SqlParameter("@sal", CStr(sal_mali)))
        sabt_automat_faktorha(0)
        msgbox1("قیمت تمام شده فاکتورهای فروش سال مالی با خریدهای جدید مجددا ثبت شد و اسناد بروز شد", , 0)
    End Sub
End Module
