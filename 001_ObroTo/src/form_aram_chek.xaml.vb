' Fills a grid with upcoming and overdue cheques and customer installments when the control is
' built. Only if rows come back does it show the grid panel and hand itself to a new Win_Nemoneh
' instance. update_grid builds one query and binds its result, so calling it again refreshes the
' grid.
Imports DevExpress.Xpf.Grid
Imports System.Windows.Media.Animation

Public Class form_aram_chek
    Sub New()
        InitializeComponent()
        update_grid()
        ' VisibleRowCount is read after update_grid has bound the data. With no rows, the panel's
        ' visibility is left untouched.
        If grid.VisibleRowCount > 0 Then
            stac_grid.Visibility = Windows.Visibility.Visible
            Dim win As New Win_Nemoneh
            win.user_control = Me
        Else
            Exit Sub
        End If
    End Sub
    Sub update_grid()

        ' roz is the number of days from tarikh_roz to the due date, negative once past, so the <8
        ' and <2 filters also keep every overdue item. For example, a payable cheque due in 3 days
        ' has noe 2 and roz 3, so its noe_rang is 4.
        Dim sql As String = "select case when noe=1 and roz<1 then 1 " & _
                            "when noe=1 and roz>0 then 2 " & _
                            " when noe=2 and roz<1 then 3 else 4 end as noe_rang,noe ,sharh,tarikh_chek , name ,bank_name ,shomareh_jari,shomareh_chek ,bed,bes,roz" & _
                            " from ( " & _
                            "select 1 as noe ,'چک وصولی' as sharh ,tarikh_chek " & _
        ",pardakht_konandeh_name as name ,bank_name ,shomareh_jari,shomareh_chek ," & _
        "convert(money,0) as bed,ril as bes,datediff(day,dbo.engdate('" & tarikh_roz & "'),dbo.engdate(tarikh_chek )) as roz " & _
        "   from dbo.asnad_daryafti_sandogh () where datediff(day,dbo.engdate('" & tarikh_roz & "'),dbo.engdate(tarikh_chek ))<8  " & _
         " union all select 2 as noe,'چک پرداختی' as sharh,tarikh_chek " & _
        ",View_hesab_tafzili.name as name , namebank  as bank ,shomareh_jari,shomareh_chek ,mablagh as bed , 0 as bes,datediff(day,dbo.engdate('" & tarikh_roz & "'),dbo.engdate(tarikh_chek )) as roz " & _
        "from dbo.asnad_pardakhtani ()  LEFT OUTER JOIN  dbo.View_hesab_tafzili ON kod_daryaft_konandeh  = dbo.View_hesab_tafzili.id where datediff(day,dbo.engdate('" & tarikh_roz & "'),dbo.engdate(tarikh_chek ))<8 " & _
         " union all  " & _
          " select 1 as noe,'قسط مشتریان' as sharh,tarikh_sarresid " & _
        ",name  , '' as bank ,'','',ril as bed ,0 as bes,datediff(day,dbo.engdate('" & tarikh_roz & "'),dbo.engdate(tarikh_sarresid )) as roz" & _
        " from dbo.sorat_motalebat_shenavar_aghsat(0)  where datediff(day,dbo.engdate('" & tarikh_roz & "'),dbo.engdate(tarikh_sarresid ))<2 " & _
        ") aa"
        ' Each call replaces the grid's source with a fresh table.
        grid.ItemsSource = takdata_execute_table.databasetable(sql)
    End Sub

End Class
