' Posts the current year's (sal_mali) unposted purchase, receipt, payment and sales documents into
' accounting vouchers by calling database procedures, and then marks the source rows as posted.
' sabt_automat_faktorha runs every step in a fixed order and then renumbers the vouchers.
' sabt_asnad_kharid_frosh_daryaft_pardakht runs only the steps whose module-level update_*_ok flag
' is False, and does nothing when no unposted row exists. Both end by setting the four flags to
' True. Each posting step catches and shows its own errors, so one failing step does not stop the
' next, and rows whose posting failed stay unmarked for a later run.
Imports System.Windows

Module sabt_automat

    ''' <summary>
    ''' When noe_payam is 1, the user must confirm first and gets a completion message at the end;
    ''' any other value runs the same steps with neither message. Renumbering and the ledger
    ''' procedure come after all four posting steps, so the numbering covers the new vouchers. That
    ''' last call has no Catch here, so its error reaches the caller. Setting the four flags
    ''' afterwards makes a later sabt_asnad_kharid_frosh_daryaft_pardakht in this session skip
    ''' posting.
    ''' </summary>
    Public Sub sabt_automat_faktorha(ByVal noe_payam As Integer)
        '#### sabt automat faktorha va peygiri
        Dim pmb As msgbox_wait
        If noe_payam = 1 Then
            Dim res1 = msgbox_eslah("آیا مایلید که کلیه فاکتور های خرید و فروش و دریافت و پرداخت   های  ثبت نشده , ثبت شود ؟", 4, "ثبت کلیه فاکتورها")
            ' Any answer other than Yes ends the method here, before anything is posted.
            If res1 <> MessageBoxResult.Yes Then Exit Sub
        End If

        pmb = New msgbox_wait("درحال صدور سند حسابداری برای کل حسابها ...", 2, "")
        sabt_automat_faktorha_kharid()
        sabt_automat_faktorha_daryaft()
        sabt_automat_faktorha_pardakht()
        sanad_rozaneh_frosh()
        shomareh_gozari_asnad()
        takdata_execute_table.sqlExecute("exec update_hesab_moein_bed_bes  ")

        update_frosh_ok = True
        update_kharid_ok = True
        update_daryaft_ok = True
        update_pardakht_ok = True

        If noe_payam = 1 Then payam_msgbox("کلیه فاکتورهای خرید و فروش و دریافت و پرداخت ثبت شده , ثبت شد و شماره گذاری اسناد انجام شد")
    End Sub

    ''' <summary>
    ''' Posts the year's unposted purchase invoices in one of two modes chosen by noe_hesabdari,
    ''' then posts purchase returns. Only in mode 0 does it then build the rows for javaher
    ''' invoices. Mode 1 posts the whole year with one procedure call; any other value posts invoice
    ''' by invoice.
    ''' </summary>
    Public Sub sabt_automat_faktorha_kharid()
        Dim sqlst As String
        sqlst = "select  kod_kala,kod_anbar,tarikh_bargasht,tedad,id from kharid where bayegani = N'" & sql_str(sal_mali) & "' and (sabt_hesabdari = 'false')   and tarikh_bargasht>''"
        ' The returns list is read before any invoice below is marked, so it holds the rows that
        ' were unposted when the method started; only rows with a non-empty tarikh_bargasht are
        ' taken.
        Dim dt_view_Bargashty As List(Of DataRow) = takdata_execute_table.databasetable(sqlst).Select.ToList

        If noe_hesabdari = 1 Then
            ' One procedure posts the whole year; once it succeeds only the listed purchase types
            ' are marked as posted, with a null type counted as 0.
            Try
                takdata_execute_table.sqlExecute_time("exec dbo.update_asnad_kharid_kol_froshgahi '" & sql_str(sal_mali) & "'", True)
                takdata_execute_table.sqlExecute("update kharid set sabt_hesabdari =1 where bayegani ='" & sql_str(sal_mali) & "' and isnull(kod_noe_kharid,0) in (0,1,2,3,9,103)")
            Catch ex As Exception
                msgbox1(ex.Message, "پیام 26 سیستم", 1)
            End Try
        Else
            ' Grouping by date and number gives one row per invoice, so each invoice's voucher
            ' procedure is called once even when the invoice has many item rows; opening-stock
            ' rows are left out.
            sqlst = "SELECT tarikh, shomareh_factor  FROM dbo.kharid WHERE (bayegani = N'" & sql_str(sal_mali) & "') and  (sabt_hesabdari = 'false')  and mojodi_aval_doreh ='false'   GROUP BY tarikh, shomareh_factor "
            Dim dt_view_faktor_kharid As List(Of DataRow) = takdata_execute_table.databasetable(sqlst).Select.ToList
            For Each drow_tarikh_shomareh As DataRow In dt_view_faktor_kharid
                Dim tarikh, shomareh As String

                ' Both values are escaped here because they go straight into the procedure call
                ' and into the marking update.
                tarikh = sql_str(drow_tarikh_shomareh.ItemArray(0).ToString)
                shomareh = sql_str(drow_tarikh_shomareh.ItemArray(1).ToString)

                Dim sql_update_kharid As String
                ' The invoice is marked only after its voucher is made: a failure reaches the Catch,
                ' which shows it and leaves the invoice unmarked for the next run.
                sql_update_kharid = "update  kharid  set sabt_hesabdari ='True' where  tarikh ='" & tarikh & "' and  shomareh_factor  = '" & shomareh & "'"
                Try
                    takdata_execute_table.sqlExecute_time("exec dbo.update_asnad_kharid_kol 2,'" & tarikh & "','" & shomareh & "'", True)
                    takdata_execute_table.sqlExecute(sql_update_kharid)
                Catch ex As Exception
                    msgbox1(ex.Message, "پیام 26 سیستم", 1)
                End Try
            Next
        End If

        ' Each return is posted by its own call; a failure is shown and the loop moves on to the
        ' next return. The five values are passed by position, in the order in which the query at
        ' the top selected its columns.
        For Each drow_Bargashty As DataRow In dt_view_Bargashty

            Dim tarikh_kharid1, shomareh_kharid1, tarikh_bargasht1, kod_kala1, kod_anbar1 As String

            tarikh_kharid1 = sql_str(drow_Bargashty.ItemArray(0).ToString)
            shomareh_kharid1 = sql_str(drow_Bargashty.ItemArray(1).ToString)
            tarikh_bargasht1 = sql_str(drow_Bargashty.ItemArray(2).ToString)
            kod_kala1 = sql_str(drow_Bargashty.ItemArray(3).ToString)
            kod_anbar1 = sql_str(drow_Bargashty.ItemArray(4).ToString)


            Try
                Dim sql_asnad_by_daryaft As String
                sql_asnad_by_daryaft = "exec dbo.update_sanad_kharid_bargashti '" & tarikh_kharid1 & "','" & shomareh_kharid1 & "','" & tarikh_bargasht1 & "','" & kod_kala1 & "','" & kod_anbar1 & "'"
                takdata_execute_table.sqlExecute_time(sql_asnad_by_daryaft, True)
            Catch ex As Exception
                msgbox1(ex.Message, "پیام 26 سیستم", 1)
            End Try
        Next


        If noe_hesabdari = 0 Then
            ' The case expression splits each invoice into type 1 (kod_noe_kharid 11) and type 2
            ' (any other type), and because the query groups on it, an invoice that has both kinds
            ' appears twice.
            sqlst = "SELECT tarikh, shomareh_factor,case when kod_noe_kharid=11 then 1 else 2 end as noe   FROM dbo.javaher WHERE  (bayegani = N'" & sql_str(sal_mali) & "') and (sabt = 'false')  and mojodi_aval_doreh ='false' GROUP BY tarikh, shomareh_factor ,case when kod_noe_kharid=11 then 1 else 2 end"
            Dim dt_view_faktor_javaher As List(Of DataRow) = takdata_execute_table.databasetable(sqlst).Select.ToList
            For Each drow_tarikh_shomareh As DataRow In dt_view_faktor_javaher
                Dim tarikh_javaher, shomareh_javaher, noe_faktor As String
                tarikh_javaher = drow_tarikh_shomareh.ItemArray(0).ToString
                shomareh_javaher = drow_tarikh_shomareh.ItemArray(1).ToString
                noe_faktor = drow_tarikh_shomareh.ItemArray(2).ToString

                Try
                    ' Only type 2 rows are built; type 1 rows get no call here and keep sabt
                    ' false. An exception from one invoice is dropped, so the loop continues with
                    ' the next invoice.
                    If noe_faktor = "2" Then sabt_faktor_sakht_javaher(shomareh_javaher, tarikh_javaher)

                Catch ex As Exception

                End Try

            Next
            Try
                ' The copy from _temp_model_javaher runs only when at least one javaher invoice
                ' was found. It matches rows of the current year on date, number, item, store,
                ' weight, standard weight and wage value, and its errors are ignored.
                If dt_view_faktor_javaher.Count > 0 Then


                    takdata_execute_table.sqlExecute_time("update kharid set sharh_kala_dar_in_kharid =a.sharh_kala_dar_in_kharid,pish_farz_1_frosh=a.pish_farz_1_frosh,shomareh_factor_froshandeh=a.shomareh_factor_froshandeh from  (select tarikh,shomareh_factor ,kod_kala,kod_anbar,sharh_kala_dar_in_kharid,vazn,standard_vazn,ojrat_ril,bayegani ,kod_noe_kharid,pish_farz_1_frosh,shomareh_factor_froshandeh from _temp_model_javaher) a  where kharid.bayegani ='" & sql_str(sal_mali) & "' and   kharid.tarikh=a.tarikh  and  kharid.shomareh_factor=a.shomareh_factor  and  kharid.kod_kala=a.kod_kala  and    kharid.kod_anbar=a.kod_anbar and kharid.vazn=a.vazn  and   kharid.standard_vazn=a.standard_vazn  and  kharid.ojrat_ril=a.ojrat_ril")
                End If

            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Runs the three receipt procedures in this fixed order, each without arguments. It then marks
    ''' receipts of the year, and also receipts whose tarikh_vagozari or tarikh_vosul_vagozari falls
    ''' inside the year according to dbo.tarikh_in_salmali; a null date is passed as an empty
    ''' string.
    ''' </summary>
    Public Sub sabt_automat_faktorha_daryaft()
        Dim sqlst As String

        ' The receipts are marked only when all three steps succeed; a failure is shown and they stay unmarked.
        Try
            takdata_execute_table.sqlExecute_time("exec dbo.update_asnad_daryaft_kol_sabt_nashodeh", True)
            takdata_execute_table.sqlExecute_time("exec dbo.update_asnad_daryaft_nazd_bank_kol ", True)
            takdata_execute_table.sqlExecute_time("exec dbo.update_asnad_daryaft_vosul_shodeh_kol", True)
            sqlst = "update  daryaft  set sabt ='True' where bayegani='" & sql_str(sal_mali) & "' or  ( dbo.tarikh_in_salmali(isnull(tarikh_vagozari ,''))='true' or   dbo.tarikh_in_salmali(isnull(tarikh_vosul_vagozari ,''))='true'  ) "
            takdata_execute_table.sqlExecute(sqlst)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 26 سیستم", 1)
        End Try
    End Sub

    ''' <summary>
    ''' Posts payments of the year with one procedure call, then marks every payment row of that
    ''' year, not only the rows the procedure touched.
    ''' </summary>
    Public Sub sabt_automat_faktorha_pardakht()
        Try
            takdata_execute_table.sqlExecute_time("exec dbo.update_asnad_pardakht_kol  '" & sql_str(sal_mali) & "'", True)
            takdata_execute_table.sqlExecute("update  pardakht  set sabt ='True'  where bayegani='" & sql_str(sal_mali) & "' ")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 26 سیستم", 1)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the vouchers with argument 1; a failure is only shown through payam_msgbox, so the
    ''' caller carries on.
    ''' </summary>
    Private Sub shomareh_gozari_asnad()
        Try
            takdata_execute_table.sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one purchase row for each made javaher item of one invoice, posts each of those rows,
    ''' marks the invoice's parts as saved and then recomputes the wage field. An empty number
    ''' returns at once; a number that Convert.ToInt32 cannot parse throws before anything is
    ''' changed.
    ''' </summary>
    Public Sub sabt_faktor_sakht_javaher(ByVal shomareh As String, ByVal tarikh As String)
        If shomareh = "" Then
            Exit Sub
        End If
        Dim sqlst As String
        Dim dtable_javaher As DataTable
        Dim num_row As Integer
        Dim index_row_count As Integer
        ' update kharid va creat asnad
        index_row_count = Nothing
        ' Removes this invoice's type 30 rows first, so running the method again for the same
        ' invoice rebuilds them instead of adding a second set.
        sqlst = "delete kharid  where   kod_noe_kharid =30  and  tarikh ='" & sql_str(tarikh) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh)
        takdata_execute_table.sqlExecute(sqlst)

        ' Each returned row stands for one item: kod_javaher selects its parts, and kod_kharid
        ' becomes the kod_noe_kharid of the inserted row.
        dtable_javaher = takdata_execute_table.databasetable(" select * from javaher_sakht_kol('" & sql_str(shomareh) & "','" & sql_str(tarikh) & "')")
        num_row = dtable_javaher.Rows.Count
        Dim codejavaher As String
        Dim id_kharid_sakht_javaher As Integer
        For index_row_count = 0 To num_row - 1
            codejavaher = sql_str(dtable_javaher.Rows(index_row_count).Item("kod_javaher").ToString)
            id_kharid_sakht_javaher = CInt(dtable_javaher.Rows(index_row_count).Item("kod_kharid").ToString)
            ' sakht darsorati ke dar faktur kharid kala vojod nadarad va bayad dar kharid javaher add shavad
            '#######################################
            sqlst = "INSERT INTO dbo.kharid  (kod_noe_kharid,tarikh,shomareh_factor,barcode_froshandeh,barcode_kala,kod_anbardar ,kod_anbar,kod_kala,sharh_kala_dar_in_kharid,vazn,tedad,ayar_tala,standard_vazn,ojrat_ril,ojrat_darsad_tala,arzesh_kol,arzesh_roz_tala,kod_froshandeh,darsad_arzesh_amani,mojodi_aval_doreh,kharid_ba_tala,bayegani,kodjavaher) (SELECT  " & id_kharid_sakht_javaher & " ,tarikh,shomareh_factor,kod_javaher,kod_javaher, kod_anbardar,max(kod_anbar),kod_javaher,'مدل ' as sharh, SUM( CONVERT(money,barcode_froshandeh)) AS vazn,1 AS tedad, MAX(ayar_tala) AS ayar_tala,SUM(standard_vazn) AS standard_vazn,SUM(case when kod_noe_kharid in(33,35)  then  ril else 0 end)  AS ojrat_ril,max(ojrat_darsad_tala) as ojrat_darsad_tala, sum(ril) as arzesh_kol, max(arzesh_roz_tala) as arzesh_roz_tala  ,max(kod_mekhrajkar) as kod_froshandeh,max(darsad_arzesh_amani) as darsad_arzesh_amani ,max(case when mojodi_aval_doreh='true' then 1 else 0 end) as mojodi_aval_doreh ,max(case when kharid_ba_tala='true' then 1 else 0 end) as kharid_ba_tala ,'" & sql_str(sal_mali) & "' as bayegani,30 as kodjavaher FROM view_javaher()  where  kod_noe_kharid in(31,32,35,33) and kod_javaher='" & codejavaher & "' and shomareh_factor='" & Convert.ToInt32(shomareh) & "'  and tarikh='" & sql_str(tarikh) & "' GROUP BY tarikh, shomareh_factor, kod_javaher,kod_anbar , kod_anbardar, name_javaher, isnull(id_kharid,0))"

            ' The insert sums the item's parts of types 31, 32, 33 and 35 into one row per group,
            ' with tedad 1 and kodjavaher 30. Only parts of types 33 and 35 add to ojrat_ril,
            ' while every part adds to arzesh_kol.
            Try
                takdata_execute_table.tak_Data(sqlst)
                'id kharid sakhteh shodeh
                Dim asnad_id_kharid_sakht_javaher As String = takdata_execute_table.tak_Data("(select max(id) from kharid )")
                ' The description becomes the fixed prefix followed by the id, padded to six
                ' characters by char(6).
                takdata_execute_table.tak_Data("update kharid set sharh_kala_dar_in_kharid='مدل '+convert (char(6),id)  where id=" & asnad_id_kharid_sakht_javaher)
                ' Subtracts from the new row the gram weight of the invoice's type 32 and 35
                ' parts, each converted with zarib_tabdil_vazn_to_garam, or with factor 1 when no
                ' unit is found. For example, a weight of 10 less parts of 2 at factor 1 and 500
                ' at factor 0.001 leaves 7.5.
                sqlst = "update kharid set vazn=kharid.vazn-a.vazn from (SELECT  SUM(ISNULL(dbo.javaher.vazn, 0) * ISNULL(dbo.vahed_meghdari.zarib_tabdil_vazn_to_garam, 1)) AS vazn, max(bayegani) as bayegani,max(kod_javaher) as kod_javaher ,max(shomareh_factor) as  shomareh_factor FROM  dbo.javaher LEFT OUTER JOIN   dbo.kala ON dbo.javaher.kod_payeh_ojrat = dbo.kala.full_kod LEFT OUTER JOIN   dbo.vahed_meghdari ON dbo.kala.vahed_meghdari = dbo.vahed_meghdari.id  WHERE (dbo.javaher.bayegani = '" & sql_str(sal_mali) & "') AND (dbo.javaher.tarikh = '" & sql_str(tarikh) & "') AND (dbo.javaher.shomareh_factor = '" & Convert.ToInt32(shomareh) & "') AND (dbo.javaher.kod_noe_kharid in (32,35))  ) a where kharid.id=" & asnad_id_kharid_sakht_javaher & "  and   kharid.bayegani =a.bayegani and  kharid.kod_kala =a.kod_javaher and kharid.shomareh_factor =a.shomareh_factor  and kharid.kod_noe_kharid  ='30' "
                takdata_execute_table.tak_Data(sqlst)
                ' Links the item's parts to the new row through id_kharid.
                sqlst = "update  javaher  set id_kharid = " & asnad_id_kharid_sakht_javaher & "   where kod_noe_kharid in(31,32,35,33) and kod_javaher='" & codejavaher & "' and  tarikh ='" & sql_str(tarikh) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh)
                takdata_execute_table.tak_Data(sqlst)
                takdata_execute_table.tak_Data("exec dbo.sang_javaher_afzodan_sakht_javaher '" & codejavaher & "'," & asnad_id_kharid_sakht_javaher & "")

                takdata_execute_table.tak_Data("exec dbo.update_arzesh_frosh_javaher_sakhteh_shodeh '" & codejavaher & "','" & sql_str(tarikh) & "','" & Convert.ToInt32(shomareh) & "'")
            Catch ex As Exception
                ' Rethrowing ends the method for this invoice, so the marking below does not run
                ' and the parts keep sabt false for the next run.
                Throw
            End Try
            '#########################################


        Next
        Try
            sqlst = "update  kharid  set sabt_hesabdari ='True' where  kod_noe_kharid in(30) and  tarikh ='" & sql_str(tarikh) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh)
            takdata_execute_table.sqlExecute(sqlst)

            ' The function is read again after the inserts, and its id_kharid column supplies the
            ' purchase row to post.
            dtable_javaher = takdata_execute_table.databasetable(" select * from javaher_sakht_kol('" & sql_str(shomareh) & "','" & sql_str(tarikh) & "')")
            num_row = dtable_javaher.Rows.Count
            Dim update_ozafat_sakht_dar_kharid_ As Integer = 0
            For index_row_count = 0 To num_row - 1
                ' Only the last row passes 1 as the third argument. With three rows, rows 0 and 1
                ' pass 0 and row 2 passes 1.
                If index_row_count = num_row - 1 Then
                    update_ozafat_sakht_dar_kharid_ = 1
                Else
                    update_ozafat_sakht_dar_kharid_ = 0
                End If

                sqlst = "exec dbo.update_asnad_kharid 2," & dtable_javaher.Rows(index_row_count).Item("id_kharid") & "," & update_ozafat_sakht_dar_kharid_
                takdata_execute_table.tak_Data(sqlst)
            Next
            ' All parts are marked as saved only when every piece and its voucher above succeeded.
            sqlst = "update  javaher  set sabt ='True' where kod_noe_kharid in(31,32,35,33)  and tarikh ='" & sql_str(tarikh) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh)
            takdata_execute_table.sqlExecute(sqlst)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 26 سیستم", 1)
        End Try
        Try
            ' Sets standard_vazn to vazn and ojrat_ril to arzesh_kol minus vazn times
            ' arzesh_roz_tala; for example, 1000 minus 2 times 400 gives 200. Errors here are
            ' ignored.
            sqlst = "update kharid set standard_vazn=vazn,ojrat_ril=dbo.kharid.arzesh_kol-(dbo.kharid.vazn*dbo.kharid.arzesh_roz_tala) FROM  dbo.kharid LEFT OUTER JOIN  (SELECT   max(tarikh) as tarikh,max(kod_javaher) as kod_javaher ,max(shomareh_factor) as  shomareh_factor,sum(cast(isnull(barcode_froshandeh,'0') as money ) ) as vazn_tahvili, sum((ril-(standard_vazn*arzesh_roz_tala))/standard_vazn) as ojrat_sakht FROM  dbo.javaher  where (dbo.javaher.bayegani = '" & sql_str(sal_mali) & "') AND  kod_noe_kharid =31)  javaher ON dbo.kharid.kod_kala = javaher.kod_javaher AND dbo.kharid.tarikh = javaher.tarikh WHERE  (javaher.tarikh = '" & sql_str(tarikh) & "') AND (javaher.shomareh_factor = '" & Convert.ToInt32(shomareh) & "') "
            takdata_execute_table.sqlExecute(sqlst)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Returns True when the sales voucher step and the marking both succeed, and False after
    ''' showing the error; the two callers here do not use the result.
    ''' </summary>
    Public Function sanad_rozaneh_frosh() As Boolean
        Try
            If noe_hesabdari = 0 Then
                takdata_execute_table.sqlExecute_time("exec dbo.update_sanad_frosh_rozaneh_tala '" & sql_str(sal_mali) & "'", True)
            Else
                ' In the other mode, a stored script is read by name and its salmalijari
                ' placeholder is replaced with the quoted, escaped year before it runs.
                Dim str As String = Module1.file_dll_read("sanad_frosh_froshgahi")
                str = Replace(str, "salmalijari", "'" & sql_str(sal_mali) & "'")
                takdata_execute_table.sqlExecute_time(str, True)
            End If

            ' Every sale of the year is marked as posted once the voucher step succeeds, whichever mode ran.
            takdata_execute_table.sqlExecute("update frosh set sabt_hesabdari ='True'  where  bayegani = '" & sql_str(sal_mali) & "'")
            Return True
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 26 سیستم", 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts only what this session has not yet posted: each step runs only when its flag is False.
    ''' </summary>
    Public Sub sabt_asnad_kharid_frosh_daryaft_pardakht()
        Dim sqlst As String
        Try
            ' Adds up the counts of unposted receipts, payments, sales and purchases of the year,
            ' leaving out purchase type 333; isnull turns a missing count into 0.
            sqlst = "select isnull((SELECT count(id) from daryaft  where bayegani='" & sql_str(sal_mali) & "' and sabt='False'),0)+ isnull((SELECT count(id) from pardakht  where bayegani='" & sql_str(sal_mali) & "' and sabt='False'),0)  + isnull((SELECT count(id) from frosh  where bayegani='" & sql_str(sal_mali) & "' and sabt_hesabdari='False'),0)+ isnull((SELECT count(id) from kharid  where bayegani='" & sql_str(sal_mali) & "' and  kod_noe_kharid<>'333' and sabt_hesabdari='False'),0)"
            Dim num_row As Double = CDbl(takdata_execute_table.tak_Data(sqlst))
            ' With nothing unposted, the flags are set and the method returns before the wait box
            ' is created. If the count itself fails, the error is ignored and the flag checks
            ' below decide what runs.
            If num_row = 0 Then
                update_frosh_ok = True
                update_kharid_ok = True
                update_daryaft_ok = True
                update_pardakht_ok = True
                Exit Sub

            End If
        Catch ex As Exception

        End Try
        Dim pmb As msgbox_wait
        Try
            If update_frosh_ok = False Or update_kharid_ok = False Or update_daryaft_ok = False Or update_pardakht_ok = False Then pmb = New msgbox_wait("درحال صدور اسناد اتومات ...", 2, "")

            If update_frosh_ok = False Then
                sanad_rozaneh_frosh()
            End If

            If update_kharid_ok = False Then
                sabt_automat_faktorha_kharid()
            End If

            If update_daryaft_ok = False Then
                sabt_automat_faktorha_daryaft()
            End If

            If update_pardakht_ok = False Then
                sabt_automat_faktorha_pardakht()

            End If
            ' Renumbering and the ledger procedure run only when some flag was False; the flags
            ' are still unchanged at this point because they are reset just after.
            If update_frosh_ok = False Or update_kharid_ok = False Or update_daryaft_ok = False Or update_pardakht_ok = False Then
                takdata_execute_table.sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
                takdata_execute_table.sqlExecute("exec update_hesab_moein_bed_bes  ")
            End If

            ' Each step above shows its own failure and leaves its documents unmarked, so a later full
            ' posting picks them up; the flags stop this session from posting the rest again.
            update_frosh_ok = True
            update_kharid_ok = True
            update_daryaft_ok = True
            update_pardakht_ok = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example,
    ''' ab'c becomes ab''c. Nothing is returned as Nothing.
    ''' </summary>
    Private Function sql_str(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

End Module
