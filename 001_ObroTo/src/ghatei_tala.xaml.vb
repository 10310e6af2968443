' Lets the user turn conditional gold purchases and sales into definitive ones, and undo that. The
' upper grid lists this fiscal year's purchase and sale rows whose description marks them as
' conditional. The lower grid lists rows already made definitive, and data_add reloads both after
' each action. Double-clicking an upper row narrows the grid to that row and enables the input
' panel, after which sodor_sanad_Click clones the row, turns the clone into a new definitive
' invoice priced from the entered assay, and records a return document for the original.
' Double-clicking a lower row deletes the definitive invoice and its automatic accounting entries,
' and puts the original back to conditional.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Input

Class ghatei_tala

    ''' <summary>
    ''' True while the upper grid is narrowed to one chosen row and the input panel is enabled. The
    ''' grid double-click handler toggles it, and the parameterless data_add resets it to False.
    ''' </summary>
    Dim edit As Boolean
    ''' <summary>
    ''' Virtual-key code of the Tab key, sent by view_PreviewKeyDown so that Enter moves focus to
    ''' the next field.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' Runs chek_Decoding before the grids are first filled with data.
    ''' </summary>
    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        chek_Decoding()
        data_add()
    End Sub
    ''' <summary>
    ''' Fills both grids from the same union of kharid (noe_sh 1) and frosh (noe_sh 2) rows for
    ''' sal_mali with arzesh_roz_tala &gt; 0. The two queries differ only in the description filter:
    ''' grid gets the conditional rows, and grid1 gets rows whose description starts with the
    ''' definitive prefix that sodor_sanad_Click writes. Sale rows put kod_kharidar in the
    ''' kod_froshandeh column, so one join to ashkhas names the party for both kinds of row.
    ''' </summary>
    Private Sub data_add()
        grid.ItemsSource = databasetable("select a.noe,a.id,a.noe_sh,tarikh,shomareh_factor ,kod_kala ,kod_froshandeh ,vazn ,ayar_tala,standard_vazn,ashkhas.name as name_ashkhas, kala.name  as name_kala from (" & _
                                         "  select 'خرید طلا' as noe,id,1 as noe_sh,tarikh,shomareh_factor ,kod_kala ,kod_froshandeh ,vazn ,ayar_tala,standard_vazn   from kharid where  bayegani='" & sal_mali & "' and arzesh_roz_tala >0 and  sharh_kala_dar_in_kharid like '%شرط%' " & _
                                         " union all select  'فروش طلا',id,2 as noe_sh,tarikh_frosh ,frosh_shomareh_factor  ,kod_kala ,kod_kharidar  ,vazn ,ayar_tala,standard_vazn   from frosh where bayegani='" & sal_mali & "' and arzesh_roz_tala >0 and sharh_kala_dar_in_kharid like '%شرط%') a " & _
                                         " LEFT OUTER JOIN   dbo.ashkhas  ON a.kod_froshandeh = ashkhas .id  LEFT OUTER JOIN   dbo.kala ON a.kod_kala = kala.full_kod ")
        grid1.ItemsSource = databasetable("select a.noe,a.id,a.noe_sh,tarikh,shomareh_factor ,kod_kala ,kod_froshandeh ,vazn ,ayar_tala,standard_vazn,ashkhas.name as name_ashkhas, kala.name  as name_kala from (" & _
                                         "  select 'خرید طلا' as noe,id,1 as noe_sh,tarikh,shomareh_factor ,kod_kala ,kod_froshandeh ,vazn ,ayar_tala,standard_vazn   from kharid where  bayegani='" & sal_mali & "' and arzesh_roz_tala >0 and  sharh_kala_dar_in_kharid like N'%طلای قطعی/%' " & _
                                         " union all select  'فروش طلا',id,2 as noe_sh,tarikh_frosh ,frosh_shomareh_factor  ,kod_kala ,kod_kharidar  ,vazn ,ayar_tala,standard_vazn   from frosh where bayegani='" & sal_mali & "' and arzesh_roz_tala >0 and sharh_kala_dar_in_kharid like N'%طلای قطعی/%') a " & _
                                         " LEFT OUTER JOIN   dbo.ashkhas  ON a.kod_froshandeh = ashkhas .id  LEFT OUTER JOIN   dbo.kala ON a.kod_kala = kala.full_kod ")

        ' Leaves the form in browse mode: the panel is disabled and the next double-click on grid
        ' enters edit mode.
        stack_ghatei.IsEnabled = False
        edit = False
    End Sub
    ''' <summary>
    ''' Overload used in edit mode. It reloads only grid with the same conditional query, limited to
    ''' the chosen id. grid1, edit and the panel state are left unchanged.
    ''' </summary>
    Private Sub data_add(ByVal id As Integer)

        grid.ItemsSource = databasetable("select a.noe,a.id,a.noe_sh,tarikh,shomareh_factor ,kod_kala ,kod_froshandeh ,vazn ,ayar_tala,standard_vazn,ashkhas.name as name_ashkhas, kala.name  as name_kala from (" & _
                                         "  select 'خرید طلا' as noe,id,1 as noe_sh,tarikh,shomareh_factor ,kod_kala ,kod_froshandeh ,vazn ,ayar_tala,standard_vazn   from kharid where  bayegani='" & sal_mali & "' and arzesh_roz_tala >0 and  sharh_kala_dar_in_kharid like '%شرط%' " & _
                                         " union all select  'فروش طلا',id,2 as noe_sh,tarikh_frosh ,frosh_shomareh_factor  ,kod_kala ,kod_kharidar  ,vazn ,ayar_tala,standard_vazn   from frosh where bayegani='" & sal_mali & "' and   arzesh_roz_tala >0 and sharh_kala_dar_in_kharid like '%شرط%') a  " & _
                                         " LEFT OUTER JOIN " & _
                                         "  dbo.ashkhas  ON a.kod_froshandeh = ashkhas .id  LEFT OUTER JOIN  " & _
                                         " dbo.kala ON a.kod_kala = kala.full_kod " & _
                                         "  WHERE  (a.id =" & id & ") ")

    End Sub
    ''' <summary>
    ''' Formats only the two weight columns of the upper grid. grid1 is not hooked, so it shows raw
    ''' values.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "vazn" Or e.Column.FieldName = "standard_vazn" Then
            e.DisplayText = format_number_oprator(e.Value)
        End If
    End Sub
    ''' <summary>
    ''' Makes the current upper-grid row definitive. The row is first marked with ayar_tala 999999
    ''' and duplicated, and the duplicate is found again through that marker. The original then gets
    ''' back its assay, a return description and today's return date, and the duplicate becomes the
    ''' new definitive invoice. This needs a current row in grid; noe_sh selects the kharid or frosh
    ''' branch.
    ''' </summary>
    Private Sub sodor_sanad_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles sodor_sanad.Click
        Dim noe_sh As Integer = CType(grid.CurrentItem, Data.DataRowView)("noe_sh")
        ' An empty amount becomes "0" before it is passed to format_number_oprator for the
        ' description.
        If ang.Text = "" Then
            ang.Text = "0"
        End If
        Dim sharh, shomareh_factor As String, ayar_tala As Integer, id As Integer, tedad_shart As Integer
        ' Description written onto the original row when it is restored.
        sharh = "برگشت طلای قطعی نشده"
        id = CType(grid.CurrentItem, Data.DataRowView)("id")
        Dim tarikh As String = CType(grid.CurrentItem, Data.DataRowView)("tarikh").ToString
        shomareh_factor = CType(grid.CurrentItem, Data.DataRowView)("shomareh_factor").ToString
        ayar_tala = CType(grid.CurrentItem, Data.DataRowView)("ayar_tala")
        If noe_sh = 1 Then
            ' The marker is written before the copy is made, so the copy inherits it too. Until
            ' the original is restored, both rows carry 999999.
            sqlExecute("update kharid set ayar_tala=999999 where id=" & id) 'وقتی عیار   برابر 999999  شد  و سپس در تابع آپدیت ارزش شرطی  ها  و فاکتور های شرطی  عیار نهایی طلای شرطی میشود 
            ' Builds a comma-separated list of every non-identity column of kharid, drops the
            ' leading comma, and runs "insert kharid select <columns> from kharid where id=…". The
            ' result is an exact copy of the row with a new identity id.
            sqlExecute("declare @collist varchar(max)='',@sql nvarchar(max)  " & _
                                         "select @collist += ','+name from sys.columns where object_name(object_id)='kharid' and is_identity <> 1  " & _
                                         "select @collist = right(@collist,len(@collist)-1)  " & _
             "set @sql ='insert kharid select '+@collist+ ' from kharid  where id=" & id & "  ' " & _
                                         "exec sp_executesql @sql")
            ' Despite its name, tedad_shart receives the id of the copy. The copy is the row with
            ' the same fiscal year, date and invoice number that still has the 999999 marker and
            ' an id different from the original's.
            tedad_shart = CInt(tak_data("select id from kharid where   bayegani='" & sal_mali & "' and  tarikh='" & Replace(tarikh, "'", "''") & "' and shomareh_factor='" & Replace(shomareh_factor, "'", "''") & "' and ayar_tala =999999  and id<>" & id & " and   arzesh_roz_tala >0 and  sharh_kala_dar_in_kharid like '%شرط%' "))
            ' بوسیله ترایگر های  kharid ,frosh تابع آپدیت ارزش شرطی امضاده هستند که کدهای کل تنظیم در حسابدار   آپدیت میکند همچنین کل سند فروش یا خرید آپدیت میکند 
            sqlExecute("update kharid set ayar_tala=" & ayar_tala & ",sharh_kala_dar_in_kharid=N'" & sharh & "',tarikh_bargasht='" & tarikh_roz & "' where id=" & id)
            ' The new description is the definitive prefix, up to 10 characters of the name box,
            ' and up to 9 characters of the formatted amount. For example, a name of
            ' "ABCDEFGHIJKL" contributes "ABCDEFGHIJ".
            sharh = "طلای قطعی/" & Strings.Left(name_reigir.Text, 10) & "/" & Strings.Left(format_number_oprator(ang.Text).ToString, 9)
            ' Reprices the copy and gives it a new invoice number before the return document for
            ' the original is recorded.
            Call eslah_kharid_jadid(tedad_shart, sharh)
            Call sanad_bargasht_kharid(id) ' برگشت سند ثبت شود 

        End If
        ' The sale branch mirrors the purchase branch on frosh, using tarikh_frosh and
        ' frosh_shomareh_factor to find the copy.
        If noe_sh = 2 Then
            sqlExecute("update frosh set  ayar_tala=999999  where id=" & id)
            sqlExecute("declare @collist varchar(max)='',@sql nvarchar(max)  " & _
                                         "select @collist += ','+name from sys.columns where object_name(object_id)='frosh' and is_identity <> 1  " & _
                                         "select @collist = right(@collist,len(@collist)-1)  " & _
             "set @sql ='insert frosh select '+@collist+ ' from frosh  where id=" & id & "  ' " & _
                                         "exec sp_executesql @sql")
            ' As in the purchase branch, this returns the id of the marked copy, not a count.
            tedad_shart = CInt(tak_data("select id from frosh  where   bayegani='" & sal_mali & "' and  tarikh_frosh='" & Replace(tarikh, "'", "''") & "' and frosh_shomareh_factor='" & Replace(shomareh_factor, "'", "''") & "' and ayar_tala =999999  and id<>" & id & "  and    arzesh_roz_tala >0 and  sharh_kala_dar_in_kharid like '%شرط%' "))
            sqlExecute("update frosh set  ayar_tala=" & ayar_tala & ",sharh_kala_dar_in_kharid=N'" & sharh & "',tarikh_bargasht='" & tarikh_roz & "' where id=" & id)
            sharh = "طلای قطعی/" & Strings.Left(name_reigir.Text, 10) & "/" & Strings.Left(format_number_oprator(ang.Text).ToString, 9)
            Call eslah_frosh_jadid(tedad_shart, sharh)
            Call sanad_bargasht_frosh(id)


        End If
        ' Reloading with the parameterless data_add also leaves edit mode. The row then moves from
        ' the upper grid to the lower one, because its copy now carries the definitive
        ' description.
        payam_msgbox("این طلا  قطعی شد")
        data_add()
    End Sub
    ''' <summary>
    ''' Turns the copied purchase row into a new definitive invoice. It reads the copy's percentage
    ''' wage, daily gold value and cash wage, and takes the weight from the selected grid row and
    ''' the assay from textbox_ayar_tala. The 750-based standard weight is computed, then the total
    ''' value. Finally the row is updated and sabt_faktor_jadid_kharid records the accounting
    ''' documents.
    ''' </summary>
    Private Sub eslah_kharid_jadid(ByVal id_jadid As Integer, ByVal sharh As String)
        Dim ghabegh As Double, shomareh_jadid As Integer, vazn, ayar, ojrat_tala, arzesh_roz_tala, ojrat_dasti, arzesh_kol_kharid As Double
        ' The new invoice number is one more than the highest purchase invoice number in the
        ' fiscal year.
        shomareh_jadid = CInt(tak_data("select max(shomareh_factor)+1 from kharid where bayegani='" & sal_mali & "'"))
        ojrat_tala = CDbl(tak_data("select ojrat_darsad_tala from kharid where id=" & id_jadid))
        arzesh_roz_tala = CDbl(tak_data("select arzesh_roz_tala from kharid where id=" & id_jadid))
        ojrat_dasti = CDbl(tak_data("select ojrat_ril from kharid where id=" & id_jadid))
        vazn = CType(grid.CurrentItem, Data.DataRowView)("vazn")
        ayar = (textbox_ayar_tala.EditValue)
        ' Standard weight scaled to assay 750. For example, a weight of 10 at assay 900 gives 10 ×
        ' 900 / 750 = 12.
        ghabegh = (vazn * ayar / 750)
        ' The wage is added as a multiple of the standard weight, then multiplied by the daily
        ' value, and the cash wage is added on top. For example, ghabegh 12, ojrat_tala 0.1, daily
        ' value 1000 and cash wage 500 give Int(500 + (12 + 1.2) × 1000) = 13700, which round_adad
        ' then adjusts.
        arzesh_kol_kharid = Int(ojrat_dasti + (ghabegh + (ojrat_tala * ghabegh)) * arzesh_roz_tala)
        arzesh_kol_kharid = round_adad(arzesh_kol_kharid)
        sqlExecute("update kharid set shomareh_factor=" & shomareh_jadid & ", tarikh='" & tarikh_roz & "',ayar_tala='" & ayar & "',standard_vazn='" & ghabegh & "',arzesh_kol='" & arzesh_kol_kharid & "',sharh_kala_dar_in_kharid=N'" & Replace(sharh, "'", "''") & "'   where id=" & id_jadid)
        Call sabt_faktor_jadid_kharid(id_jadid, tarikh_roz, shomareh_jadid)

    End Sub
    ''' <summary>
    ''' Sale counterpart of eslah_kharid_jadid, using the same formula on the frosh copy. After the
    ''' update it also runs update_arzesh_kalay_frosh_rafteh_new with the copy's item and warehouse
    ''' codes, today's date, the weight and the copy id, and then records the accounting documents.
    ''' </summary>
    Private Sub eslah_frosh_jadid(ByVal id_jadid As Integer, ByVal sharh As String)
        Dim ghabegh As Double, kod_anbar, kod_kala As String, shomareh_jadid As Integer
        Dim vazn, ayar, ojrat_tala, arzesh_roz_tala, ojrat_dasti, arzesh_kol_frosh As Double
        ' The next sale invoice number in the fiscal year is the highest one plus 1.
        shomareh_jadid = CInt(tak_data("select max(frosh_shomareh_factor)+1 from frosh where bayegani='" & sal_mali & "'"))
        ojrat_tala = CDbl(tak_data("select ojrat_darsad_tala from frosh where id=" & id_jadid))
        arzesh_roz_tala = CDbl(tak_data("select arzesh_roz_tala from frosh where id=" & id_jadid))
        ojrat_dasti = CDbl(tak_data("select ojrat_ril from frosh where id=" & id_jadid))
        vazn = CType(grid.CurrentItem, Data.DataRowView)("vazn")
        ayar = (textbox_ayar_tala.EditValue)
        ghabegh = (vazn * ayar / 750)
        arzesh_kol_frosh = Int(ojrat_dasti + (ghabegh + (ojrat_tala * ghabegh)) * arzesh_roz_tala)
        arzesh_kol_frosh = round_adad(arzesh_kol_frosh)
        sqlExecute("update frosh set frosh_shomareh_factor=" & shomareh_jadid & ", tarikh_frosh='" & tarikh_roz & "',ayar_tala='" & ayar & "',standard_vazn='" & ghabegh & "',arzesh_kol='" & arzesh_kol_frosh & "',sharh_kala_dar_in_kharid=N'" & Replace(sharh, "'", "''") & "'     where id=" & id_jadid)
        ' The item and warehouse codes are read back from the copy, because they were inherited
        ' from the original sale row.
        kod_kala = tak_data("select kod_kala from frosh where id=" & id_jadid)
        kod_anbar = tak_data("select kod_anbar from frosh where id=" & id_jadid)
        sqlExecute("exec  update_arzesh_kalay_frosh_rafteh_new '" & Replace(kod_kala, "'", "''") & "','" & Replace(kod_anbar, "'", "''") & "','" & tarikh_roz & "'," & vazn & "," & id_jadid)
        Call sabt_faktor_jadid_frosh(id_jadid, tarikh_roz, shomareh_jadid)

    End Sub
    ''' <summary>
    ''' Records the return document for the original purchase row. It passes the row's item code,
    ''' warehouse code, quantity and id, together with today's date, to
    ''' update_sanad_kharid_bargashti.
    ''' </summary>
    Private Sub sanad_bargasht_kharid(ByVal id As Integer)
        Dim tarikh As String
        Dim tedad As Double
        Dim kod_kala, kod_anbar As String
        Dim command As String
        tarikh = tarikh_roz
        tedad = CDbl(tak_data("select tedad from kharid where id=" & id))
        kod_kala = (tak_data("select kod_kala from kharid where id=" & id))
        kod_anbar = tak_data("select kod_anbar from kharid where id=" & id)
        command = "exec dbo.update_sanad_kharid_bargashti '" & Replace(kod_kala, "'", "''") & "','" & Replace(kod_anbar, "'", "''") & "','" & Replace(tarikh, "'", "''") & "','" & tedad & "','" & id & "'"
        sqlExecute(command)
    End Sub
    ''' <summary>
    ''' Runs update_asnad_kharid_kol for the new invoice's date and number with first argument 2,
    ''' then flags the copy as posted through sabt_hesabdari = 1.
    ''' </summary>
    Public Sub sabt_faktor_jadid_kharid(ByVal id_jadid As Integer, ByVal tarikh As String, ByVal shomareh As Integer)

        sqlExecute("exec dbo.update_asnad_kharid_kol 2,'" & Replace(tarikh, "'", "''") & "','" & shomareh & "'")
        sqlExecute("update  kharid  set sabt_hesabdari =1 where id  = " & id_jadid)
    End Sub
    ''' <summary>
    ''' Records the return document for the original sale row by passing fixed arguments 1 and 1,
    ''' today's date and the row id to update_sanad_frosh_bargashti.
    ''' </summary>
    Private Sub sanad_bargasht_frosh(ByVal id As Integer)

        Dim tarikh As String
        Dim command As String
        tarikh = tarikh_roz
        command = "exec dbo.update_sanad_frosh_bargashti  1,1,'" & tarikh & "','" & id & "'"
        sqlExecute(command)

    End Sub
    ''' <summary>
    ''' Sale counterpart of sabt_faktor_jadid_kharid: it runs update_asnad_frosh_kol with first
    ''' argument 2, then sets sabt_hesabdari = 1 on the copy.
    ''' </summary>
    Public Sub sabt_faktor_jadid_frosh(ByVal id_jadid As Integer, ByVal tarikh As String, ByVal shomareh As Integer)

        sqlExecute("exec dbo.update_asnad_frosh_kol 2,'" & Replace(tarikh, "'", "''") & "','" & shomareh & "'")
        sqlExecute("update  frosh  set sabt_hesabdari =1 where id  = " & id_jadid)
    End Sub

    ''' <summary>
    ''' Toggles edit mode on the upper grid. Entering narrows the grid to the current row and
    ''' enables the panel; leaving reloads every row. Any failure, such as having no current row,
    ''' resets edit to match the panel's enabled state.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            edit = Not edit
            If edit = True Then
                ' The start date must come before today. The comparison is made on the stored
                ' values as given, so it relies on both dates sharing one format. On refusal, edit
                ' is toggled back so the next double-click tries again.
                If CType(grid.CurrentItem, Data.DataRowView)("tarikh") >= tarikh_roz Then
                    payam_msgbox("تاریخ شروع شرط بایستی قبل از تاریخ قطعی کردن باشد")
                    edit = Not edit
                    Exit Sub
                End If
                stack_ghatei.IsEnabled = True
                data_add(CType(grid.CurrentItem, Data.DataRowView)("id"))
            Else
                stack_ghatei.IsEnabled = False
                data_add()
            End If

        Catch ex As Exception
            edit = stack_ghatei.IsEnabled
        End Try


        ' Shown after both entering and leaving edit mode, but not after the date refusal, which
        ' exits earlier.
        payam_msgbox("ردیف مورد نظر از جدول  انتخاب شد . و سایر رکورد تا قطعی شدن  این رکورد  فعلا  پنهان  است . لطفا شماره  و نام  کارگاه و عیار  قطعی  را بزنید و سپس کلیک  قطعی  را با موس بزنید")
    End Sub

    ''' <summary>
    ''' Undoes a definitive conversion after the user confirms it. It finds the original row,
    ''' deletes the definitive row and its automatic accounting entries, and resets the original to
    ''' conditional. If the original is not found, it exits without changing anything or reloading.
    ''' </summary>
    Private Sub grid1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid1.MouseDoubleClick
        Dim id, id_other
        Try

            If msgbox_hazf("آیا مایلید سند قطعی طلا حذف شده و به حالت شرطی برگردد ؟", MessageBoxButton.YesNo, "حذف سند قطعی طلا") <> MessageBoxResult.Yes Then
                Exit Sub
            End If
            Dim noe_sh As Integer = CType(grid1.CurrentItem, Data.DataRowView)("noe_sh")
            id = CType(grid1.CurrentItem, Data.DataRowView)("id")
            If noe_sh = 1 Then  'خریده است
                ' Finds the original by joining kharid to itself: same seller, weight, item,
                ' warehouse and daily gold value, with a return date equal to the definitive row's
                ' date and a description containing the return marker.
                id_other = tak_data("SELECT kharid_1.id FROM  dbo.kharid INNER JOIN " & _
                   " dbo.kharid AS kharid_1 ON  dbo.kharid.kod_froshandeh = kharid_1.kod_froshandeh " & _
                   " and dbo.kharid.vazn = kharid_1.vazn and dbo.kharid.kod_kala  = kharid_1.kod_kala " & _
                   " and dbo.kharid.kod_anbar  = kharid_1.kod_anbar " & _
                   "  and dbo.kharid.tarikh   = kharid_1.tarikh_bargasht " & _
                   " and dbo.kharid.arzesh_roz_tala    = kharid_1.arzesh_roz_tala " & _
                   "  and kharid_1.sharh_kala_dar_in_kharid  like   N'%برگشت طلا%' " & _
                   " and dbo.kharid.id   = " & id)
                ' No matching original means nothing has been deleted yet, so the method stops
                ' here.
                If StoredProcedures.num(id_other) = 0 Then
                    Exit Sub
                End If
                sqlExecute("delete   kharid   where id  = " & id)
                ' بوسیله ترایگر های  kharid ,frosh تابع آپدیت ارزش شرطی امضاده هستند که کدهای کل تنظیم در حسابدار   آپدیت میکند همچنین کل سند فروش یا خرید آپدیت میکند 
                Dim command As Object
                ' Removes the automatic accounting entries of type 1 for the deleted row and of
                ' type 8 for the original, both on the definitive row's date.
                command = "delete  hesab_asnad_auto where id_other='" & id & "' and noe =1  and tarikh='" & Replace(CType(grid1.CurrentItem, Data.DataRowView)("tarikh").ToString, "'", "''") & "'"
                sqlExecute(command)
                command = "delete  hesab_asnad_auto where id_other='" & Replace(id_other.ToString, "'", "''") & "' and noe =8  and tarikh='" & Replace(CType(grid1.CurrentItem, Data.DataRowView)("tarikh").ToString, "'", "''") & "'"
                sqlExecute(command)

                ' Clears the original's return date and return value and sets its description back
                ' to conditional, so it appears again in the upper grid.
                command = "update kharid set  tarikh_bargasht =''," & _
                          "arzesh_bargashti=0,sharh_kala_dar_in_kharid=N'شرطی'  where   id = " & id_other
                sqlExecute(command)
            End If
            If noe_sh = 2 Then 'فروخته است
                ' Same lookup on frosh, matching on the buyer and on tarikh_frosh.
                id_other = tak_data("SELECT frosh_1.id FROM  dbo.frosh INNER JOIN " & _
                   " dbo.frosh AS frosh_1 ON  dbo.frosh.kod_kharidar  = frosh_1.kod_kharidar   " & _
                   " and dbo.frosh.vazn = frosh_1.vazn and dbo.frosh.kod_kala  = frosh_1.kod_kala " & _
                   " and dbo.frosh.kod_anbar  = frosh_1.kod_anbar " & _
                   "  and dbo.frosh.tarikh_frosh    = frosh_1.tarikh_bargasht " & _
                   " and dbo.frosh.arzesh_roz_tala    = frosh_1.arzesh_roz_tala   " & _
                   "  and frosh_1.sharh_kala_dar_in_kharid   like   N'%برگشت طلا%' " & _
                   " and dbo.frosh.id=" & id)
                If StoredProcedures.num(id_other) = 0 Then
                    Exit Sub
                End If
                sqlExecute("delete   frosh   where id  = " & id)
                ' بوسیله ترایگر های  kharid ,frosh تابع آپدیت ارزش شرطی امضاده هستند که کدهای کل تنظیم در حسابدار   آپدیت میکند همچنین کل سند فروش یا خرید آپدیت میکند 
                Dim command As Object
                ' For sales, the type 2 entries are matched by invoice number instead of by id,
                ' and the original's entries use type 88.
                command = "delete  hesab_asnad_auto where shomareh_factor='" & Replace(CType(grid1.CurrentItem, Data.DataRowView)("shomareh_factor").ToString, "'", "''") & "' and noe=2  and tarikh='" & Replace(CType(grid1.CurrentItem, Data.DataRowView)("tarikh").ToString, "'", "''") & "'"
                sqlExecute(command)
                command = "delete  hesab_asnad_auto where id_other='" & Replace(id_other.ToString, "'", "''") & "' and noe=88  and tarikh='" & Replace(CType(grid1.CurrentItem, Data.DataRowView)("tarikh").ToString, "'", "''") & "'"
                sqlExecute(command)
                ' Unlike the purchase branch, arzesh_bargashti is not reset here.
                command = "update frosh set  tarikh_bargasht =''," & _
                          "sharh_kala_dar_in_kharid=N'شرطی'  where   id = " & id_other
                sqlExecute(command)
            End If
        Catch ex As Exception
            ' Any exception in the lookup or deletions lands here. Statements that already ran are
            ' not rolled back.
            payam_msgbox("مشکل در برگشت سند قطعی . لطفا این حساب را بررسی بفرمائید ")
        End Try

        data_add()
    End Sub
    ''' <summary>
    ''' Turns Enter into a Tab key press and release (the flag 2 is the key-up event), so focus
    ''' moves to the next field. The Enter event itself is not marked as handled.
    ''' </summary>
    Private Sub view_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Return Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' The page's Uid is set to its title text.
        Me.Uid = "قطعی کردن طلای شرطی"
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub namayesh_daftar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        Try
            ' Stores the party name of the current lower-grid row for the statement view. It is
            ' silently skipped when there is no current row or the value cannot be assigned.
            name_hesab_daftar = CType(grid1.CurrentItem, Data.DataRowView)("name_ashkhas")
        Catch ex As Exception

        End Try
        ' Sets the title of wind_nemoneh_box to the account-statement caption.
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub
End Class
