Imports System.Windows.Input
Imports DevExpress.Xpf.Bars
Public Class form_frosh_kharid_sayer
    ''' <summary>
    ''' Last values loaded or saved for groups 1 to 7 of the current record. sharh1 to sharh5 mirror
    ''' ComboBox_1 to ComboBox_5, sharh6 mirrors darsad and sharh7 mirrors ril. save_insert compares
    ''' each control against its field to decide whether that group needs a database write.
    ''' </summary>
    Dim sharh1, sharh2, sharh3, sharh4, sharh5, sharh6, sharh7 As String


    ''' <summary>
    ''' Filters the noe_form column in every query of this form. grid_update reads the backing field
    ''' _noe_form directly, which holds the same value.
    ''' </summary>
    Public Property noe_form As Integer




    ''' <summary>
    ''' Selects which record's rows data_read loads and save_insert writes. It should be set before
    ''' popup_1 opens, because popup_1_Opened reads with it straight away.
    ''' </summary>
    Public Property shomareh_sanad As String

    ''' <summary>
    ''' Base amount for the percentage in darsad. When it is zero or less, darsad_EditValueChanged
    ''' leaves darsad_ril untouched.
    ''' </summary>
    Public Property ril_sanad As Double


    Private _popup_open As Boolean

    ''' <summary>
    ''' Opens or closes popup_1 as well as storing the flag. Setting it True therefore runs
    ''' popup_1_Opened, which loads the data, and setting it False runs popup_1_Closed, which saves.
    ''' </summary>
    Public Property popup_open() As Boolean
        Get
            Return _popup_open
        End Get
        Set(ByVal value As Boolean)
            _popup_open = value
            ' Assigning IsOpen raises the popup's Opened or Closed event, so the loading and
            ' saving handlers run as a side effect of this setter.
            popup_1.IsOpen = value
        End Set
    End Property


    ''' <summary>
    ''' Pending edits are saved before the report popup toggles, so the grid that popup_2_Opened
    ''' fills already contains them.
    ''' </summary>
    Private Sub butt_gozaresh_Click(sender As Object, e As RoutedEventArgs) Handles butt_gozaresh.Click
        save_insert()
        popup_2.IsOpen = Not popup_2.IsOpen
    End Sub

    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' Enter is turned into a Tab press followed by a Tab release (flag 2 is key-up), which moves
    ''' focus to the next field.
    ''' </summary>
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
        If e.Key = Key.Escape Then
            ' Closing popup_1 here runs popup_1_Closed, so Escape also saves the current edits.
            popup_1.IsOpen = False
            popup_2.IsOpen = False
        End If
        ' The key is left unhandled, so the focused control still receives Enter or Escape itself.
        e.Handled = False
    End Sub

    ''' <summary>
    ''' The four captions are read from the frosh_kharid_sayer section, and the label's current
    ''' content is passed in. The lab double-click handlers call the same helper with True to store
    ''' a new caption.
    ''' </summary>
    Private Sub form_frosh_kharid_sayer_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        lab1.Content = read_Write_IniFile("frosh_kharid_sayer", "lab1", lab1.Content, False)
        lab2.Content = read_Write_IniFile("frosh_kharid_sayer", "lab2", lab2.Content, False)
        lab3.Content = read_Write_IniFile("frosh_kharid_sayer", "lab3", lab3.Content, False)
        lab4.Content = read_Write_IniFile("frosh_kharid_sayer", "lab4", lab4.Content, False)
    End Sub
    ''' <summary>
    ''' Clears darsad_ril and points each combo at the descriptions already stored for the same year
    ''' (bayegani) and noe_form in its own noe_groh. ComboBox_5 also offers the names in ashkhas;
    ''' UNION merges the two lists and drops duplicates.
    ''' </summary>
    Private Sub data_update()
        darsad_ril.Text = ""

        ComboBox_1.sql_data_String = "SELECT sharh as name,0 AS id from frosh_kharid_sayer where bayegani='" & sal_mali & "' and  noe_form='" & noe_form & "' and noe_groh='1'"
        ComboBox_2.sql_data_String = "SELECT sharh as name,0 AS id   from frosh_kharid_sayer where bayegani='" & sal_mali & "' and  noe_form='" & noe_form & "' and noe_groh='2'"
        ComboBox_3.sql_data_String = "SELECT sharh as name,0 AS id   from frosh_kharid_sayer where bayegani='" & sal_mali & "' and  noe_form='" & noe_form & "' and noe_groh='3'"
        ComboBox_4.sql_data_String = "SELECT sharh  as name,0 AS id   from frosh_kharid_sayer where bayegani='" & sal_mali & "' and  noe_form='" & noe_form & "' and noe_groh='4'"
        ComboBox_5.sql_data_String = "select name,0 AS id  from ashkhas union SELECT sharh as name,0 as id  from frosh_kharid_sayer where bayegani='" & sal_mali & "' and  noe_form='" & noe_form & "' and noe_groh='5'"
        ComboBox_1.text_only = True
        ComboBox_2.text_only = True
        ComboBox_3.text_only = True
        ComboBox_4.text_only = True
        ComboBox_5.text_only = True
    End Sub
    ''' <summary>
    ''' Pivots the rows of one record, one row per noe_groh from 1 to 7, into a single row of seven
    ''' columns. MAX over CASE ... ELSE '' picks the sharh of the matching group. An aggregate
    ''' without GROUP BY returns one row even when nothing matches; its NULLs become empty strings
    ''' through ToString, which clears the controls and the baseline fields.
    ''' </summary>
    Private Sub data_read()
        Dim dq As String = "SELECT top(1) MAX(CASE WHEN noe_groh = 1 THEN sharh ELSE '' END) AS sharh1, MAX(CASE WHEN noe_groh = 2 THEN sharh ELSE '' END) AS sharh2, MAX(CASE WHEN noe_groh = 3 THEN sharh ELSE '' END) AS sharh3, " & _
            " MAX(CASE WHEN noe_groh = 4 THEN sharh ELSE '' END) AS sharh4, MAX(CASE WHEN noe_groh = 5 THEN sharh ELSE '' END) AS sharh5, MAX(CASE WHEN noe_groh = 6 THEN sharh ELSE '' END) AS sharh6, " & _
             " MAX(CASE WHEN noe_groh = 7 THEN sharh ELSE '' END) AS sharh7  FROM dbo.frosh_kharid_sayer WHERE  bayegani='" & sal_mali & "' and  shomareh = '" & shomareh_sanad & "'  " & _
             " and noe_form = '" & noe_form & "'"
        Dim dt As List(Of DataRow) = takdata_execute_table.databasetable(dq).Select().ToList()
        If dt.Count = 0 Then Exit Sub
        ' The aggregate query yields a single row, so this loop body runs at most once.
        For Each dr In dt

            ' The percentage is reset to 0 first and replaced only when a group 6 value exists, so
            ' a record without one shows 0 rather than the previous record's value.
            darsad.EditValue = 0
            ComboBox_1.Text = dr.ItemArray(0).ToString
            ComboBox_2.Text = dr.ItemArray(1).ToString
            ComboBox_3.Text = dr.ItemArray(2).ToString
            ComboBox_4.Text = dr.ItemArray(3).ToString
            ComboBox_5.Text = dr.ItemArray(4).ToString
            ' Comparing with "" is true for any non-empty string.
            If dr.ItemArray(5).ToString > "" Then darsad.Text = dr.ItemArray(5).ToString
            ril.Text = dr.ItemArray(6).ToString

            ' These copies become the baseline for save_insert. Only groups whose control text
            ' later differs from them are written back.
            sharh1 = dr.ItemArray(0).ToString
            sharh2 = dr.ItemArray(1).ToString
            sharh3 = dr.ItemArray(2).ToString
            sharh4 = dr.ItemArray(3).ToString
            sharh5 = dr.ItemArray(4).ToString
            sharh6 = dr.ItemArray(5).ToString
            sharh7 = dr.ItemArray(6).ToString

        Next

    End Sub

    ''' <summary>
    ''' Runs however popup_1 closes: Escape, the exit image, the Excel image or popup_open set to
    ''' False. The flag is reset through the field, so the setter does not assign IsOpen again.
    ''' </summary>
    Private Sub popup_1_Closed(sender As Object, e As EventArgs) Handles popup_1.Closed
        save_insert()
        _popup_open = False
    End Sub

    ''' <summary>
    ''' Saves the seven groups of the current record. The user's permission is checked first; a
    ''' False result or an exception shows a message and writes nothing. For each changed group, a
    ''' non-empty baseline leads to an UPDATE of the existing row. An empty baseline leads to a
    ''' DELETE followed by an INSERT, so exactly one row ends up for that group. Example: sharh1 ""
    ''' and ComboBox_1 "abc" inserts a group 1 row with "abc". Clearing a loaded "abc" updates the
    ''' row to '' and keeps it.
    ''' </summary>
    Private Sub save_insert()
        Try
            If dasrasi_user.dasrasi_sabt_eslah("فروش", tarikh_roz_sal, id_user.ToString()) = False Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")

                Exit Sub
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Exit Sub
        End Try

        Try


            ' Each baseline is replaced before its SQL runs, so the comparison for the next save
            ' starts from the text just written.
            If ComboBox_1.Text <> sharh1 Then
                If sharh1 > "" Then
                    sharh1 = ComboBox_1.Text
                    ' Replace doubles every single quote, so a text such as O'Neil is sent as
                    ' O''Neil and stays inside the SQL literal.
                    takdata_execute_table.sqlExecute("update frosh_kharid_sayer set sharh= '" & Replace(sharh1, "'", "''") & "' where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=1 ")
                Else
                    sharh1 = ComboBox_1.Text
                    ' Removes any stray group 1 row before the insert, which keeps one row per
                    ' group even if a row existed while the baseline was empty.
                    takdata_execute_table.sqlExecute("delete frosh_kharid_sayer where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=1 ")
                    takdata_execute_table.sqlExecute("insert into frosh_kharid_sayer (bayegani,shomareh,noe_form,noe_groh,sharh) " & _
                                                 " VALUES ('" & sal_mali & "','" & shomareh_sanad & "','" & noe_form & "','" & 1 & "','" & Replace(sharh1, "'", "''") & "')")
                End If
            End If
            If ComboBox_2.Text <> sharh2 Then
                If sharh2 > "" Then
                    sharh2 = ComboBox_2.Text
                    takdata_execute_table.sqlExecute("update frosh_kharid_sayer set sharh= '" & Replace(sharh2, "'", "''") & "' where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=2 ")
                Else


                    sharh2 = ComboBox_2.Text
                    takdata_execute_table.sqlExecute("delete frosh_kharid_sayer where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=2 ")
                    takdata_execute_table.sqlExecute("insert into frosh_kharid_sayer (bayegani,shomareh,noe_form,noe_groh,sharh) " & _
            " VALUES ('" & sal_mali & "','" & shomareh_sanad & "','" & noe_form & "','" & 2 & "','" & Replace(sharh2, "'", "''") & "')")
                End If

            End If
            If ComboBox_3.Text <> sharh3 Then
                If sharh3 > "" Then
                    sharh3 = ComboBox_3.Text
                    takdata_execute_table.sqlExecute("update frosh_kharid_sayer set sharh= '" & Replace(sharh3, "'", "''") & "' where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=3 ")
                Else
                    sharh3 = ComboBox_3.Text

                    takdata_execute_table.sqlExecute("delete frosh_kharid_sayer where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=3 ")
                    takdata_execute_table.sqlExecute("insert into frosh_kharid_sayer (bayegani,shomareh,noe_form,noe_groh,sharh) " & _
             " VALUES ('" & sal_mali & "','" & shomareh_sanad & "','" & noe_form & "','" & 3 & "','" & Replace(sharh3, "'", "''") & "')")
                End If

            End If
            If ComboBox_4.Text <> sharh4 Then
                If sharh4 > "" Then
                    sharh4 = ComboBox_4.Text
                    takdata_execute_table.sqlExecute("update frosh_kharid_sayer set sharh= '" & Replace(sharh4, "'", "''") & "' where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=4 ")
                Else
                    sharh4 = ComboBox_4.Text

                    takdata_execute_table.sqlExecute("delete frosh_kharid_sayer where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=4 ")
                    takdata_execute_table.sqlExecute("insert into frosh_kharid_sayer (bayegani,shomareh,noe_form,noe_groh,sharh) " & _
             " VALUES ('" & sal_mali & "','" & shomareh_sanad & "','" & noe_form & "','" & 4 & "','" & Replace(sharh4, "'", "''") & "')")
                End If

            End If
            If ComboBox_5.Text <> sharh5 Then
                If sharh5 > "" Then
                    sharh5 = ComboBox_5.Text
                    takdata_execute_table.sqlExecute("update frosh_kharid_sayer set sharh= '" & Replace(sharh5, "'", "''") & "' where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=5 ")
                Else
                    sharh5 = ComboBox_5.Text

                    takdata_execute_table.sqlExecute("delete frosh_kharid_sayer where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=5 ")
                    takdata_execute_table.sqlExecute("insert into frosh_kharid_sayer (bayegani,shomareh,noe_form,noe_groh,sharh) " & _
         " VALUES ('" & sal_mali & "','" & shomareh_sanad & "','" & noe_form & "','" & 5 & "','" & Replace(sharh5, "'", "''") & "')")
                End If

            End If
            ' The percentage is compared through StoredProcedures.num rather than as text, so two
            ' texts that num maps to the same value cause no write.
            If StoredProcedures.num(darsad.Text) <> StoredProcedures.num(sharh6) Then
                If sharh6 > "" Then
                    sharh6 = darsad.Text
                    takdata_execute_table.sqlExecute("update frosh_kharid_sayer set sharh= '" & Replace(sharh6, "'", "''") & "' where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=6 ")
                Else
                    sharh6 = darsad.Text

                    takdata_execute_table.sqlExecute("delete frosh_kharid_sayer where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=6 ")
                    takdata_execute_table.sqlExecute("insert into frosh_kharid_sayer (bayegani,shomareh,noe_form,noe_groh,sharh) " & _
                   " VALUES ('" & sal_mali & "','" & shomareh_sanad & "','" & noe_form & "','" & 6 & "','" & Replace(sharh6, "'", "''") & "')")
                End If

            End If
            ' Group 7 holds the amount shown in ril, which data_read fills from the seventh
            ' column.
            If ril.Text <> sharh7 Then
                If sharh7 > "" Then
                    sharh7 = ril.Text
                    takdata_execute_table.sqlExecute("update frosh_kharid_sayer set sharh= '" & Replace(sharh7, "'", "''") & "' where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=7 ")
                Else
                    sharh7 = ril.Text

                    takdata_execute_table.sqlExecute("delete frosh_kharid_sayer where bayegani='" & sal_mali & "' and shomareh='" & shomareh_sanad & "'  and noe_form='" & noe_form & "' and noe_groh=7 ")
                    takdata_execute_table.sqlExecute("insert into frosh_kharid_sayer (bayegani,shomareh,noe_form,noe_groh,sharh) " & _
         " VALUES ('" & sal_mali & "','" & shomareh_sanad & "','" & noe_form & "','" & 7 & "','" & Replace(sharh7, "'", "''") & "')")
                End If

            End If
        Catch ex As Exception
            ' An exception in any group stops the remaining groups. Groups already written stay
            ' written.
            payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Derives the amount for the percentage. Example: darsad 9 and ril_sanad 2,000,000 give 9 *
    ''' 2,000,000 / 100 = 180,000. The non-short-circuit And evaluates both operands.
    ''' </summary>
    Private Sub darsad_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles darsad.EditValueChanged
        If ril_sanad > 0 And darsad.EditValue > 0 Then
            darsad_ril.EditValue = darsad.EditValue * ril_sanad / 100

        End If

    End Sub

    Private Sub image_exit2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit2.MouseDown
        popup_2.IsOpen = False
    End Sub

    Private Sub image_exit1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit1.MouseDown
        popup_1.IsOpen = False
    End Sub

    ''' <summary>
    ''' The grid column headers take the same INI captions as lab1 to lab4 before the rows are
    ''' reloaded. Any error here is ignored without a message.
    ''' </summary>
    Private Sub popup_2_Opened(sender As Object, e As EventArgs) Handles popup_2.Opened
        Try
            fild1.Header = read_Write_IniFile("frosh_kharid_sayer", "lab1", fild1.Header, False)
            fild2.Header = read_Write_IniFile("frosh_kharid_sayer", "lab2", fild2.Header, False)
            fild3.Header = read_Write_IniFile("frosh_kharid_sayer", "lab3", fild3.Header, False)
            fild4.Header = read_Write_IniFile("frosh_kharid_sayer", "lab4", fild4.Header, False)
            grid_update()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The inner query turns each stored row into one row that carries its sharh in the column of
    ''' its own noe_groh. The outer GROUP BY on noe and shomareh folds them into one row per record.
    ''' The record is joined to its total: kharid arzesh_kol for noe 1, frosh arzesh_kol for noe 2,
    ''' and hesab_asnad_auto debit for noe 3. sharh6_1 is total * percentage / 100; for example,
    ''' 500,000 with sharh6 "10" gives 50,000. HAVING keeps only the current noe_form.
    ''' </summary>
    Private Sub grid_update()
        Try
            ' databasetable hides every error behind an empty table, so the adapter fills here.
            Dim jadval As New DataTable
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT a.noe, MAX(a.noe_name) AS noe_name, a.shomareh," & _
 " MAX(a.sharh1) AS sharh1, MAX(a.sharh2) AS sharh2, MAX(a.sharh3) AS sharh3, MAX(a.sharh4) AS sharh4," & _
 " MAX(a.sharh5) AS sharh5, MAX(a.sharh6)  AS sharh6, MAX(a.sharh7) AS sharh7, " & _
 " ( max(jamha.jam) * MAX(CASE WHEN a.noe_groh = 6 THEN a.sharh6 ELSE '' END))/100 AS sharh6_1" & _
 " FROM " & _
 " (SELECT  MAX(noe_form) AS noe," & _
 " CASE WHEN MAX(noe_form) = 3 THEN 'اسناد' WHEN MAX(noe_form) = 2 THEN 'فروش' ELSE 'خرید' END AS noe_name," & _
 " MAX(shomareh) AS shomareh," & _
 "MAX(CASE WHEN noe_groh = 1 THEN sharh ELSE '' END) AS sharh1, MAX(CASE WHEN noe_groh = 2 THEN sharh ELSE '' END) AS sharh2," & _
 " MAX(CASE WHEN noe_groh = 3 THEN sharh ELSE '' END) AS sharh3, MAX(CASE WHEN noe_groh = 4 THEN sharh ELSE '' END)  AS sharh4," & _
 " MAX(CASE WHEN noe_groh = 5 THEN sharh ELSE '' END) AS sharh5,MAX(CASE WHEN noe_groh = 6 THEN sharh ELSE '' END) AS sharh6," & _
 " MAX(CASE WHEN noe_groh = 7 THEN sharh ELSE '' END)  AS sharh7,noe_groh,sharh" & _
 " FROM dbo.frosh_kharid_sayer WHERE (bayegani = '" & sal_mali & "') GROUP BY id,noe_groh, noe_form,sharh) AS a" & _
 " LEFT OUTER JOIN " & _
 " (SELECT 1 AS noe, SUM(arzesh_kol) AS jam, shomareh_factor  FROM dbo.kharid WHERE (bayegani = '" & sal_mali & "')  GROUP BY shomareh_factor " & _
 " UNION ALL SELECT 2 AS noe, SUM(arzesh_kol) AS jam, frosh_shomareh_factor FROM dbo.frosh WHERE (bayegani = '" & sal_mali & "') GROUP BY frosh_shomareh_factor " & _
 " UNION ALL SELECT 3 AS noe, SUM(debit) AS jam, shomareh_update FROM dbo.hesab_asnad_auto WHERE (bayegani = '" & sal_mali & "')  GROUP BY shomareh_update) AS jamha ON a.shomareh = jamha.shomareh_factor " & _
 " AND a.noe = jamha.noe GROUP BY a.noe, a.shomareh having a.noe='" & _noe_form & "'", Module_conection.ConnectionString)
            adapter.Fill(jadval)
            ' The columns noe and shomareh of this table are read back by grid_MouseDoubleClick
            ' and grid_PreviewKeyDown.
            grid.ItemsSource = jadval


        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub popup_1_Opened(sender As Object, e As EventArgs) Handles popup_1.Opened
        data_update()
        data_read()
    End Sub

    ''' <summary>
    ''' Both popups close first; closing popup_1 saves the current edits. chap_auto is cleared just
    ''' for this print and its previous value is put back afterwards.
    ''' </summary>
    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        popup_2.IsOpen = False
        popup_1.IsOpen = False
        _popup_open = False
        Dim chap_auto_t As Boolean = chap_auto
        chap_auto = False
        model_print_grid.printgrid(grid, "فروش", " صورت اطلاعات (آماری)  ")
        chap_auto = chap_auto_t


    End Sub

    ''' <summary>
    ''' The new caption is written to the INI file but lab1 itself is not reassigned here. It shows
    ''' on the next Loaded, and the grid header picks it up the next time popup_2 opens.
    ''' </summary>
    Private Sub lab1_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles lab1.MouseDoubleClick
        Dim ss = inputbox_payam("نام سرفصل جدید را وارد کنید", "تغییر نام سرفصل", lab1.Content)
        Dim r = read_Write_IniFile("frosh_kharid_sayer", "lab1", ss, True)
    End Sub

    Private Sub lab2_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles lab2.MouseDoubleClick
        Dim ss = inputbox_payam("نام سرفصل جدید را وارد کنید", "تغییر نام سرفصل", lab2.Content)
        Dim r = read_Write_IniFile("frosh_kharid_sayer", "lab2", ss, True)

    End Sub

    Private Sub lab3_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles lab3.MouseDoubleClick
        Dim ss = inputbox_payam("نام سرفصل جدید را وارد کنید", "تغییر نام سرفصل", lab3.Content)
        Dim r = read_Write_IniFile("frosh_kharid_sayer", "lab3", ss, True)
    End Sub

    Private Sub lab4_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles lab4.MouseDoubleClick
        Dim ss = inputbox_payam("نام سرفصل جدید را وارد کنید", "تغییر نام سرفصل", lab4.Content)
        Dim r = read_Write_IniFile("frosh_kharid_sayer", "lab4", ss, True)
    End Sub

    ''' <summary>
    ''' Reads noe and shomareh from the current grid row. It looks up the date of the first matching
    ''' row in kharid, frosh or hesab_asnad_auto, stores the number and date in shared variables and
    ''' sets wind_nemoneh_box.Text for that document type. Errors, such as having no current row,
    ''' are ignored silently.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try


            Dim noe = DirectCast(grid.CurrentItem, System.Data.DataRowView)("noe")

            Dim shomareh = DirectCast(grid.CurrentItem, System.Data.DataRowView)("shomareh")
            ' noe comes back as Object, so this comparison converts it to a number at run time.
            If noe = 1 Then
                Dim tr = takdata_execute_table.tak_Data("SELECT top(1) tarikh " & _
                "  from kharid where bayegani='" & sal_mali & "' and  shomareh_factor='" & shomareh & "'")
                shomareh_factor_kharid = shomareh
                tarikh_factor_kharid = tr
                wind_nemoneh_box.Text = "خرید"
            End If
            If noe = 2 Then
                Dim tr = takdata_execute_table.tak_Data("SELECT top(1)  tarikh_frosh " & _
                " from frosh where bayegani='" & sal_mali & "' and frosh_shomareh_factor='" & shomareh & "'")
                shomareh_factor_frosh = shomareh
                tarikh_factor_kharid = tr
                wind_nemoneh_box.Text = "فروش"
            End If

            If noe = 3 Then
                Dim tr = takdata_execute_table.tak_Data("SELECT top(1)  tarikh from hesab_asnad_auto  where " & _
                                         " bayegani='" & sal_mali & "' and  shomareh_update ='" & shomareh & "'")
                shomareh_sanad_hesabdari = shomareh
                tarikh_sanad_hesabdari = tr
                wind_nemoneh_box.Text = "اسناد حسابداری"

            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Focus is moved to the grid on hover, so Delete reaches grid_PreviewKeyDown without a click
    ''' first.
    ''' </summary>
    Private Sub grid_MouseEnter(sender As Object, e As MouseEventArgs) Handles grid.MouseEnter
        Me.Focus()
        grid.Focus()
    End Sub

    Private Sub grid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles grid.PreviewKeyDown

        ' Delete uses the same permission check as save_insert and then asks for confirmation
        ' before removing anything.
        If e.Key = Key.Delete Then
            If grid.CurrentItem Is Nothing Then Exit Sub
            If dasrasi_user.dasrasi_sabt_eslah("فروش", tarikh_roz_sal, id_user.ToString()) = False Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                Exit Sub
            End If
            If MessageBox.Show("آیا از حذف اطلاعات اطمینان دارید؟", "", MessageBoxButton.YesNo) <> MessageBoxResult.Yes Then Exit Sub
            Dim noe = DirectCast(grid.CurrentItem, System.Data.DataRowView)("noe")
            Dim shomareh = DirectCast(grid.CurrentItem, System.Data.DataRowView)("shomareh")
            ' One statement removes every group row of the selected record. It matches on the
            ' row's own noe, which HAVING has already limited to this form's noe_form. The grid is
            ' then reloaded.
            takdata_execute_table.sqlExecute("delete frosh_kharid_sayer where bayegani='" & sal_mali & "' and  shomareh='" & shomareh & "' and  noe_form ='" & noe & "'")
            grid_update()
        End If
    End Sub



End Class
