' Shows a payroll list for one month or a whole year and starts the printing, export and
' accounting-document actions that work on it. On load, the fifteen payroll item columns take
' their headers from hoghogh_item_hoghogh, and each month checkbox is ticked when hesab_asnad_auto
' already holds a document for that month. The display button runs a stored procedure for the
' chosen period and then binds the table that procedure fills to the grid. The print, insurance
' and tax actions read kod_groh, mah or kod_shobeh_daraei from the grid's current row, so a list
' must be shown first. SQL text is built by concatenating sal_mali, id_user and other values,
' which come from outside this class.
Imports System.Data
Imports DevExpress.XtraPdfViewer
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports System.Windows.Markup
Imports System.Drawing.Printing
Imports DevExpress.Xpf.Docking
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Windows.Controls
Imports dt = System.Data.DataTable
Imports System.Security.Permissions




''' <summary>
''' A payroll user control hosted in a Win_Nemoneh window; closing that window is how loading stops
''' when no payroll items are defined.
''' </summary>
Public Class hoghogh
    ''' <summary>
    ''' Created with the control and linked back to it in the constructor; me_Loaded calls its
    ''' Close.
    ''' </summary>
    Private ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' Virtual-key code of the Tab key, sent by me_PreviewKeyDown.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "پرداختها"
        ' Links the host window to this control before Loaded fires, so ww.Close in me_Loaded acts
        ' on this window.
        ww.user_control = Me
    End Sub
    Private Sub me_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded


        ' sum(1) counts rows but gives NULL rather than 0 on an empty table, so this test relies
        ' on num turning that result into 0. When there are no item rows, the window closes and no
        ' further setup runs.
        If num(tak_Data("select sum(1)  from hoghogh_item_hoghogh")) = 0 Then
            payam_msgbox("آیتم های اصلی حقوق تعریف نشده است . ابتدا قسمت تعریف آیتم های اصلی را اجرا کنید")
            ww.Close()

        Else


            ' Each row rewrites the headers, so the last row's text wins. Column 0 is skipped and
            ' columns 1 to 15 map to fild1 to fild15. A column hidden by an earlier row stays
            ' hidden, because Visible is never set back to True. A DBNull value gives empty text,
            ' which fails the > "" test and hides the column.
            Dim item_hoghoghi As List(Of DataRow) = data_table_not_error("select * from hoghogh_item_hoghogh").Select.ToList
            For Each rel As DataRow In item_hoghoghi
                If rel.ItemArray(1).ToString > "" Then
                    fild1.Header = rel.ItemArray(1).ToString
                Else
                    fild1.Visible = False
                End If
                If rel.ItemArray(2).ToString > "" Then
                    fild2.Header = rel.ItemArray(2).ToString
                Else
                    fild2.Visible = False
                End If
                If rel.ItemArray(3).ToString > "" Then
                    fild3.Header = rel.ItemArray(3).ToString
                Else
                    fild3.Visible = False
                End If
                If rel.ItemArray(4).ToString > "" Then
                    fild4.Header = rel.ItemArray(4).ToString
                Else
                    fild4.Visible = False
                End If

                If rel.ItemArray(5).ToString > "" Then
                    fild5.Header = rel.ItemArray(5).ToString
                Else
                    fild5.Visible = False
                End If
                If rel.ItemArray(6).ToString > "" Then
                    fild6.Header = rel.ItemArray(6).ToString
                Else
                    fild6.Visible = False
                End If
                If rel.ItemArray(7).ToString > "" Then
                    fild7.Header = rel.ItemArray(7).ToString
                Else
                    fild7.Visible = False
                End If

                If rel.ItemArray(8).ToString > "" Then
                    fild8.Header = rel.ItemArray(8).ToString
                Else
                    fild8.Visible = False
                End If

                If rel.ItemArray(9).ToString > "" Then
                    fild9.Header = rel.ItemArray(9).ToString
                Else
                    fild9.Visible = False
                End If

                If rel.ItemArray(10).ToString > "" Then
                    fild10.Header = rel.ItemArray(10).ToString
                Else
                    fild10.Visible = False
                End If

                If rel.ItemArray(11).ToString > "" Then
                    fild11.Header = rel.ItemArray(11).ToString
                Else
                    fild11.Visible = False
                End If

                If rel.ItemArray(12).ToString > "" Then
                    fild12.Header = rel.ItemArray(12).ToString
                Else
                    fild12.Visible = False
                End If

                If rel.ItemArray(13).ToString > "" Then
                    fild13.Header = rel.ItemArray(13).ToString
                Else
                    fild13.Visible = False
                End If

                If rel.ItemArray(14).ToString > "" Then
                    fild14.Header = rel.ItemArray(14).ToString
                Else
                    fild14.Visible = False
                End If

                If rel.ItemArray(15).ToString > "" Then
                    fild15.Header = rel.ItemArray(15).ToString
                Else
                    fild15.Visible = False
                End If

            Next

            ' The month ids come from koding_jadid with mcode 4, plus one extra row with id 0,
            ' which namayesh_Click treats as the whole-year choice.
            combo_mah.ItemsSource = databasetable("SELECT id,SDesc as name  FROM koding_jadid  where mcode=4  union all select 0,'کل سال'").DefaultView
            view.ShowSearchPanelMode = DevExpress.Xpf.Grid.ShowSearchPanelMode.Always

            ' A box is ticked when the returned text is not empty. sum(1) over no matching rows is
            ' NULL, so months without a document stay unticked, as long as tak_Data turns NULL
            ' into empty text. Setting IsChecked in code does not raise the checkbox Click event,
            ' so mah1_Click does not run here.
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='1'").ToString > "" Then
                mah1.IsChecked = True
            End If
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='2'").ToString > "" Then
                mah2.IsChecked = True
            End If
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='3'").ToString > "" Then
                mah3.IsChecked = True
            End If
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='4'").ToString > "" Then
                mah4.IsChecked = True
            End If
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='5'").ToString > "" Then
                mah5.IsChecked = True
            End If
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='6'").ToString > "" Then
                mah6.IsChecked = True
            End If
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='7'").ToString > "" Then
                mah7.IsChecked = True
            End If
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='8'").ToString > "" Then
                mah8.IsChecked = True
            End If
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='9'").ToString > "" Then
                mah9.IsChecked = True
            End If
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='10'").ToString > "" Then
                mah10.IsChecked = True
            End If
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='11'").ToString > "" Then
                mah11.IsChecked = True
            End If
            If tak_Data("select sum(1) from  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='12'").ToString > "" Then
                mah12.IsChecked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns Enter into a Tab key press and release, so Enter moves focus to the next field. The
    ''' Enter event is not marked handled, so it still reaches the focused control.
    ''' </summary>
    Private Sub me_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = System.Windows.Input.Key.Enter Then
            ' Flag 0 sends the key press and flag 2 sends the key release. Both are needed, or Tab
            ' would stay held down.
            Call keybd_event(VK_TAB, 0, 0, 0)
            Call keybd_event(VK_TAB, 0, 2, 0)

        End If
    End Sub


    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Exports the grid as currently shown, with a fixed title and an empty third argument.
        Call printgrid(grid, "بیمه و سرفصل های مشمول و نرخ بیمه در قسمت حقوق و دستمزد", "")
    End Sub

    Private Sub namayesh_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles namayesh.Click
        Try

            ' With nothing selected, CInt(Nothing) is 0 and the yearly path runs. Any error is
            ' shown and the grid is cleared.
            Dim val As Integer = CInt(combo_mah.SelectedValue)

            ' The yearly path fills _hoghogh_sal for the whole of sal_mali and shows it. Negative
            ' values match neither branch, and the grid is left as it was.
            If val = 0 Then

                ' The query below reads _hoghogh_sal, so the procedure runs first. tak_Data, unlike
                ' sqlExecute, lets a failure reach the Catch instead of showing the last table.
                tak_Data("exec mohasebeh_hoghogh_sal '" & sal_mali & "'")
                ' Rows are numbered in id_ashkhas order. Overtime and holiday work, the three
                ' shift kinds, and other deductions plus debt are each summed with isnull, so a
                ' NULL part counts as 0: 5 plus NULL gives 5, not NULL. The leaving date is
                ' blanked unless it falls between tarikh_shoroe and payan. Group and person names
                ' come through left joins, so rows with no matching group or person still show,
                ' with empty names.
                grid.ItemsSource = databasetable("SELECT ROW_NUMBER() OVER (ORDER BY  id_ashkhas) AS radif,  mah, id_ashkhas, tarikh_shoroe, payan, tedad_roz," _
                & "case when tarikh_tark_kar between tarikh_shoroe and payan then tarikh_tark_kar else '' end as tarikh_tark_kar, kod_groh,kod_shobeh_daraei, " _
                & " ril_item1, ril_item2, ril_item3, ril_item4, ril_item5, ril_item6, ril_item7, ril_item8,ril_item9,ril_item10,ril_item11, " _
                & "  ril_item12, ril_item13, ril_item14, ril_item15,  ril_mamoriat, isnull(ril_ezafehkari,0)+isnull(ril_tatilkari,0) as ril_ezafehkari,(isnull(ril_2shift,0)+ " _
                & " isnull(ril_3shift,0)+ isnull(ril_shift_khas,0)) as ril_shift , ril_shabkari,mandeh_az_ghabl, " _
                & " padash_modirat,  " _
                & " ril_kasri_kar, ril_bimeh_kargar, ril_maliat, " _
                & " vam,  " _
                & " mosaedeh,isnull(sayer_kosorat,0)+isnull(bedehi,0) as ril_bedehi,ril_bimeh_karfarma, " _
                & " sal, _mah, roz_kar, roz_ghibat, " _
                & " roz_morakhsi_bedon_hoghogh, roz_estehlaji, roz_2_shift, roz_3_shift, roz_shift_khas, roz_mamoriat," _
                & "isnull(saat_ezafehkari,0)+isnull(saat_tatilkari,0) as saat_ezafehkari, shab_kari, saat_kasr_kar,  " _
                & " daramad_mashmol_maliat, daramad_mashmol_bimeh,jam_hoghogh, jam_kosorat, jam_pardakht," _
                & " dbo.ashkhas.id AS kod_persoleni, dbo.ashkhas.name, dbo.hoghogh_groh.name_groh " _
                & " FROM  dbo._hoghogh_sal LEFT OUTER JOIN" _
                & " dbo.hoghogh_groh ON dbo._hoghogh_sal.kod_groh = dbo.hoghogh_groh.id_groh LEFT OUTER JOIN " _
                & " dbo.ashkhas ON dbo._hoghogh_sal.id_ashkhas = dbo.ashkhas.id")
            End If
            ' The monthly path uses the same column list but reads _hoghogh2, which
            ' mohasebeh_hoghogh fills.
            If val > 0 Then



                ' The month goes to the procedure as the selected id minus 300; an id of 304 sends
                ' '4'.
                tak_Data("exec mohasebeh_hoghogh '" & sal_mali & "','" & val - 300 & "'")
                grid.ItemsSource = databasetable("SELECT ROW_NUMBER() OVER (ORDER BY  id_ashkhas) AS radif,  mah, id_ashkhas, tarikh_shoroe, payan, tedad_roz," _
               & "case when tarikh_tark_kar between tarikh_shoroe and payan then tarikh_tark_kar else '' end as tarikh_tark_kar, kod_groh,kod_shobeh_daraei, " _
               & " ril_item1, ril_item2, ril_item3, ril_item4, ril_item5, ril_item6, ril_item7, ril_item8,ril_item9,ril_item10,ril_item11, " _
               & "  ril_item12, ril_item13, ril_item14, ril_item15,  ril_mamoriat, isnull(ril_ezafehkari,0)+isnull(ril_tatilkari,0) as ril_ezafehkari,(isnull(ril_2shift,0)+ " _
               & " isnull(ril_3shift,0)+ isnull(ril_shift_khas,0)) as ril_shift , ril_shabkari,mandeh_az_ghabl, " _
               & " padash_modirat,  " _
               & " ril_kasri_kar, ril_bimeh_kargar, ril_maliat, " _
               & " vam,  " _
               & " mosaedeh,isnull(sayer_kosorat,0)+isnull(bedehi,0) as ril_bedehi,ril_bimeh_karfarma, " _
               & " sal, _mah, roz_kar, roz_ghibat, " _
               & " roz_morakhsi_bedon_hoghogh, roz_estehlaji, roz_2_shift, roz_3_shift, roz_shift_khas, roz_mamoriat," _
               & "isnull(saat_ezafehkari,0)+isnull(saat_tatilkari,0) as saat_ezafehkari, shab_kari, saat_kasr_kar,  " _
               & " daramad_mashmol_maliat, daramad_mashmol_bimeh,jam_hoghogh, jam_kosorat, jam_pardakht," _
               & " dbo.ashkhas.id AS kod_persoleni, dbo.ashkhas.name, dbo.hoghogh_groh.name_groh " _
               & " FROM  dbo._hoghogh2 LEFT OUTER JOIN" _
               & " dbo.hoghogh_groh ON dbo._hoghogh2.kod_groh = dbo.hoghogh_groh.id_groh LEFT OUTER JOIN " _
               & " dbo.ashkhas ON dbo._hoghogh2.id_ashkhas = dbo.ashkhas.id")
            End If

        Catch ex As Exception
            ' Clears the grid so an old list is not left on screen after a failed calculation.
            grid.ItemsSource = Nothing
            payam_msgbox(ex.Message)
        End Try

    End Sub


    Private Sub image_print_list_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_print_list.MouseDown
        Try

            ' An empty grid would leave no current row to read kod_groh from.
            If grid.VisibleRowCount = 0 Then
                payam_msgbox("ابتدا لیست را انتخاب کنید . سپس این قسمت را اجرا کنید")
            Else

                ' The work-group code of the current row is passed to the print_list constructor,
                ' and the instance is not kept. Any failure lands in the Catch and shows the same
                ' missing-group message, whatever the real cause: no current row, an empty
                ' kod_groh, or an error inside print_list.
                Dim prprt As New print_list(Convert.ToInt32(DirectCast(grid.CurrentItem, DataRowView)("kod_groh").ToString))

            End If
        Catch ex As Exception
            payam_msgbox("گروه کاری کارکنان تعریف نشده > در قسمت احکام گروه کاری را مشخص فرماپید .")
        End Try

    End Sub


    Private Sub mah1_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles mah1.Click, mah2.Click, mah3.Click, mah4.Click, mah5.Click, mah6.Click, mah7.Click, mah8.Click, mah9.Click, mah10.Click, mah11.Click, mah12.Click
        ' The month number is read from the checkbox name starting at its fourth character, so
        ' mah7 gives 7 and mah12 gives 12. The text is converted implicitly to Integer.
        Dim snd As Integer = Mid(CType(e.Source, System.Windows.Controls.CheckBox).Name, 4).ToString
        Dim sanad As String
        ' The document date is the last day of the month in sal_mali. Months 1 to 6 use 31, months
        ' 7 to 11 use 30 and month 12 uses 29, so month 8 gives the year followed by /08/30.
        Dim tarikh_sanad As String = sal_mali & "/01/31"
        If snd = 1 Then
            tarikh_sanad = sal_mali & "/01/31"
        End If
        If snd = 2 Then
            tarikh_sanad = sal_mali & "/02/31"
        End If
        If snd = 3 Then
            tarikh_sanad = sal_mali & "/03/31"
        End If
        If snd = 4 Then
            tarikh_sanad = sal_mali & "/04/31"
        End If
        If snd = 5 Then
            tarikh_sanad = sal_mali & "/05/31"
        End If
        If snd = 6 Then
            tarikh_sanad = sal_mali & "/06/31"
        End If
        If snd = 7 Then
            tarikh_sanad = sal_mali & "/07/30"
        End If
        If snd = 8 Then
            tarikh_sanad = sal_mali & "/08/30"
        End If
        If snd = 9 Then
            tarikh_sanad = sal_mali & "/09/30"
        End If
        If snd = 10 Then
            tarikh_sanad = sal_mali & "/10/30"
        End If
        If snd = 11 Then
            tarikh_sanad = sal_mali & "/11/30"
        End If
        If snd = 12 Then
            tarikh_sanad = sal_mali & "/12/29"
        End If
        ' The month label from num_mah appears only in the delete prompt.
        sanad = num_mah(snd.ToString)

        ' Click fires after the box has toggled, so False means the user has just unticked it.
        ' Confirming deletes every automatic document row for that month. Declining ticks the box
        ' again, and that change raises no further Click. Either way the method ends without
        ' renumbering.
        If CType(e.Source, System.Windows.Controls.CheckBox).IsChecked = False Then
            If msgbox_eslah("آيا مايليد سند حسابداری حقوق " + sanad + "  حذف شود ?", 4, "حذف سند حسابداری حقوق") = 6 Then
                sqlExecute("delete  hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='" & snd & "'")
                Exit Sub
            Else
                CType(e.Source, System.Windows.Controls.CheckBox).IsChecked = True
            End If
            Exit Sub
        End If
        ' A newly ticked box makes update_sanad_hoghogh build the month's document with the
        ' computed date and the current user.
        If CType(e.Source, System.Windows.Controls.CheckBox).IsChecked = True Then
            sqlExecute("exec update_sanad_hoghogh '" & sal_mali & "','" & snd & "','" & tarikh_sanad & "','" & id_user & "'")

        End If
        ' Renumbering is reached only after the generate path, or when IsChecked is Nothing. In
        ' that case neither comparison is true and only this call runs.
        sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
        Exit Sub
    End Sub


    ''' <summary>
    ''' Finds the accounting document for the current row's month and stores its number and date in
    ''' shomareh_sanad_namayesh and tarikh_sanad_hesabdari before changing wind_nemoneh_box.
    ''' </summary>
    Private Sub namayesh_sanad_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sanad.MouseDown
        Dim mah As String = ""
        Try

            ' With no current row, the cast gives Nothing, indexing it throws, and the handler
            ' exits silently.
            mah = DirectCast(grid.CurrentItem, DataRowView)("mah").ToString


        Catch ex As Exception
            Exit Sub
        End Try


        ' Stops for month 0 and for a month that num cannot read as a number.
        If num(mah.ToString) = 0 Then
            Exit Sub
        End If

        ' isnull makes a stored NULL count as 0. When no document row exists, the query returns
        ' nothing, and num must give 0 for the "not found" message to show.
        shomareh_sanad_namayesh = CInt(num(tak_Data("select  isnull(shomareh_update,0) from hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='" & mah & "'")))
        tarikh_sanad_hesabdari = tak_Data("select  isnull(tarikh,0) from hesab_asnad_auto  where bayegani ='" & sal_mali & "' and  atf='6313998' and id_other='" & mah & "'")
        ' wind_nemoneh_box.Text is set only when a document number above 0 was found.
        If num(shomareh_sanad_namayesh.ToString) > 0 Then
            wind_nemoneh_box.Text = "اسناد حسابداری"
        Else
            payam_msgbox("سند حقوق برای این ماه پیدا نشد")
        End If
    End Sub

    Private Sub image_print_fish_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_print_fish.MouseDown
        Try

            If grid.VisibleRowCount = 0 Then
                payam_msgbox("ابتدا لیست را انتخاب کنید . سپس این قسمت را اجرا کنید")
            Else

                ' Passes both the work group and the month of the current row; either one failing
                ' to convert shows the missing-group message.
                Dim prprt As New print_fish(Convert.ToInt32(DirectCast(grid.CurrentItem, DataRowView)("kod_groh").ToString), Convert.ToInt32(DirectCast(grid.CurrentItem, DataRowView)("mah")))

            End If
        Catch ex As Exception
            payam_msgbox("گروه کاری کارکنان تعریف نشده > در قسمت احکام گروه کاری را مشخص فرماپید .")
        End Try


    End Sub

    Private Sub image_file_bimeh_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_file_bimeh.MouseDown
        ' Stops early, so a file is exported only for a list that is on screen.
        If grid.VisibleRowCount = 0 Then
            payam_msgbox("ابتدا لیست را انتخاب کنید . سپس این قسمت را اجرا کنید")
        Else
            Try
                ' An empty path from the file picker ends the action without a message.
                Dim add_mdb_bimeh As String = Open_Files_mdb_bimeh()
                If add_mdb_bimeh > "" Then
                    Dim bimeh_file As String = file_dll_read("bimeh")
                    ' A fixed word in the stored script is replaced by sal_mali from its third
                    ' character on, so a four-digit year such as 1402 becomes 02.
                    bimeh_file = Replace(bimeh_file, "سال", Mid(sal_mali.ToString, 3))
                    ' The hard-coded default database path in the script is replaced by the file
                    ' the user picked, so the script writes to that file.
                    bimeh_file = Replace(bimeh_file, "C:\Program Files (x86)\Tamin\DataBase\Manufactory2.mdb", add_mdb_bimeh)
                    ejraie_sql_in_mdb_file(bimeh_file)
                    payam_msgbox("اطلاعات مربوط به بیمه در فایل ذخیره شد  ( Manufactory2.mdb )")

                    ' The program path comes from swapping the trailing DataBase\Manufactory2.mdb
                    ' with PrjList.exe. If the chosen path does not end that way, Replace leaves
                    ' it unchanged, and Process.Start is given the database file itself.
                    Dim address_prot_list As String = Replace(add_mdb_bimeh, "DataBase\Manufactory2.mdb", "PrjList.exe")
                    Process.Start(address_prot_list)
                End If
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If


    End Sub

    Private Sub image_file_daraei_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_file_daraei.MouseDown
        If grid.VisibleRowCount = 0 Then
            payam_msgbox("ابتدا لیست را انتخاب کنید . سپس این قسمت را اجرا کنید")
        Else
            Dim kod_shobeheh As Integer
            Try
                ' The branch code is parsed only so the action can stop with a message when the
                ' current row has no usable value; the parsed number is not used later.
                kod_shobeheh = CInt(Convert.ToInt32(DirectCast(grid.CurrentItem, DataRowView)("kod_shobeh_daraei").ToString).ToString)
            Catch ex As Exception
                payam_msgbox("کد شعبه دارائی تعریف نشده > در قسمت احکام کد شعبه را مشخص فرماپید .")
                Exit Sub
            End Try

            Try


                ' The stored script must run first, because the three queries below read the _temp
                ' tables it fills.
                Dim daraie_hoghogh As String = file_dll_read("daraei_hoghogh_new")
                ejraie_sql_in_mdb_file(daraie_hoghogh)

                Dim desktop As String
                Dim path_1 As String
                Dim path_2 As String
                Dim path_3 As String

                desktop = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
                ' Format with 0# pads the month to two digits, so month 4 gives WH plus the year
                ' plus 04.TXT on the desktop.
                path_1 = desktop + "\WH" & sal_mali.ToString & Format(DirectCast(grid.CurrentItem, DataRowView)("mah"), "0#") & ".TXT"
                path_2 = desktop + "\WK" & sal_mali.ToString & Format(DirectCast(grid.CurrentItem, DataRowView)("mah"), "0#") & ".TXT"
                ' WP.TXT has no year or month in its name, so each run overwrites the previous
                ' file.
                path_3 = desktop + "\WP.TXT"

                insert_file_text_daraei("select * from _temp_file_daraei_fehrest_hoghogh", path_1)
                insert_file_text_daraei("select * from _temp_file_daraei_kholaseh_hoghogh", path_2)
                insert_file_text_daraei("select * from _temp_file_daraei_hoghogh_begiran", path_3)

                ' The closing message lists the three desktop file paths and names the tax site to
                ' upload them to.
                MsgBox("مراحل کار شما به پایان رسیده است و اکنون می توانید فایلهای ساخته شده  " + vbCrLf + vbCrLf + path_1 + vbCrLf + path_2 + vbCrLf _
                       + path_3 + vbCrLf + vbCrLf + "  که در دسکتاپ ذخیره شده را در سایت " + vbCrLf + vbCrLf + "http://salary.tax.gov.ir" + vbCrLf + vbCrLf + " بارگزاری نمائید و ادامه کار خود را پیگیری کنید", , "اتمام کار ارسال اطلاعات  به فایل های دارائی")


            Catch ex As Exception
                payam_msgbox(ex.Message)
                ' Both the raw error and a general checklist are shown, because the catch cannot
                ' tell which step failed.
                payam_msgbox("کنترل بفرمایید : فایل های دارایی باز نباشد-'در قسمت احکام حقوقی > گروه کاری تمامی کارکنان ثبت نشده - ملی کارکنان ثبت نشده یا تکراری نباشد")
            End Try
        End If


    End Sub

    Private Sub image_print_bank_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_print_bank.MouseDown

        ' Only constructs hoghogh_list_bank and does not keep the instance.
        Dim frm_bank_list As New hoghogh_list_bank

    End Sub

    Private Sub namayesh_sorat_hesab_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        ' Only sets wind_nemoneh_box.Text, the same way namayesh_sanad_MouseDown does for
        ' documents.
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub

End Class
