Imports System.Drawing
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Imports DevExpress.Data.Filtering

''' <summary>
''' Window that lists accounts from the database as a tree of up to four levels. Selecting a node
''' turns the node's names back into ids and loads the matching ledger rows into the DevExpress
''' grid, with an optional running balance. The window also lets the user step to the next or
''' previous fiscal year, print a report and toggle an editable check column. Several shared globals
''' are read and written here, including sal_mali, shoroe_sal, payan_sal and sql_where_daftar.
''' </summary>
Public Class dafdar_moi_tafzil

    ''' <summary>
    ''' Stays True until the Loaded handler finishes. While it is True, hesabha_shish_sathi_Checked
    ''' does not rebuild the tree, so during startup the tree is built only by Loaded's own call.
    ''' </summary>
    Private start As Boolean = True
    ''' <summary>
    ''' Account id read once in Loaded. The grid queries use it in ORDER BY so that, within a date,
    ''' rows with a nonzero credit come after the other rows: credit/nullif(credit,0) gives 1 for
    ''' any nonzero credit, and isnull turns the zero-credit case into 0.
    ''' </summary>
    Private kod_bank As String

    Private ReadOnly list As New List(Of Object)
    Private ReadOnly str_where_hesab As String
    ''' <summary>
    ''' Rows of the last tree query. data_treeview fills this table. TreeView1_SelectedItemChanged
    ''' searches it to turn the selected headers back into ids. AssignDataSource declares its own
    ''' local with the same name, so it does not touch this field.
    ''' </summary>
    Private ReadOnly dbTable As New DataTable()

    Public Const VK_LBUTTON = 1
    Public Const VK_RBUTTON = 2
    Public Const VK_LEFT = 37
    Public Const VK_UP = 38
    Public Const VK_RIGHT = 39

    ''' <summary>
    ''' The ids of the selected moein, tafzili, level-5 and level-6 nodes are held in these four
    ''' fields. TreeView1_SelectedItemChanged sets them and the AssignDataSource queries read them.
    ''' An empty value means that level was not selected, and "-1" asks for rows whose level is 0.
    ''' </summary>
    Private _moein As String
    Private _tafzili As String
    Private _sath5 As String
    Private _sath6 As String
    ''' <summary>
    ''' Saved position for jostejo_name, as indexes at tree levels 1 to 4. A repeated call resumes
    ''' scanning from here instead of from the top.
    ''' </summary>
    Private ir As Integer, iir As Integer, iiir As Integer, iiiir As Integer
    ''' <summary>
    ''' Becomes True at the first match in jostejo_name. While it is True, later candidates are not
    ''' recorded.
    ''' </summary>
    Private ok_search As Boolean
    ''' <summary>
    ''' While True, TreeView1_SelectedItemChanged returns at once. The refresh handler sets it so
    ''' that rebuilding the tree does not trigger grid loads.
    ''' </summary>
    Private _exit As Boolean
    ''' <summary>
    ''' The fiscal year in effect before the user first changes it in this window. An empty value
    ''' means the year has not been changed, so bargasht_salmali has nothing to restore.
    ''' </summary>
    Dim sal_asli As String = ""

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "دفاتر حساب"
        ' A width of zero keeps grid_jostejo in the layout but takes up no visible space.
        grid_jostejo.Width = 0

    End Sub

    ''' <summary>
    ''' Startup order matters here. The filter and navigator are set first, then the checkbox state
    ''' and option are loaded, the tree is built and finally a search selects the account held in
    ''' name_hesab_daftar. Only after all of this is start cleared.
    ''' </summary>
    Private Sub dafdar_moi_tafzil_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
        _filter_grid.n_fild = "tarikh"
        _filter_grid.n_grid = grid

        namayesh_mandeh.IsChecked = True
        record_all.IsChecked = True
        data_navigator1.grid_name = grid
        data_navigator1.view_name = view
        data_navigator1.tedad_radif = 12

        kod_bank = takdata_execute_table.tak_Data("SELECT top(1) id  FROM hesab_moi where sanad_auto =N'241'")
        searchControl.Focus()
        _exit = False

        ' Setting IsChecked raises the Checked or Unchecked handler. start is still True, so that
        ' handler does not rebuild the tree. The option text is the "True" or "False" string that
        ' hesabha_shish_sathi_Checked stores.
        hesabha_shish_sathi.IsChecked = Convert.ToBoolean(takdata_execute_table.tak_Data("select top(1) hesabha_panj_sathi  from options "))
        ' This explicit call writes the option back and shows or hides the level-5/6 panel whether
        ' or not the value changed. start is still True, so no tree rebuild happens here.
        hesabha_shish_sathi_Checked(Nothing, Nothing)
        Call data_treeview()
        ' If name_hesab_daftar is found, selecting the match raises TreeView1_SelectedItemChanged,
        ' which fills the grid for that account.
        Call jostejo_name(name_hesab_daftar)

        start = False
    End Sub

    ''' <summary>
    ''' Rebuilds TreeView1 from the account rows for the current fiscal year that match the search
    ''' box. Consecutive rows with the same name at a level are grouped into one node, which works
    ''' because the rows come back ordered by moi_id.
    ''' </summary>
    Private Sub data_treeview()
        Dim sql As String
        Dim search_text As String = searchControl.Text

        ' A search text of "*" creates the two objects and returns. The tree and dbTable keep
        ' their previous content.
        If search_text = "*" Then
            Dim user As New moin_tafzil123(label_moein.Content)
            Dim nemoneh_win As New Win_Nemoneh()
            nemoneh_win.user_control = user
            Exit Sub
        Else

            TreeView1.Items.Clear()
            ClearTable(dbTable)

            If str_where_hesab > "" Then
                ' Null names become a placeholder text and null ids become 0. This means each
                ' level has a non-empty header, and unused lower levels carry id 0. The LIKE '%' +
                ' @search + '%' test on any of the four names returns every row when the search is
                ' empty.
                sql = "SELECT    isnull(moi_title,'نامشخص'), isnull(tafzili_name,'نامشخص'), isnull(sath5_name,'نامشخص'), isnull(sath6_name,'نامشخص'), isnull(moi_id,0),isnull(tafzil_1,0),isnull(tafzil_2,0), isnull(tafzil_3,0) FROM   dbo.sarfasl_moi_tafzil_sath5_sath6('" & sal_mali & "')" & _
                    "    where moi_title like N'%' + @search + N'%' or tafzili_name like N'%' + @search + N'%' or sath5_name  like N'%' + @search + N'%' or  sath6_name like N'%' + @search + N'%'    order by moi_id "
            Else
                sql = "SELECT    isnull(moi_title,'نامشخص'), isnull(tafzili_name,'نامشخص'), isnull(sath5_name,'نامشخص'), isnull(sath6_name,'نامشخص'), isnull(moi_id,0),isnull(tafzil_1,0),isnull(tafzil_2,0), isnull(tafzil_3,0) FROM   dbo.sarfasl_moi_tafzil_sath5_sath6('" & sal_mali & "')" & _
                         "  where moi_title like N'%' + @search + N'%' or tafzili_name like N'%' + @search + N'%' or sath5_name  like N'%' + @search + N'%' or  sath6_name like N'%' + @search + N'%'   order by moi_id "
            End If
            Dim dbAdapter = New SqlClient.SqlDataAdapter(sql, ConnectionString)
            ' A null search text is sent as an empty string, which matches all rows.
            dbAdapter.SelectCommand.Parameters.AddWithValue("@search", If(search_text, ""))
            ' CommandTimeout is in seconds.
            dbAdapter.SelectCommand.CommandTimeout = 10000
            dbAdapter.Fill(dbTable)
            Dim list = (dbTable.Select()).ToList()

            ' These hold the names from the previous row. A change at one level starts a new node
            ' there and clears the lower names, so a child whose name repeats under a new parent
            ' still gets its own node.
            Dim a1, a2, a3, a4 As String
            a1 = ""
            a2 = ""
            a3 = ""
            a4 = ""

            Dim i1, i2, i3, i4 As Integer

            ' Each array gets Count+1 slots, and the counters are incremented before use. Slot 0
            ' therefore stays empty, and no counter can exceed the number of rows.
            Dim T(list.Count) As TreeViewItem
            Dim T1(list.Count) As TreeViewItem
            Dim T2(list.Count) As TreeViewItem
            Dim T3(list.Count) As TreeViewItem


            For Each r In list
                ' Example: rows (A,X), (A,Y), (B,X) build node A with children X and Y, then node
                ' B with child X. a2 is cleared when A changes to B, so the second X is not
                ' treated as the same node as the first.
                If Not r.ItemArray(0).ToString = a1 Then
                    a2 = ""
                    a3 = ""
                    a4 = ""
                    i1 += 1
                    T(i1) = New TreeViewItem With {
                            .Header = r.ItemArray(0).ToString
                        }
                    TreeView1.Items.Add(T(i1))
                End If


                If Not r.ItemArray(1).ToString = a2 Then
                    a3 = ""
                    a4 = ""
                    i2 += 1
                    T1(i2) = New TreeViewItem With {
                            .Header = r.ItemArray(1).ToString
                        }
                    T(i1).Items.Add(T1(i2))
                End If

                ' Levels 3 and 4 are added only when the six-level checkbox is on. Each new node
                ' hangs under the most recently created parent at the level above.
                If (hesabha_shish_sathi.IsChecked = True) And r.ItemArray(2).ToString <> a3 Then
                    a4 = ""
                    i3 += 1
                    T2(i3) = New TreeViewItem With {
                        .Header = r.ItemArray(2).ToString
                    }
                    T1(i2).Items.Add(T2(i3))
                End If

                If (hesabha_shish_sathi.IsChecked = True) And r.ItemArray(3).ToString <> a4 Then
                    i4 += 1
                    T3(i4) = New TreeViewItem With {
                        .Header = r.ItemArray(3).ToString
                    }
                    T2(i3).Items.Add(T3(i4))
                End If
                ' These names are saved at the end of every row, including the level-3/4 names
                ' when those levels are hidden, so the next row is compared against this one.
                a1 = r.ItemArray(0).ToString
                a2 = r.ItemArray(1).ToString
                a3 = r.ItemArray(2).ToString
                a4 = r.ItemArray(3).ToString
            Next

        End If

    End Sub

    Private Sub Border_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        ' Rebuilds the tree using the current search text.
        Call data_treeview()
    End Sub

    Private Sub TreeView1_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles TreeView1.MouseDown, TreeView1.MouseDoubleClick
    End Sub

    ''' <summary>
    ''' Finds the selected node and the headers of its ancestors, shows them in the four labels,
    ''' maps them to ids and reloads the grid.
    ''' </summary>
    Private Sub TreeView1_SelectedItemChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Object)) Handles TreeView1.SelectedItemChanged
        If _exit = True Then Exit Sub

        Dim t, t1, t2, t3, level As Integer
        Dim for_m As Boolean = False
        Dim m1, m2, m3, m4 As String
        m1 = ""
        m2 = ""
        m3 = ""
        m4 = ""
        ' Clearing the ids first means a level that is not selected cannot keep the id from a
        ' previous selection.
        _moein = ""
        _tafzili = ""
        _sath5 = ""
        _sath6 = ""

        ' The whole tree is scanned instead of reading SelectedItem, because the scan also picks
        ' up the parent headers. level ends up equal to the depth of the selected node, from 1 to
        ' 4, or 0 if no node is selected.
        For t = 0 To TreeView1.Items.Count - 1

            If CType(TreeView1.Items.Item(t), TreeViewItem).IsSelected Then
                level = 1
                m1 = CType(TreeView1.Items.Item(t), TreeViewItem).Header.ToString
            End If
            For t1 = 0 To CType(TreeView1.Items.Item(t), TreeViewItem).Items.Count - 1
                If CType(CType(TreeView1.Items.Item(t), TreeViewItem).Items.Item(t1), TreeViewItem).IsSelected Then
                    m1 = CType(TreeView1.Items.Item(t), TreeViewItem).Header.ToString
                    level = 2
                    m2 = CType(CType(TreeView1.Items.Item(t), TreeViewItem).Items.Item(t1), TreeViewItem).Header.ToString
                End If

                ' Level-3 and level-4 nodes exist only when the six-level checkbox is on, so they
                ' are checked only in that case.
                If hesabha_shish_sathi.IsChecked = True Then
                    For t2 = 0 To CType(CType(TreeView1.Items.Item(t), TreeViewItem).Items.Item(t1), TreeViewItem).Items.Count - 1

                        If CType(CType(CType(TreeView1.Items.Item(t), TreeViewItem).Items.Item(t1), TreeViewItem).Items.Item(t2), TreeViewItem).IsSelected Then
                            m1 = CType(TreeView1.Items.Item(t), TreeViewItem).Header.ToString
                            m2 = CType(CType(TreeView1.Items.Item(t), TreeViewItem).Items.Item(t1), TreeViewItem).Header.ToString
                            level = 3
                            m3 = CType(CType(CType(TreeView1.Items.Item(t), TreeViewItem).Items.Item(t1), TreeViewItem).Items.Item(t2), TreeViewItem).Header.ToString
                        End If
                        For t3 = 0 To CType(CType(CType(TreeView1.Items.Item(t), TreeViewItem).Items.Item(t1), TreeViewItem).Items.Item(t2), TreeViewItem).Items.Count - 1
                            If CType(CType(CType(CType(TreeView1.Items.Item(t), TreeViewItem).Items.Item(t1), TreeViewItem).Items.Item(t2), TreeViewItem).Items.Item(t3), TreeViewItem).IsSelected Then
                                m1 = CType(TreeView1.Items.Item(t), TreeViewItem).Header.ToString
                                m2 = CType(CType(TreeView1.Items.Item(t), TreeViewItem).Items.Item(t1), TreeViewItem).Header.ToString
                                m3 = CType(CType(CType(TreeView1.Items.Item(t), TreeViewItem).Items.Item(t1), TreeViewItem).Items.Item(t2), TreeViewItem).Header.ToString
                                level = 4
                                m4 = CType(CType(CType(CType(TreeView1.Items.Item(t), TreeViewItem).Items.Item(t1), TreeViewItem).Items.Item(t2), TreeViewItem).Items.Item(t3), TreeViewItem).Header.ToString
                            End If
                        Next
                    Next
                End If
            Next

        Next
        Dim str_sql_where As String = ""
        ' Each label shows the header at its level when the selection is at that depth or deeper.
        ' Labels for deeper levels are cleared.
        If level >= 1 Then
            label_moein.Content = m1
            str_sql_where = " where moi_title=N'" & m1 & "'"
        Else
            label_moein.Content = ""
        End If

        If level >= 2 Then
            label_tafzili.Content = m2
            str_sql_where = " where moi_title=N'" & m1 & "' and tafzil_1_name=N'" & m2 & "'"
        Else
            label_tafzili.Content = ""
        End If

        If level >= 3 Then
            label_sathe5.Content = m3
            str_sql_where = " where moi_title=N'" & m1 & "' and tafzil_1_name=N'" & m2 & "' and tafzil_2_name=N'" & m3 & "'"
        Else
            label_sathe5.Content = ""
        End If

        If level = 4 Then
            label_sateh6.Content = m4
            str_sql_where = " where moi_title=N'" & m1 & "' and tafzil_1_name=N'" & m2 & "' and tafzil_2_name=N'" & m3 & "' and tafzil_3_name=N'" & m4 & "'"
        Else
            label_sateh6.Content = ""
        End If

        ' Ids are found by matching names across every row of dbTable, and the last matching row
        ' wins. Levels that were not selected keep the empty string, because their m value is
        ' empty and no header is empty.
        For t4 = 0 To dbTable.Rows.Count - 1
            If dbTable.Rows(t4)(0).ToString = m1 Then _moein = dbTable.Rows(t4)(4).ToString
            If dbTable.Rows(t4)(1).ToString = m2 Then _tafzili = dbTable.Rows(t4)(5).ToString
            If dbTable.Rows(t4)(2).ToString = m3 Then _sath5 = dbTable.Rows(t4)(6).ToString
            If dbTable.Rows(t4)(3).ToString = m4 Then _sath6 = dbTable.Rows(t4)(7).ToString
        Next
        ' A stored id of 0 means the row had no account at that level. "-1" hits the query branch
        ' that tests the column against 0. If 0 were kept, it would fall into the branch that
        ' accepts any value. Example: selecting a level-3 node whose id is 0 restricts the rows to
        ' tafzil_2 = 0.
        If level = 3 And _sath5 = "0" Then _sath5 = "-1"
        If level = 4 And _sath6 = "0" Then _sath6 = "-1"

        Call AssignDataSource()

    End Sub

    ''' <summary>
    ''' Searches the tree for the next node whose text contains SearchText, starting from the saved
    ''' ir/iir/iiir/iiiir position. It selects and expands the match and then advances the saved
    ''' position, so calling it again moves on to a later match.
    ''' </summary>
    Sub jostejo_name(ByVal SearchText As String)
        Dim search_text As String

        ' An empty search text leaves the tree and the saved position unchanged.
        If SearchText = "" Then
            Exit Sub
        Else
            search_text = SearchText

        End If

        Dim sh As Integer
        Dim t, t1, t2 As Integer
        Static Sid As Integer
        Dim Str_Selected_label As String

        Sid = ir
        t = iir
        t1 = iiir
        t2 = iiiir

        ' All four levels are scanned. sh records the depth of the match (1 to 4), and stays 0
        ' when nothing is found.
        For n = Sid To TreeView1.Items.Count - 1

            ' WPF's TreeViewItem.ToString includes the Header, so a substring test on that text
            ' finds headers that contain the search text.
            If (ok_search = False And TreeView1.Items.Item(n).ToString.IndexOf(search_text) >= 0) Then
                Str_Selected_label = TreeView1.Items.Item(n).ToString
                ok_search = True
                sh = 1
                ir = n
            End If
            For n1 = t To CType(TreeView1.Items.Item(n), TreeViewItem).Items.Count - 1
                If (ok_search = False And CType(TreeView1.Items.Item(n), TreeViewItem).Items.Item(n1).ToString.IndexOf(search_text) >= 0) Then
                    Str_Selected_label = TreeView1.Items.Item(n).ToString
                    ok_search = True
                    sh = 2
                    Dim child1 As String = CType(TreeView1.Items.Item(n), TreeViewItem).Items.Item(n1).ToString
                    ir = n
                    iir = n1
                End If
                For n2 = t1 To CType(CType(TreeView1.Items.Item(n), TreeViewItem).Items.Item(n1), TreeViewItem).Items.Count - 1
                    If (ok_search = False And CType(CType(TreeView1.Items.Item(n), TreeViewItem).Items.Item(n1), TreeViewItem).Items.Item(n2).ToString.IndexOf(search_text) >= 0) Then
                        Str_Selected_label = TreeView1.Items.Item(n).ToString
                        ok_search = True
                        sh = 3
                        Dim child1 As String = CType(TreeView1.Items.Item(n), TreeViewItem).Items.Item(n1).ToString
                        Dim child2 As String = CType(CType(TreeView1.Items.Item(n), TreeViewItem).Items.Item(n1), TreeViewItem).Items.Item(n2).ToString
                        ir = n
                        iir = n1
                        iiir = n2
                    End If
                    For n3 = t2 To CType(CType(CType(TreeView1.Items.Item(n), TreeViewItem).Items.Item(n1), TreeViewItem).Items.Item(n2), TreeViewItem).Items.Count - 1
                        If (ok_search = False And CType(CType(CType(TreeView1.Items.Item(n), TreeViewItem).Items.Item(n1), TreeViewItem).Items.Item(n2), TreeViewItem).Items.Item(n3).ToString.IndexOf(search_text) >= 0) Then
                            Str_Selected_label = TreeView1.Items.Item(n).ToString
                            ok_search = True
                            sh = 4
                            Dim child1 As String = CType(TreeView1.Items.Item(n), TreeViewItem).Items.Item(n1).ToString
                            Dim child2 As String = CType(CType(TreeView1.Items.Item(n), TreeViewItem).Items.Item(n1), TreeViewItem).Items.Item(n2).ToString
                            Dim child3 As String = CType(CType(CType(TreeView1.Items.Item(n), TreeViewItem).Items.Item(n1), TreeViewItem).Items.Item(n2), TreeViewItem).Items.Item(n3).ToString
                            ir = n
                            iir = n1
                            iiir = n2
                            iiiir = n3
                        End If
                    Next n3
                Next n2
            Next n1

        Next n

        ' Selecting the match raises TreeView1_SelectedItemChanged, which reloads the grid.
        ' Expanding each ancestor makes the selected child visible.
        If sh = 1 Then
            CType(TreeView1.Items.Item(ir), TreeViewItem).IsSelected = True

        End If
        If sh >= 2 Then
            CType(TreeView1.Items.Item(ir), TreeViewItem).IsExpanded = True
            CType(CType(TreeView1.Items.Item(ir), TreeViewItem).Items.Item(iir), TreeViewItem).IsSelected = True
        End If


        If sh >= 3 Then
            CType(CType(TreeView1.Items.Item(ir), TreeViewItem).Items.Item(iir), TreeViewItem).IsExpanded = True
            CType(CType(CType(TreeView1.Items.Item(ir), TreeViewItem).Items.Item(iir), TreeViewItem).Items.Item(iiir), TreeViewItem).IsSelected = True
        End If
        If sh = 4 Then
            CType(CType(CType(TreeView1.Items.Item(ir), TreeViewItem).Items.Item(iir), TreeViewItem).Items.Item(iiir), TreeViewItem).IsExpanded = True
            CType(CType(CType(CType(TreeView1.Items.Item(ir), TreeViewItem).Items.Item(iir), TreeViewItem).Items.Item(iiir), TreeViewItem).Items.Item(iiiir), TreeViewItem).IsSelected = True
        End If


        ' The position moves one step past the match at its depth. When an index goes past its
        ' parent's Items.Count, it returns to 0 and the next index up is increased, like a carry.
        ' At the top level the whole position wraps back to 0.
        If sh >= 3 Then
            iiiir += 1
            If iiiir > CType(CType(CType(TreeView1.Items.Item(ir), TreeViewItem).Items.Item(iir), TreeViewItem).Items.Item(iiir), TreeViewItem).Items.Count Then
                iiiir = 0
                iiir += 1
                If iiir > CType(CType(TreeView1.Items.Item(ir), TreeViewItem).Items.Item(iir), TreeViewItem).Items.Count Then
                    iiir = 0
                    iiiir = 0
                    iir += 1
                    If iir > CType(TreeView1.Items.Item(ir), TreeViewItem).Items.Count Then
                        iir = 0
                        iiir = 0
                        iiiir = 0
                        ir += 1
                        If ir > TreeView1.Items.Count Then
                            ir = 0
                            iir = 0
                            iiir = 0
                            iiiir = 0
                        End If
                    End If
                End If
            End If
        End If


        If sh = 2 Then
            iiir += 1
            iiiir = 0
            If iiir > CType(CType(TreeView1.Items.Item(ir), TreeViewItem).Items.Item(iir), TreeViewItem).Items.Count Then
                iiir = 0
                iiiir = 0
                iir += 1
                If iir > CType(TreeView1.Items.Item(ir), TreeViewItem).Items.Count Then
                    iir = 0
                    iiir = 0
                    iiiir = 0
                    ir += 1
                    If ir > TreeView1.Items.Count Then
                        ir = 0
                        iir = 0
                        iiir = 0
                        iiiir = 0
                    End If
                End If
            End If
        End If
        If sh = 1 Then
            iir += 1
            iiir = 0
            iiiir = 0
            If iir > CType(TreeView1.Items.Item(ir), TreeViewItem).Items.Count Then
                iir = 0
                iiir = 0
                iiiir = 0
                ir += 1
                If ir > TreeView1.Items.Count Then
                    ir = 0
                    iir = 0
                    iiir = 0
                    iiiir = 0
                End If
            End If
        End If

        ' With no match, the scan moves on to the next top-level node and wraps to 0 past the end.
        ' This lets repeated calls eventually go around the whole tree.
        If sh = 0 Then
            ir += 1
            iir = 0
            iiir = 0
            iiiir = 0
            If ir > TreeView1.Items.Count Then
                ir = 0
                iir = 0
                iiir = 0
                iiiir = 0
            End If
            Exit Sub
        End If
    End Sub

    Private Sub TreeView1_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles TreeView1.KeyDown
        If e.Key = Key.Enter Then
            Dim hash As Integer = e.OriginalSource.GetHashCode
            Dim curr = CType(sender, TreeView).SelectedItem
            Dim headerStr As String = DirectCast(CType(CType(sender, TreeView).SelectedItem, TreeViewItem).Header, String)
            Dim hasItems As Boolean = CType(e.OriginalSource, TreeViewItem).HasItems
            Dim header As Object = CType(e.OriginalSource, TreeViewItem).Header
            Dim [select] As DataTemplateSelector = CType(e.OriginalSource, TreeViewItem).HeaderTemplateSelector

        End If
    End Sub


    Private Sub Label_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        ' Rebuilds the tree and then shows a confirmation message.
        Call data_treeview()
        msgbox1("عنوان حساب ها بروزآوری شد", "پیام سیستم", 0)

    End Sub


    ''' <summary>
    ''' Copies the document number, date and account name of the clicked row into the shared
    ''' variables. In edit mode the click is ignored. Any exception, such as having no current row,
    ''' is discarded.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            If fild_chek.Visible = True Then Exit Sub
            If record_all.IsChecked = True Then
                shomareh_sanad_namayesh = CType(grid.CurrentItem, DataRowView)("shomareh").ToString
            End If

            If record_all.IsChecked = False Then shomareh_sanad_namayesh = CType(grid.CurrentItem, DataRowView)("shomareh").ToString

            If record_all.IsChecked = True Then
                tarikh_sanad_hesabdari = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
            End If

            If record_all.IsChecked = False Then
                tarikh_sanad_hesabdari = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
            End If
            name_hesab_daftar = label_tafzili.Content.ToString
            shomareh_sanad_hesabdari = shomareh_sanad_namayesh
            ' When all years are shown, the year is switched to the row's bayegani and then back
            ' to sal_asli. sal_asli is saved only on the first switch, so repeated switches do not
            ' overwrite the original year. Each taeinsalmali call also writes the year to
            ' acc_user.
            If check_all.IsChecked = True Then
                If sal_asli = "" Then sal_asli = sal_mali
                sal_mali = CType(grid.CurrentItem, DataRowView)("bayegani").ToString
                Call taeinsalmali()
            End If
            wind_nemoneh_box.Text = "اسناد حسابداری"
            If check_all.IsChecked = True Then
                sal_mali = sal_asli
                Call taeinsalmali()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds and previews the print report. It uses the picture linked to the current row's
    ''' tafzil_1, the stored sql_where_daftar query, the grid's date filter and the overall balance.
    ''' </summary>
    Private Sub image_print_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_print.MouseDown

        Try
            Dim report_hesab As New print_hesab
            Dim kod_pichar As String = ""
            ' If this lookup fails, for example because there is no current row, kod_pichar stays
            ' empty and the default picture is used.
            Try
                If record_all.IsChecked = True Then kod_pichar = takdata_execute_table.tak_Data("SELECT TOP 1 image_kod froM View_ashkhas  where id ='" & CType(grid.CurrentItem, DataRowView)("tafzil_1").ToString & "'")
                If record_all.IsChecked = False Then kod_pichar = takdata_execute_table.tak_Data("SELECT TOP 1 image_kod froM View_ashkhas  where id ='" & CType(grid.CurrentItem, DataRowView)("tafzil_1").ToString & "'")
            Catch ex As Exception

            End Try


            ' An empty result, or one that is only the folder, is replaced by a default file in
            ' the same folder.
            If kod_pichar = "" Or kod_pichar = "\pic_People\" Then kod_pichar = "\pic_People\0.png"
            kod_pichar = serverdir.server_dir() & kod_pichar
            ' If the file cannot be opened, the Bitmap constructor throws, and the outer Catch
            ' shows the message.
            report_hesab.XrPictureBox1.Image = New Bitmap(kod_pichar)

            report_hesab.XrLabel4.Text = tarikh_roz

            ' InStr is 1-based, so Left(p - 1) keeps everything before the first lowercase
            ' "order". Example: "select * from f(1,2,0,0)   order by tarikh" becomes "select *
            ' from f(1,2,0,0)   ". The inner query has to lose its ORDER BY before it can be
            ' wrapped as a derived table.
            Dim p As Integer = InStr(sql_where_daftar, "order", CompareMethod.Binary)
            Dim str_sql As String = sql_where_daftar
            If p > 0 Then str_sql = Left(sql_where_daftar, p - 1)


            Dim where_filter As String = grid.FilterString
            ' Only a filter that begins with the [tarikh] column is carried into the report,
            ' converted to a SQL Server WHERE clause by the DevExpress helper. Any other filter,
            ' or no filter, becomes "1=1" and keeps every row.
            If where_filter = "" Or Not Left(where_filter, 8) = "[tarikh]" Then
                where_filter = "1=1"
            Else
                where_filter = CriteriaToWhereClauseHelper.GetMsSqlWhere(grid.FilterCriteria)
                If String.IsNullOrEmpty(where_filter) Then where_filter = "1=1"
            End If
            ' The stripped query is wrapped as derived table tt with a fixed column list and a
            ' single outer ORDER BY.
            Dim str_sql_print As String = "select dbo.right_text(sharh) as sharh, shomareh, id, tarikh, shomareh_sanad, shomareh_auto, moi_id, tafzil_1, tafzil_2, tafzil_3, debit, credit, mandeh, sabt, noe, shomareh_factor, " & _
                        " tarikh_factor, kod_hesabdar, modir_id, tarikh_eslah_sanad, kod_eslah_konandeh, bayegani, vazn, vazn_darsadi, tedad, ojrat, atf, id_other, moi_title, tafzil_1_name, tafzil_2_name, tafzil_3_name, " & _
                        " hesaber_name, head_hesabing_name, doc_editor_1_name, kol_title, group_title  from  ( " & str_sql & "  ) tt order by tarikh,shomareh,moi_id,tafzil_1,debit,credit,id"

            ' The inner text was cut before its first "order", so the only "order by" left is the
            ' outer one. Exactly one WHERE is inserted, right before it.
            str_sql_print = Replace(str_sql_print, "order by", " where " & where_filter & " order by", 1, -1, CompareMethod.Binary)
            report_hesab.DataSource = takdata_execute_table.databasetable(str_sql_print)
            ' The balance is summed over the whole unfiltered query, not over the rows that the
            ' date filter leaves in the report.
            Dim Sum As Double = Convert.ToDouble(takdata_execute_table.tak_Data("SELECT sum(debit)-sum(credit) from  ( " & str_sql & " ) tt "))

            ' The sign decides which wording is used, and the amount is shown without its sign and
            ' without decimals. Example: -1500 is printed as 1,500 with the text used for a
            ' negative balance.
            If Sum < 0 Then
                report_hesab.XrLabel14.Text = " مانده " & String.Format("{0:N0}", Sum * -1) & " بستانکار "
            Else
                report_hesab.XrLabel14.Text = " مانده " & String.Format("{0:N0}", Sum) & " بدهکار "
            End If


            ' Disposing the print tool at the end of the Using block, and then disposing the
            ' picture, releases both once the preview is closed.
            Using printTool As New DevExpress.XtraReports.UI.ReportPrintTool(report_hesab)

                printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                printTool.ShowRibbonPreviewDialog()

            End Using
            report_hesab.XrPictureBox1.Image.Dispose()

        Catch ex As Exception
            payam_msgbox(ex.Message)

        End Try


    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' The export title is this window's Uid. The caption joins the moein and tafzili labels
        ' with ">".
        Call model_print_grid.printgrid(grid, Me.Uid, label_moein.Content & ">" & label_tafzili.Content)
    End Sub

    ''' <summary>
    ''' Runs the automatic posting and the balance update stored procedure, then rebuilds the tree.
    ''' The four update flags are cleared before the posting routine runs.
    ''' </summary>
    Private Sub imagerefreshMouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown

        Try

            update_frosh_ok = False
            update_kharid_ok = False
            update_daryaft_ok = False
            update_pardakht_ok = False
            Call sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
            takdata_execute_table.sqlExecute("exec update_hesab_moein_bed_bes  ")

            ' Clearing and refilling the tree can change the selection. With _exit set, those
            ' changes do not load the grid until the rebuild is done.
            _exit = True

            Call data_treeview()
            _exit = False

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Handles both check and uncheck. It saves the choice to options, shows or hides the level-5/6
    ''' panel and, after startup, rebuilds the tree so levels 3 and 4 are added or dropped.
    ''' </summary>
    Private Sub hesabha_shish_sathi_Checked(sender As Object, e As RoutedEventArgs) Handles hesabha_shish_sathi.Unchecked, hesabha_shish_sathi.Checked
        ' Events raised while the XAML is still loading, before initialization, are ignored.
        If Not IsInitialized Then Exit Sub

        ' The Boolean is concatenated as the text "True" or "False", which is what Loaded later
        ' reads back with Convert.ToBoolean.
        Dim str As String = "update options set  hesabha_panj_sathi  ='" & hesabha_shish_sathi.IsChecked & "'"

        Try
            takdata_execute_table.sqlExecute(str)

        Catch ex As Exception
            msgbox1(ex.Message, "پیام 13 سیستم", 0)
        End Try

        If hesabha_shish_sathi.IsChecked Then
            StackPanel_sath5_6.Visibility = Windows.Visibility.Visible
        Else
            ' Hidden keeps the panel's layout space, while Collapsed would remove it.
            StackPanel_sath5_6.Visibility = Windows.Visibility.Hidden
        End If
        If start = False Then Call data_treeview()

    End Sub
    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        ' From now on, tree selection changes no longer load the grid.
        _exit = True

    End Sub

    ''' <summary>
    ''' Loads the grid with the ledger rows for the selected ids, either from hesab_asnad_auto for
    ''' the current year or from vouch_filter_for_dafater_1000, and optionally fills a running
    ''' balance column. It also stores the query used by the print report.
    ''' </summary>
    Private Sub AssignDataSource()

        Try
            ' When all years are shown, the kol version is used instead.
            If check_all.IsChecked = True Then
                AssignDataSource_kol()
                Exit Sub
            End If

            play_badi()


            Dim dbTable, dbTable_mandeh As DataTable


            If record_all.IsChecked = True Then

                ' The two queries differ in a few ways. The unchecked one keeps only rows with noe
                ' = 0 and excludes one atf value. The checked one drops those conditions and adds
                ' a chek column of 0. Both apply the same level rules: an id greater than 0 must
                ' match, "-1" requires 0, and anything else accepts every value.
                If check_auto.IsChecked = False Then
                    dbTable = takdata_execute_table.databasetable("  SELECT '' as man_deh,id,  tarikh,  shomareh_update  as shomareh,  moi_id, tafzil_1, tafzil_2, tafzil_3,  noe, shomareh_factor, tarikh_factor, sharh, debit,  " & _
                                " credit, shomareh_update,bayegani from hesab_asnad_auto  WHERE  (bayegani ='" & sal_mali & "') and  noe=0 and isnull(atf,0)<>6313999  and  moi_id='" & StoredProcedures.num(_moein) & "' and  (tafzil_1 =  case when  isnull( '" & StoredProcedures.num(_tafzili) & "',0)>0 then  '" & StoredProcedures.num(_tafzili) & "'  else  tafzil_1 end )  and (tafzil_2 =  case when  '" & StoredProcedures.num(_sath5) & "'='-1' then  0  when   isnull( '" & StoredProcedures.num(_sath5) & "',0)>0 then  '" & StoredProcedures.num(_sath5) & "'  else  tafzil_2 end )  and       (tafzil_3 = case when   '" & StoredProcedures.num(_sath6) & "'='-1' then  0 when  isnull( '" & StoredProcedures.num(_sath6) & "',0)>0 then   '" & StoredProcedures.num(_sath6) & "'  else  tafzil_3 end )   order by tarikh,  case when  moi_id='" & StoredProcedures.num(kod_bank) & "'  then isnull(credit/nullif(credit,0),0) else 0 end ,shomareh_update ")

                Else

                    dbTable = takdata_execute_table.databasetable("  SELECT '' as man_deh,id, 0 as chek, tarikh,  shomareh_update  as shomareh,  moi_id, tafzil_1, tafzil_2, tafzil_3,  noe, shomareh_factor, tarikh_factor, sharh, debit,  " & _
                            " credit, shomareh_update,bayegani from hesab_asnad_auto  WHERE  (bayegani ='" & sal_mali & "')   and  moi_id='" & StoredProcedures.num(_moein) & "' and  (tafzil_1 =  case when  isnull( '" & StoredProcedures.num(_tafzili) & "',0)>0 then  '" & StoredProcedures.num(_tafzili) & "'  else  tafzil_1 end )  and (tafzil_2 =  case when  '" & StoredProcedures.num(_sath5) & "'='-1' then  0  when  isnull( '" & StoredProcedures.num(_sath5) & "',0)>0 then  '" & StoredProcedures.num(_sath5) & "'  else  tafzil_2 end )  and       (tafzil_3 = case when   '" & StoredProcedures.num(_sath6) & "'='-1' then  0 when isnull( '" & StoredProcedures.num(_sath6) & "',0)>0 then   '" & StoredProcedures.num(_sath6) & "'  else  tafzil_3 end )   order by tarikh,  case when  moi_id='" & StoredProcedures.num(kod_bank) & "'  then isnull(credit/nullif(credit,0),0) else 0 end ,shomareh_update ")

                End If


                ' jam adds debit minus credit row by row in the query's order, so each man_deh
                ' holds the balance up to and including that row. Example: debit 100, then credit
                ' 40, gives 100 and then 60. When the option is off, man_deh keeps the empty text.
                If namayesh_mandeh.IsChecked = True Then
                    Dim jam As New Double

                    For i = 0 To dbTable.Rows.Count - 1

                        jam = jam + dbTable.Rows(i)("debit") - dbTable.Rows(i)("credit")

                        dbTable.Rows(i)("man_deh") = format_ril(jam)

                    Next

                End If

                grid.ItemsSource = dbTable
                ' The print report reads this query from vouch_filter_for_dafater, not the query
                ' shown in the grid. Its CASE compares kod_bank with itself, so every row gets the
                ' credit-after-debit ordering.
                sql_where_daftar = " select * from dbo.vouch_filter_for_dafater (" & StoredProcedures.num(_moein) & "," & StoredProcedures.num(_tafzili) & "," & StoredProcedures.num(_sath5) & "," & StoredProcedures.num(_sath6) & ")   order by tarikh,  case when '" & StoredProcedures.num(kod_bank) & "'='" & StoredProcedures.num(kod_bank) & "'  then isnull(credit/nullif(credit,0),0) else 0 end ,shomareh "
            Else
                ' Rows from this function come with chek set to 1.
                dbTable_mandeh = takdata_execute_table.databasetable(" select '' as man_deh,1 as chek,* from dbo.vouch_filter_for_dafater_1000(" & StoredProcedures.num(_moein) & "," & StoredProcedures.num(_tafzili) & "," & StoredProcedures.num(_sath5) & "," & StoredProcedures.num(_sath6) & ")     order by tarikh,  case when '" & StoredProcedures.num(kod_bank) & "'='" & StoredProcedures.num(kod_bank) & "' then isnull(credit/nullif(credit,0),0) else 0 end ,shomareh ")

                If namayesh_mandeh.IsChecked = True Then
                    Dim jam As New Double

                    For i = 0 To dbTable_mandeh.Rows.Count - 1

                        jam = jam + dbTable_mandeh.Rows(i)("debit") - dbTable_mandeh.Rows(i)("credit")

                        dbTable_mandeh.Rows(i)("man_deh") = format_ril(jam)
                    Next

                End If

                grid.ItemsSource = dbTable_mandeh
                sql_where_daftar = " select * from dbo.vouch_filter_for_dafater_1000 (" & StoredProcedures.num(_moein) & "," & StoredProcedures.num(_tafzili) & "," & StoredProcedures.num(_sath5) & "," & StoredProcedures.num(_sath6) & ")   order by tarikh,  case when '" & StoredProcedures.num(kod_bank) & "'='" & StoredProcedures.num(kod_bank) & "'  then isnull(credit/nullif(credit,0),0) else 0 end ,shomareh "
            End If

            ' The debit and credit column headers use one pair of texts when the selected moein
            ' equals either of the two ids read from hesab_moi, and the other pair otherwise.
            If noe_hesabdari = 0 Then

                Dim mojodi_id_bank_sath_2_1 As String = takdata_execute_table.tak_Data("SELECT TOP (1) id  FROM  dbo.hesab_moi  WHERE  (sanad_auto = 901)").ToString

                Dim mojodi_id_bank_sath_2_2 As String = takdata_execute_table.tak_Data("SELECT TOP (1) id  FROM  dbo.hesab_moi  WHERE  (sanad_auto = 902)").ToString

                If _moein = mojodi_id_bank_sath_2_1 Or _moein = mojodi_id_bank_sath_2_2 Then
                    fild_debit.Header = "وزن بدهکار به سوت"
                    fild_credit.Header = "وزن بستانکار به سوت"

                Else
                    fild_debit.Header = "مبلغ بدهکار"
                    fild_credit.Header = "مبلغ بستانکار"
                    Dim Sum As Integer = 0
                End If
            End If

        Catch ex As Exception
            ' Errors from the queries or the balance loop are shown to the user.
            payam_msgbox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Same as the hesab_asnad_auto branch of AssignDataSource, but without the bayegani condition,
    ''' so rows from every fiscal year are loaded. When check_auto is on, the condition is
    ''' noe&lt;&gt;10 instead of no noe condition. Exceptions here are discarded without a message.
    ''' </summary>
    Private Sub AssignDataSource_kol()
        Try
            play_badi()

            Dim dbTable As DataTable


            If check_auto.IsChecked = False Then

                dbTable = takdata_execute_table.databasetable("  SELECT '' as man_deh,id,  tarikh,  shomareh_update  as shomareh,  moi_id, tafzil_1, tafzil_2, tafzil_3,  noe, shomareh_factor, tarikh_factor, sharh, debit,  " & _
                   " credit, shomareh_update,bayegani from hesab_asnad_auto  WHERE   noe=0 and isnull(atf,0)<>6313999  and  moi_id='" & StoredProcedures.num(_moein) & "' and  (tafzil_1 =  case when  isnull( '" & StoredProcedures.num(_tafzili) & "',0)>0 then  '" & StoredProcedures.num(_tafzili) & "'  else  tafzil_1 end )  and (tafzil_2 =  case when  '" & StoredProcedures.num(_sath5) & "'='-1' then  0  when   isnull( '" & StoredProcedures.num(_sath5) & "',0)>0 then  '" & StoredProcedures.num(_sath5) & "'  else  tafzil_2 end )  and       (tafzil_3 = case when   '" & StoredProcedures.num(_sath6) & "'='-1' then  0 when  isnull( '" & StoredProcedures.num(_sath6) & "',0)>0 then   '" & StoredProcedures.num(_sath6) & "'  else  tafzil_3 end )   order by tarikh,  case when  moi_id='" & StoredProcedures.num(kod_bank) & "'  then isnull(credit/nullif(credit,0),0) else 0 end ,shomareh_update ")

            Else

                dbTable = takdata_execute_table.databasetable("  SELECT '' as man_deh,id, 0 as chek, tarikh,  shomareh_update  as shomareh,  moi_id, tafzil_1, tafzil_2, tafzil_3,  noe, shomareh_factor, tarikh_factor, sharh, debit,  " & _
                  " credit, shomareh_update,bayegani from hesab_asnad_auto  WHERE    noe<>10 and  moi_id='" & StoredProcedures.num(_moein) & "' and  (tafzil_1 =  case when  isnull( '" & StoredProcedures.num(_tafzili) & "',0)>0 then  '" & StoredProcedures.num(_tafzili) & "'  else  tafzil_1 end )  and (tafzil_2 =  case when  '" & StoredProcedures.num(_sath5) & "'='-1' then  0  when  isnull( '" & StoredProcedures.num(_sath5) & "',0)>0 then  '" & StoredProcedures.num(_sath5) & "'  else  tafzil_2 end )  and       (tafzil_3 = case when   '" & StoredProcedures.num(_sath6) & "'='-1' then  0 when isnull( '" & StoredProcedures.num(_sath6) & "',0)>0 then   '" & StoredProcedures.num(_sath6) & "'  else  tafzil_3 end )   order by tarikh,  case when  moi_id='" & StoredProcedures.num(kod_bank) & "'  then isnull(credit/nullif(credit,0),0) else 0 end ,shomareh_update ")

            End If


            If namayesh_mandeh.IsChecked = True Then
                Dim jam As New Double

                For i = 0 To dbTable.Rows.Count - 1

                    jam = jam + dbTable.Rows(i)("debit") - dbTable.Rows(i)("credit")

                    dbTable.Rows(i)("man_deh") = format_ril(jam)

                Next

            End If

            grid.ItemsSource = dbTable
            sql_where_daftar = " select * from dbo.vouch_filter_for_dafater (" & StoredProcedures.num(_moein) & "," & StoredProcedures.num(_tafzili) & "," & StoredProcedures.num(_sath5) & "," & StoredProcedures.num(_sath6) & ")   order by tarikh,  case when '" & StoredProcedures.num(kod_bank) & "'='" & StoredProcedures.num(kod_bank) & "'  then isnull(credit/nullif(credit,0),0) else 0 end ,shomareh "

            If noe_hesabdari = 0 Then

                Dim mojodi_id_bank_sath_2_1 As String = takdata_execute_table.tak_Data("SELECT TOP (1) id  FROM  dbo.hesab_moi  WHERE  (sanad_auto = 901)").ToString

                Dim mojodi_id_bank_sath_2_2 As String = takdata_execute_table.tak_Data("SELECT TOP (1) id  FROM  dbo.hesab_moi  WHERE  (sanad_auto = 902)").ToString

                If _moein = mojodi_id_bank_sath_2_1 Or _moein = mojodi_id_bank_sath_2_2 Then
                    fild_debit.Header = "وزن بدهکار به سوت"
                    fild_credit.Header = "وزن بستانکار به سوت"

                Else
                    fild_debit.Header = "مبلغ بدهکار"
                    fild_credit.Header = "مبلغ بستانکار"
                    Dim Sum As Integer = 0
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub namayesh_mandeh_Click(sender As Object, e As RoutedEventArgs) Handles namayesh_mandeh.Click
        ' Reloads so that man_deh is filled or left empty according to the new checkbox state.
        Call AssignDataSource()
    End Sub

    Private Sub group_tafzil_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_tafzil.MouseDown
        ' Switches the grid_sharh column between wrapped and single-line text.
        If grid_sharh.TextWrapping = TextWrapping.Wrap Then

            grid_sharh.TextWrapping = TextWrapping.NoWrap
        Else
            grid_sharh.TextWrapping = TextWrapping.Wrap
        End If

    End Sub

    Private Sub searchControl_KeyUp(sender As Object, e As KeyEventArgs) Handles searchControl.KeyUp
        ' Every key release re-queries the database and rebuilds the tree with the new search
        ' text.
        Call data_treeview()

    End Sub

    Private Sub check_auto_Click(sender As Object, e As RoutedEventArgs) Handles check_auto.Click
        ' Reloads because check_auto changes the query filter.
        Call AssignDataSource()

    End Sub

    ''' <summary>
    ''' Moves to the next fiscal year. The original year is saved on the first change, the shared
    ''' year bounds and the grid filter bounds are updated, and the grid is reloaded.
    ''' </summary>
    Private Sub salbadi_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles salbadi.MouseDown
        If sal_asli = "" Then sal_asli = sal_mali
        sal_mali += 1
        Call taeinsalmali()
        _filter_grid.shoroe_sal_filter = shoroe_sal
        _filter_grid.payan_sal_filter = payan_sal
        Call AssignDataSource()
    End Sub

    ''' <summary>
    ''' Mirror of salbadi_MouseDown for the previous year.
    ''' </summary>
    Private Sub salghbli_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles salghbli.MouseDown
        If sal_asli = "" Then sal_asli = sal_mali
        sal_mali -= 1
        Call taeinsalmali()
        _filter_grid.shoroe_sal_filter = shoroe_sal
        _filter_grid.payan_sal_filter = payan_sal
        Call AssignDataSource()
    End Sub
    ''' <summary>
    ''' Shows the year, saves it as the user's changed year in acc_user, and recomputes shoroe_sal
    ''' and payan_sal from sal_shoroe and sal_payan.
    ''' </summary>
    Private Sub taeinsalmali()
        lab_sal.Content = "سال " & sal_mali.ToString
        Dim str As String = "update acc_user set user_sal_change='" & sal_mali & "'    where  id ='" & id_user & "'"
        takdata_execute_table.sqlExecute(str)
        shoroe_sal = CStr(sal_mali) & "/" & sal_shoroe
        Dim k As New Class_date
        ' sal_payan is set to "12/29" or "12/30" depending on whether k.Kabiseh returns 0 or 1 for
        ' the new year.
        If k.Kabiseh(sal_mali) = 0 And sal_payan = "12/30" Then sal_payan = "12/29"
        If k.Kabiseh(sal_mali) = 1 And sal_payan = "12/29" Then sal_payan = "12/30"
        ' This is a string comparison. A start later than "01/01", such as "07/01", means the
        ' period ends in the following year, so payan_sal uses sal_mali + 1.
        If sal_shoroe > "01/01" Then
            payan_sal = CStr(sal_mali + 1) & "/" & sal_payan
        Else
            payan_sal = CStr(sal_mali) & "/" & sal_payan
        End If
    End Sub

    ''' <summary>
    ''' F5 toggles edit mode. It shows or hides the check column, allows editing and switches
    ''' navigation to cell or row. e.Handled stops the key from going further.
    ''' </summary>
    Private Sub dafdar_moi_tafzil_PreviewKeyDown1(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.F5 Then
            fild_chek.Visible = Not fild_chek.Visible
            view.AllowEditing = fild_chek.Visible

            If fild_chek.Visible = True Then view.NavigationStyle = GridViewNavigationStyle.Cell
            If fild_chek.Visible = False Then view.NavigationStyle = GridViewNavigationStyle.Row

            e.Handled = True
        End If
    End Sub

    Private Sub dafdar_moi_tafzil_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        ' Restores the year that was in effect before the user changed it here.
        Call bargasht_salmali()

    End Sub

    ''' <summary>
    ''' Does the same work as taeinsalmali for the year in sal_asli, without updating the label. If
    ''' the year was never changed, nothing happens.
    ''' </summary>
    Private Sub bargasht_salmali()
        If sal_asli = "" Then Exit Sub
        sal_mali = CType(sal_asli, Integer)
        Dim str As String = "update acc_user set user_sal_change='" & sal_mali & "'    where  id ='" & id_user & "'"
        takdata_execute_table.sqlExecute(str)
        shoroe_sal = CStr(sal_mali) & "/" & sal_shoroe

        Dim k As New Class_date
        If k.Kabiseh(sal_mali) = 0 And sal_payan = "12/30" Then sal_payan = "12/29"
        If k.Kabiseh(sal_mali) = 1 And sal_payan = "12/29" Then sal_payan = "12/30"
        If sal_shoroe > "01/01" Then
            payan_sal = CStr(sal_mali + 1) & "/" & sal_payan
        Else
            payan_sal = CStr(sal_mali) & "/" & sal_payan
        End If
    End Sub

    ''' <summary>
    ''' Shows the title of the hesab_kol account whose id is the first four characters of the row's
    ''' moi_id. Example: moi_id "110102" looks up id "1101". Errors, such as having no current row,
    ''' are ignored.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged

        Try
            Dim moin As String = Left(CType(grid.CurrentItem, DataRowView)("moi_id").ToString, 4)
            Dim ar_kol As String = takdata_execute_table.tak_Data("select top(1) kol_title from hesab_kol where id ='" & moin & "'")

            label_kol.Content = ar_kol

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Checking it loads rows from all years. Unchecking it returns to the per-year load.
    ''' </summary>
    Private Sub check_all_Click(sender As Object, e As RoutedEventArgs) Handles check_all.Click
        If check_all.IsChecked = True Then
            Call AssignDataSource_kol()

        Else
            Call AssignDataSource()
        End If

    End Sub

End Class
