Imports System.Data.SqlClient
Imports ObroTo.Data_bind
Imports sharik_sql.takdata_execute_table
Imports ObroTo.Module1
Imports ObroTo.model_grid_control
Imports DevExpress.Xpf.Core.Native
Imports DevExpress.Xpf.Grid
Imports DevExpress.Data
Imports DevExpress.Xpo
Imports TFMCheck
Imports DevExpress.Export
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports System.Dynamic
Imports System.Windows
Imports System.Windows.Controls
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Editors.Settings

Imports System.Data.Sql
Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl
#Region "Callrow javaher"

    Private Sub namayesh_javaher_old()

        chang_tekrar = False
        Try
            _codjavaher = grid.CurrentItem("full_kod")

        Catch ex As Exception

        End Try
        If _codjavaher = "" Then
            Exit Sub
        End If
        Dim arzesh_javaher As Double
        Try
            If grid.CurrentItem("arzesh_roz_tala") > 0 Then
                group_javaher.Visibility = Windows.Visibility.Visible
            Else
                group_javaher.Visibility = Windows.Visibility.Collapsed
                lab_name_javaher.Content = "............"
                textbox_sharh_javaher.Text = ""
                Exit Sub
            End If
            lab_name_javaher.Content = grid.CurrentItem("kala_name")

            If noe_ojrat = False Then
                arzesh_javaher = ojrat.EditValue
            Else
                arzesh_javaher = ojrat.EditValue / vazn.EditValue
            End If

            TextBox_nerkh_frosh.Text = arzesh_javaher

            combo_sang.ItemsSource = databasetable("SELECT  name_sang  as نام FROM javaher_sang  where noe=1 union select name  from kala   where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,2) )")
            combo_ojrat.ItemsSource = databasetable("select name as name_sang,name as id from kala where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,3) )   union all select '        ','       '  ")


            Dim kod_sql As String = matn_sql(_codjavaher)
            grid_sang.ItemsSource = databasetable("select top(6) * from (select id,id_javaher,name_sang,vazn,tedad,noe,ril from javaher_sang where  id_javaher ='" & kod_sql & "'   and noe=1  union all select  0,'" & kod_sql & "','',0,0,0,0 union all  select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 ) a")
            grid_ojrat.ItemsSource = databasetable("select top(6) * from (select id,id_javaher,name_sang,vazn,tedad,noe,ril from javaher_sang where  id_javaher ='" & kod_sql & "'  and noe=2  union all select  0,'" & kod_sql & "','',0,0,0,0 union all  select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 ) a")

            textbox_sharh_javaher.Text = tak_Data("select top(1) isnull(sharh,'')  from   kala  where  full_kod= '" & kod_sql & "'  ")
            If textbox_sharh_javaher.Text > "" Then
                edit_name_javaher = True
            Else
                edit_name_javaher = False
            End If
            start_javaher = True
            Dim jam_javaher As Double
            jam_javaher = jam_grid_control(grid_sang, "ril") + jam_grid_control(grid_ojrat, "ril")
            jam_sang_ojrat.Content = String.Format("{0:N0}", jam_javaher)
            mandeh_sang_ojrat.Content = format_number_ril(grid.CurrentItem("ojrat_ril") - jam_javaher)
            ght_shodeh_vahed.Content = String.Format("{0:N0}", jam_javaher / grid.CurrentItem("vazn"))

            j_vazn_sang_ghirat.Content = format_number_ril(jam_grid_control(grid_sang, "vazn"))
            Dim sqlstring1 = "SELECT SUM(dbo.javaher_sang.vazn * dbo.vahed_meghdari.zarib_tabdil_vazn_to_garam) FROM  dbo.javaher_sang LEFT OUTER JOIN  dbo.kala ON dbo.javaher_sang.name_sang  = dbo.kala.name LEFT OUTER JOIN  dbo.vahed_meghdari ON dbo.kala.vahed_meghdari = dbo.vahed_meghdari.id WHERE  (dbo.javaher_sang.id_javaher = '" & matn_sql(grid.CurrentItem("kod_kala")) & "')"
            j_vazn_sang_garam.Content = format_number_ril(num(tak_Data(sqlstring1)))
            j_vazn_ghabli.Content = format_number_ril(grid.CurrentItem("standard_vazn"))
            j_vazn_feli.Content = format_number_ril(grid.CurrentItem("standard_vazn") + num(j_vazn_sang_garam.Content))

            j_vazn_jam_ghabli.Content = format_number_ril(grid.CurrentItem("standard_vazn") + num(j_vazn_sang_garam.Content))

            j_vazn_kasri.Content = 0
            j_vazn_tala.Content = format_number_ril(grid.CurrentItem("standard_vazn"))
            nerkh_frosh_javaher(4)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub namaysh_javaher()


        chang_tekrar = False
        Try
            _codjavaher = grid.CurrentItem("full_kod")

        Catch ex As Exception

        End Try
        If _codjavaher = "" Then
            Exit Sub
        End If
        Dim arzesh_javaher As Double
        Dim codesefaresh As String
        Try
            If grid.CurrentItem("arzesh_roz_tala") > 0 Then
                group_javaher.Visibility = Windows.Visibility.Visible
            Else
                group_javaher.Visibility = Windows.Visibility.Collapsed
                lab_name_javaher.Content = "............"
                textbox_sharh_javaher.Text = ""
                Exit Sub
            End If
            lab_name_javaher.Content = grid.CurrentItem("kala_name")

            If noe_ojrat = False Then
                arzesh_javaher = ojrat.EditValue
            Else
                arzesh_javaher = ojrat.EditValue / vazn.EditValue
            End If
            TextBox_nerkh_frosh.Text = arzesh_javaher

            codesefaresh = tak_Data("select top(1) id  FROM  dbo.kharid  WHERE  kod_kala='" & matn_sql(grid.CurrentItem("kod_kala")) & "' and  kod_noe_kharid =30 and sharh_kala_dar_in_kharid='" & matn_sql(grid.CurrentItem("sharh_kala_dar_in_kharid")) & "' ")

            If codesefaresh = "" Then
                namayesh_javaher_old()
                Exit Sub
            End If

            Dim kod_sql As String = matn_sql(_codjavaher)
            Dim sefaresh_sql As String = matn_sql(codesefaresh)
            combo_sang.ItemsSource = databasetable("SELECT  name_sang  as نام FROM javaher_sang  where noe=1   and  id_kharid='" & sefaresh_sql & "'   union select name  from kala   where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,2) )")
            combo_ojrat.ItemsSource = databasetable("select 'اجرت ساخت' as name_sang,'اجرت ساخت' as id  union all select name as name_sang,name as id from kala where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,3) )   union all select '        ','       '  ")


            grid_sang.ItemsSource = databasetable("select top(6) * from (select id,id_javaher,name_sang,vazn,tedad,noe,ril from javaher_sang where  id_javaher ='" & kod_sql & "'   and noe=1   and  id_kharid='" & sefaresh_sql & "'  union all select  0,'" & kod_sql & "','',0,0,0,0 union all  select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 ) a")
            grid_ojrat.ItemsSource = databasetable("select top(6) * from (select  0 as id,kod_javaher as id_javaher,'اجرت ساخت' as name_sang,standard_vazn as vazn,tedad,2 as noe,ril-(standard_vazn *arzesh_roz_tala ) as ril from javaher  WHERE   (javaher.id_kharid = '" & sefaresh_sql & "') and    (javaher.kod_javaher =  '" & matn_sql(grid.CurrentItem("kod_kala")) & "')  and kod_noe_kharid  in (11,31) and arzesh_roz_tala>0 union all  select id,id_javaher,name_sang,vazn,tedad,noe,ril from javaher_sang  where  id_javaher ='" & kod_sql & "'  and noe=2  and  id_kharid='" & sefaresh_sql & "'   union all select  0,'" & kod_sql & "','',0,0,0,0 union all  select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 union all select  0,'" & kod_sql & "','',0,0,0,0 ) a")
            textbox_sharh_javaher.Text = tak_Data(" select top(1) sharh_kala_dar_in_kharid  from kharid  where  id= '" & sefaresh_sql & "'")
            If textbox_sharh_javaher.Text > "" Then
                edit_name_javaher = True
            Else
                edit_name_javaher = False
            End If
            start_javaher = True
            Dim sqlstring As String = "select vazn  FROM  dbo.kharid  WHERE id=" & codesefaresh
            Dim vazn_kol As Double = num(tak_Data(sqlstring))
            Dim jam_javaher As Double
            jam_javaher = jam_grid_control(grid_sang, "ril") + jam_grid_control(grid_ojrat, "ril")
            jam_sang_ojrat.Content = String.Format("{0:N0}", jam_javaher)
            mandeh_sang_ojrat.Content = format_number_ril(grid.CurrentItem("ojrat_ril") - jam_javaher)
            ght_shodeh_vahed.Content = String.Format("{0:N0}", jam_javaher / vazn_kol)
            j_vazn_sang_ghirat.Content = format_number_ril(jam_grid_control(grid_sang, "vazn"))
            sqlstring = "select sum(standard_vazn)  FROM  dbo.javaher  WHERE id_kharid=" & codesefaresh & " and kod_noe_kharid=31"
            j_vazn_ghabli.Content = format_number_ril(num(tak_Data(sqlstring)))
            sqlstring = "select sum(cast(barcode_froshandeh as money))  FROM  dbo.javaher  WHERE id_kharid=" & codesefaresh & " and kod_noe_kharid=31"
            j_vazn_feli.Content = format_number_ril(num(tak_Data(sqlstring)))
            sqlstring = "SELECT SUM(dbo.javaher.standard_vazn * dbo.vahed_meghdari.zarib_tabdil_vazn_to_garam) FROM  dbo.javaher LEFT OUTER JOIN  dbo.kala ON dbo.javaher.kod_payeh_ojrat = dbo.kala.full_kod LEFT OUTER JOIN  dbo.vahed_meghdari ON dbo.kala.vahed_meghdari = dbo.vahed_meghdari.id WHERE  (dbo.javaher.id_kharid = '" & sefaresh_sql & "')"
            j_vazn_jam_ghabli.Content = format_number_ril(num(tak_Data(sqlstring)))
            j_vazn_sang_garam.Content = format_number_ril(Convert.ToDouble(j_vazn_jam_ghabli.Content) - Convert.ToDouble(j_vazn_ghabli.Content))
            j_vazn_kasri.Content = format_number_ril(Convert.ToDouble(j_vazn_feli.Content) - Convert.ToDouble(j_vazn_jam_ghabli.Content))
            If Convert.ToDouble(j_vazn_feli.Content) - Convert.ToDouble(j_vazn_jam_ghabli.Content) > 0 Then
                group_kasri.Header = "میزان اضافه - گرم"
            Else
                group_kasri.Header = "میزان کسری  - گرم"
            End If

            j_vazn_tala.Content = format_number_ril(vazn_kol)
            nerkh_frosh_javaher(4)

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub view_sang_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles view_sang.CellValueChanged
        Dim _vvvv = e.Value
        If chang_tekrar = True Then
            Exit Sub
        End If
        Dim _rowhendel As Integer = e.RowHandle
        If _rowhendel < 0 Then
            Exit Sub
        End If
        Try
            If e.Column.FieldName() = "ril" Then
                Dim jam_javaher As Double

                jam_javaher = jam_grid_control(grid_sang, "ril") + jam_grid_control(grid_ojrat, "ril")
                jam_sang_ojrat.Content = String.Format("{0:N0}", jam_javaher)
                mandeh_sang_ojrat.Content = format_number_ril(grid.CurrentItem("ojrat_ril") - jam_javaher)
                ght_shodeh_vahed.Content = String.Format("{0:N0}", jam_javaher / grid.CurrentItem("vazn"))

            End If
        Catch ex As Exception

        End Try

        If grid_sang.CurrentItem("id").ToString < "1" Then
            If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) = False Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If
            Dim id_sanad As String = "0"
            Try
                id_sanad = javaher_sang_jadid(1)
            Catch ex As Exception
                payam_msgbox(ex.Message)
                Exit Sub
            End Try
            chang_tekrar = True
            grid_sang.SetCellValue(_rowhendel, "id", id_sanad)
            chang_tekrar = False

        End If
        Dim _ekhtiari As String
        _ekhtiari = "update javaher_sang set " & _
            e.Column.FieldName & " = N" & "'" & Replace(Convert.ToString(e.Value), "'", "''") & "'" & " where id = " & grid_sang.CurrentItem("id").ToString()

        Try
            ' sqlExecute hides every error, so tak_Data runs it and a failure is shown.
            tak_Data(_ekhtiari)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        If e.Column.FieldName = "name_sang" Then
            combo_sang.ItemsSource = databasetable("SELECT  name_sang  as نام FROM javaher_sang where noe=1 union select name  from kala   where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,2) )")
        End If
    End Sub
    Private Sub view_ojrat_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles view_ojrat.CellValueChanged
        If chang_tekrar = True Then
            Exit Sub
        End If
        Dim _rowhendel As Integer = e.RowHandle
        If _rowhendel < 0 Then
            Exit Sub
        End If
        Try
            If e.Column.FieldName() = "ril" Then
                Dim jam_javaher As Double

                jam_javaher = jam_grid_control(grid_sang, "ril") + jam_grid_control(grid_ojrat, "ril")
                jam_sang_ojrat.Content = String.Format("{0:N0}", jam_javaher)
                mandeh_sang_ojrat.Content = format_number_ril(grid.CurrentItem("ojrat_ril") - jam_javaher)
                ght_shodeh_vahed.Content = String.Format("{0:N0}", jam_javaher / grid.CurrentItem("vazn"))

            End If
        Catch ex As Exception

        End Try

        If grid_ojrat.CurrentItem("id").ToString < "1" Then
            If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) = False Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If
            Dim id_sanad As String = "0"
            Try
                id_sanad = javaher_sang_jadid(2)
            Catch ex As Exception
                payam_msgbox(ex.Message)
                Exit Sub
            End Try
            chang_tekrar = True
            grid_ojrat.SetCellValue(_rowhendel, "id", id_sanad)
            chang_tekrar = False

        End If
        Dim _ekhtiari As String
        _ekhtiari = "update javaher_sang set " & _
        e.Column.FieldName & " = N" & "'" & Replace(Convert.ToString(e.Value), "'", "''") & "'" & " where id = " & grid_ojrat.CurrentItem("id").ToString()

        Try
            ' sqlExecute hides every error, so tak_Data runs it and a failure is shown.
            tak_Data(_ekhtiari)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Inserts an empty stone (noe 1) or labour (noe 2) row of the jewel and returns its id. The row
    ''' takes the id of the order purchase that namaysh_javaher filters by (none when the item has
    ''' no such purchase), so it stays in the list after a reload.
    ''' </summary>
    Private Function javaher_sang_jadid(ByVal noe As Integer) As String
        Return tak_Data("INSERT INTO javaher_sang    (id_javaher,noe,vazn,tedad,ril,id_kharid)  VALUES   ('" & matn_sql(_codjavaher) & "'," & noe & ",0,0,0,(select top(1) id  FROM  dbo.kharid  WHERE  kod_kala=@kod_kala and  kod_noe_kharid =30 and sharh_kala_dar_in_kharid=@sharh)) ; select SCOPE_IDENTITY()", New SqlParameter("@kod_kala", Convert.ToString(grid.CurrentItem("kod_kala"))), New SqlParameter("@sharh", Convert.ToString(grid.CurrentItem("sharh_kala_dar_in_kharid")))).ToString
    End Function

    Private Sub textbox_sharh_javaher_LostFocus(sender As Object, e As RoutedEventArgs) Handles textbox_sharh_javaher.LostFocus
        sqlExecute("update kala set sharh = N'" & Replace(Left(textbox_sharh_javaher.Text, 30), "'", "''") & "' where  full_kod= '" & matn_sql(_codjavaher) & "'  ")
    End Sub
#End Region


End Class
