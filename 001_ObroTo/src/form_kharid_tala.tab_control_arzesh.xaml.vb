' Drives the gold purchase/receipt entry panel. Switching tabs picks the item list the combo box
' queries, which input groups show, and which tab hosts the shared group_vorod panel. The editor
' handlers keep value, fineness, weight, count, unit price, making charge and rate consistent with
' one another. Tab changes flow from tab_control_SelectionChanging into tabcontrolha, which turns
' tab_index plus list_box_noe's choice into tab_index_noe. The ayar, ojrat, arzesh, fi and tedad
' handlers act only when box_name names their own editor and Grid_SelectedI_temChanged is false,
' so a value one handler writes does not make another recalculate. Double-clicking the grid either
' opens an edit dialog for the clicked cell or swaps this control's content for a stock-card view.
Imports sharik_sql
Imports System.Data.SqlClient
Imports System.Windows.Media
Imports System.Windows.Input
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Grid

Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Runs before the switch completes, so e.NewSelectedIndex is the tab being entered. The body
    ''' sits in a Try that swallows errors, and tabcontrolha still runs because it is outside that
    ''' Try.
    ''' </summary>
    Private Sub tab_control_SelectionChanging(sender As Object, e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles tab_control.SelectionChanging
        Try


            ' The tab being entered is painted dark red and the one being left green. The inner
            ' Try lets the first switch pass when there is no previous tab item to recolor.
            Dim noselect As New SolidColorBrush
            noselect.Color = Colors.DarkRed
            Dim selected As New SolidColorBrush
            selected.Color = Colors.Green

            CType(e.NewSelectedItem, DXTabItem).Foreground = noselect
            Try
                CType(e.OldSelectedItem, DXTabItem).Foreground = selected
            Catch ex As Exception

            End Try


            ' tab_index is the shared state that every recalculation handler below reads.
            tab_index = e.NewSelectedIndex




            ' Inputs are cleared only for a switch not caused by selecting a grid row, so values
            ' loaded from a row stay in place.
            If Grid_SelectedI_temChanged = False Then
                tedad.Text = ""
                vazn.Text = ""
                arzesh.Text = ""
                ayar.Text = ""
                fi.Text = ""

            End If

            ' Holds the focused grid row's name so the combo can be pointed back at it after its
            ' query changes. It stays empty when the grid has no visible rows or the read fails.
            Dim kala_namee_por_ce_ta_in_bayad_bashe As String = ""
            Try
                If grid.VisibleRowCount > 0 Then


                    kala_namee_por_ce_ta_in_bayad_bashe = CType(grid.CurrentItem, DataRowView).Item("name").ToString

                End If
            Catch ex As Exception
            End Try
            ' Every tab except 0 starts with a zero making charge.
            If tab_index > 0 Then ojrat.EditValue = 0


            ' Tab 0 lists items in groups whose noe_tala is 0 or 1 (null counts as 0) and whose
            ' name lacks آبشده. The first half of the UNION repeats the active ones (kala_active
            ' null or '0') with a bracketed suffix, so such an item appears twice under different
            ' names.
            If tab_index = 0 Then
                mazaneh.mazanehok = False
                Me.combokala.sql_data_String = "SELECT  [name]+N'  [مدل جدید]' as name,full_kod as id FROM  kala  " &
"where isnull(kala_active,'0')='0' and not name like N'%آبشده%' " &
" and  groh_kala_id in  (select  id from tafzil where isnull(noe_tala,0)  in (0,1) ) " &
" union " &
" SELECT [name],full_kod as id FROM  kala where  " &
" not name like N'%آبشده%' " &
" and  groh_kala_id in " &
"(select  id from tafzil where isnull(noe_tala,0)  in (0,1) )"
            End If
            ' Tab 1 mirrors tab 0 for names that do contain آبشده and turns mazaneh.mazanehok on,
            ' which tab 0 turns off. Tabs 2 and 3 leave that flag as it was.
            If tab_index = 1 Then
                mazaneh.mazanehok = True
                Me.combokala.sql_data_String = "SELECT  [name]+N'  [مدل جدید]' as name,full_kod as id FROM  kala " &
" where isnull(kala_active,'0')='0' and " &
" name like N'%آبشده%' " &
" and  groh_kala_id in  " &
"(select  id from tafzil where isnull(noe_tala,0)  in (0,1) ) " &
" union " &
" SELECT [name],full_kod as id FROM  kala where " &
" name like N'%آبشده%'" &
" and  groh_kala_id in " &
"(select  id from tafzil where isnull(noe_tala,0)  in (0,1) )"


            End If
            ' Tabs 2 and 3 list every item in groups with noe_tala 0 or 2, and 0 or 3
            ' respectively, without the duplicated active items.
            If tab_index = 2 Then
                Me.combokala.sql_data_String = "select name,full_kod as id from kala where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,2) )"
            End If
            If tab_index = 3 Then
                Me.combokala.sql_data_String = "select name,full_kod as id from kala where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,3))"
            End If

            Me.combokala.add_item = True

            ' After a grid-driven switch the combo is set by text to the row's name. Otherwise, or
            ' when that name is empty, its selection is cleared.
            If Grid_SelectedI_temChanged = False Then
                combokala.SelectedIndex = -1
            Else
                If kala_namee_por_ce_ta_in_bayad_bashe > "" Then
                    combokala.Text = kala_namee_por_ce_ta_in_bayad_bashe
                Else
                    combokala.SelectedIndex = -1
                End If
            End If
        Catch ex As Exception

        End Try

        tabcontrolha(tab_index)

    End Sub

    ''' <summary>
    ''' Every group is first made visible and every tab's Content cleared, then one branch collapses
    ''' what the chosen mode does not use. Clearing all four Content properties detaches group_vorod
    ''' so it can be placed in a different tab, since a WPF element can have only one parent.
    ''' </summary>
    Private Sub tabcontrolha(index As Integer)
        group_tedad.Visibility = windows.Visibility.Visible
        group_vazn.Visibility = windows.Visibility.Visible
        group_ayar.Visibility = windows.Visibility.Visible
        group_fi.Visibility = windows.Visibility.Visible
        GroupFrame_ojrat.Visibility = windows.Visibility.Visible
        group_ojrat_tala.Visibility = windows.Visibility.Visible
        group_arzesh.Visibility = windows.Visibility.Visible
        group_darsad_sood.Visibility = windows.Visibility.Visible
        group_ang.Visibility = windows.Visibility.Visible
        mazaneh.Visibility = windows.Visibility.Visible
        tabControl1.Content = Nothing
        TabControl2.Content = Nothing
        TabControl3.Content = Nothing
        TabControl4.Content = Nothing


        stack_noe.Visibility = windows.Visibility.Collapsed

        ' For tabs 0 and 1, list_box_noe picks between two sub-modes (0 or 1, and 2 or 3). With
        ' any other selection index, tab_index_noe keeps its previous value. Tabs 2 and 3 map
        ' straight to modes 4 and 5.
        If index = 0 Then
            'دریافت طلا
            stack_noe.Visibility = windows.Visibility.Visible
            text_noe1.Text = "دریافت طلا و (خرید اجرت)"
            text_noe2.Text = "  خرید طلا و (خرید اجرت)"
            If list_box_noe.SelectedIndex = 0 Then tab_index_noe = 0
            If list_box_noe.SelectedIndex = 1 Then tab_index_noe = 1


        End If
        If index = 1 Then
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''اگه آبشده باشه
            stack_noe.Visibility = windows.Visibility.Visible
            text_noe1.Text = "دریافت طلای آبشده"
            text_noe2.Text = "خرید طلای آبشده"
            If list_box_noe.SelectedIndex = 0 Then tab_index_noe = 2
            If list_box_noe.SelectedIndex = 1 Then tab_index_noe = 3


        End If
        If index = 2 Then
            'خرید سکه
            tab_index_noe = 4


        End If

        If index = 3 Then
            'خرید انگشتر و نقره و دست دوم
            tab_index_noe = 5


        End If


        Dim panel As Integer = 0

        ' Modes 0 and 1 host group_vorod in the first tab. Mode 0 hides value and unit price but
        ' keeps the gold-charge group; mode 1 keeps value but hides the gold-charge group.
        If tab_index_noe = 0 Then
            panel = 0
            tabControl1.Content = group_vorod

            group_fi.Visibility = windows.Visibility.Collapsed
            group_arzesh.Visibility = windows.Visibility.Collapsed
            group_darsad_sood.Visibility = windows.Visibility.Collapsed
            group_ang.Visibility = windows.Visibility.Collapsed
            group_ang.Visibility = windows.Visibility.Collapsed

        End If
        If tab_index_noe = 1 Then
            panel = 2
            tabControl1.Content = group_vorod

            group_fi.Visibility = windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = windows.Visibility.Collapsed
            group_darsad_sood.Visibility = windows.Visibility.Collapsed
            group_ang.Visibility = windows.Visibility.Collapsed
            group_ang.Visibility = windows.Visibility.Collapsed

        End If

        ' Modes 2 and 3 (tab 1) use the second tab and hide count and both charge groups. Only
        ' mode 2 also hides the value box.
        If tab_index_noe = 2 Then


            panel = 0

            TabControl2.Content = group_vorod
            GroupFrame_ojrat.Visibility = windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = windows.Visibility.Collapsed
            group_fi.Visibility = windows.Visibility.Collapsed
            group_darsad_sood.Visibility = windows.Visibility.Collapsed
            group_tedad.Visibility = windows.Visibility.Collapsed

            group_arzesh.Visibility = windows.Visibility.Collapsed


        End If
        If tab_index_noe = 3 Then
            panel = 2
            TabControl2.Content = group_vorod
            GroupFrame_ojrat.Visibility = windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = windows.Visibility.Collapsed
            group_fi.Visibility = windows.Visibility.Collapsed
            group_darsad_sood.Visibility = windows.Visibility.Collapsed
            group_tedad.Visibility = windows.Visibility.Collapsed

        End If
        ' Modes 4 and 5 hide fineness and the rate box. Mode 4 (tab 2) works by weight and hides
        ' count, while mode 5 (tab 3) works by count and hides weight, matching the divisors the
        ' unit-price handlers use for those tabs.
        If tab_index_noe = 4 Then

            panel = 3
            TabControl3.Content = group_vorod

            GroupFrame_ojrat.Visibility = windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = windows.Visibility.Collapsed

            group_ayar.Visibility = windows.Visibility.Collapsed
            group_darsad_sood.Visibility = windows.Visibility.Collapsed
            group_ang.Visibility = windows.Visibility.Collapsed
            mazaneh.Visibility = windows.Visibility.Collapsed
            group_tedad.Visibility = windows.Visibility.Collapsed

        End If

        If tab_index_noe = 5 Then

            panel = 3
            TabControl4.Content = group_vorod
            GroupFrame_ojrat.Visibility = windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = windows.Visibility.Collapsed
            group_ayar.Visibility = windows.Visibility.Collapsed
            group_darsad_sood.Visibility = windows.Visibility.Collapsed
            group_vazn.Visibility = windows.Visibility.Collapsed
            group_ang.Visibility = windows.Visibility.Collapsed
            mazaneh.Visibility = windows.Visibility.Collapsed
        End If


    End Sub

    ''' <summary>
    ''' Recomputes value as rate × weight × fineness / 750 plus the charge, which is flat when
    ''' noe_ojrat is true and per gram of raw weight otherwise. Example: rate 1,000,000, weight 10,
    ''' fineness 750 and per-gram charge 50,000 give 10,000,000 + 500,000 = 10,500,000. Skipped
    ''' while a grid row is being loaded.
    ''' </summary>
    Private Sub mazaneh_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs)
        If Grid_SelectedI_temChanged Then Exit Sub

        Try
            ' An empty or zero fineness is written back as 750, so the ratio becomes 1 rather than
            ' zero.
            If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then ayar.Text = "750"
            arzesh.Text = ((mazaneh.ril_tala_roz * (vazn.EditValue * ayar.EditValue / 750)) + (If(noe_ojrat, ojrat.EditValue, (vazn.EditValue * ojrat.EditValue))))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Recomputes value while the fineness edit is still pending, so it reads e.NewValue instead of
    ''' the editor. It acts only on tabs 0 and 1, and only once a rate of at least 1000 is set.
    ''' Example: weight 10, new fineness 900 and rate 1,000,000 give 10 × 900 / 750 = 12, then 12 ×
    ''' 1,000,000 = 12,000,000 plus the charge.
    ''' </summary>
    Private Sub ayar_EditValueChanging(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles ayar.EditValueChanging
        If Not box_name = "ayar" Then Exit Sub
        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If mazaneh.ril_tala_roz < 1000 Then Exit Sub

            If tab_index > 1 Then Exit Sub
            If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then ayar.Text = "750"
            ' The typed fineness is not in the editor yet; an empty or zero one counts as 750.
            Dim ayar_jadid As Double = num(Convert.ToString(e.NewValue))
            If ayar_jadid = 0 Then ayar_jadid = 750
            arzesh.Text = ((mazaneh.ril_tala_roz * (vazn.EditValue * ayar_jadid / 750)) + (If(noe_ojrat, ojrat.EditValue, (vazn.EditValue * ojrat.EditValue))))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' On tab 0 only, rebuilds the value from a charge being typed. Writing arzesh.EditValue does
    ''' not recompute the charge back, because arzesh_EditValueChanged exits unless box_name is
    ''' "arzesh".
    ''' </summary>
    Private Sub ojrat_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles ojrat.EditValueChanged
        If Not box_name = "ojrat" Then Exit Sub
        If Grid_SelectedI_temChanged Then Exit Sub
        Try


            Dim newojrat As Double
            If tab_index = 0 Then 'فقط اگر دریافت طلا و از بالا بود
                If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then ayar.Text = "750"
                ' Weight converted to 750 fineness: weight 10 at fineness 900 gives 12.
                Dim akharin_vazn_tala As Double = (vazn.EditValue / 750) * ayar.EditValue
                newojrat = Convert.ToDouble(e.NewValue)

                ' A per-gram charge here is multiplied by the raw weight, as save_delete stores
                ' it, and Int floors the result to whole units. Example: 50,000 × 10 =
                ' 500,000.
                If Not noe_ojrat Then newojrat = Int(Convert.ToDouble(e.NewValue) * vazn.EditValue)

                arzesh.EditValue = newojrat + (mazaneh.ril_tala_roz * akharin_vazn_tala)

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs when the value itself is typed and solves for whichever input each tab treats as the
    ''' unknown.
    ''' </summary>
    Private Sub arzesh_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles arzesh.EditValueChanged
        If Not box_name = "arzesh" Then Exit Sub
        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If tab_index = 0 Then 'فقط اگر دریافت طلا و از بالا بود
                If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then ayar.Text = "750"
                Dim akharin_vazn_tala As Double = (vazn.EditValue / 750) * ayar.EditValue

                If noe_ojrat Then
                    ' This is the inverse of the value formula. Whatever is left after the gold's
                    ' worth becomes the making charge, either flat or divided back per gram of
                    ' raw weight.
                    ojrat.EditValue = arzesh.EditValue - (mazaneh.ril_tala_roz * akharin_vazn_tala)
                Else
                    ' Example: value 10,500,000, rate 1,000,000 and weight 10 at fineness 750
                    ' leave 500,000, which is 50,000 per gram.
                    ojrat.EditValue = (arzesh.EditValue - (mazaneh.ril_tala_roz * akharin_vazn_tala)) / vazn.EditValue
                End If


            End If
            ' On tab 1 a positive value fixes the rate instead. Value 12,000,000 for weight 10 at
            ' fineness 900 gives 12,000,000 / 12 = 1,000,000.
            If (tab_index = 1) And (arzesh.EditValue > 0) Then

                If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then ayar.Text = "750"
                mazaneh.ril_tala_roz = arzesh.EditValue / ((vazn.EditValue * ayar.EditValue / 750))

            End If

            ' Tabs 2 and 3 turn value into a unit price: per unit of weight on tab 2 and per piece
            ' on tab 3. Example: 5,000,000 for weight 2 gives 2,500,000.
            If tab_index = 2 Then

                Dim aa As Double = vazn.EditValue
                fi.EditValue = (arzesh.EditValue / aa)

            End If
            If tab_index = 3 Then

                Dim aa As Double = tedad.EditValue
                fi.EditValue = (arzesh.EditValue / aa)

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Inverse of the unit-price branches of arzesh_EditValueChanged: the pending unit price times
    ''' weight (tab 2) or count (tab 3) becomes the value. The value handler then exits because
    ''' box_name is "fi".
    ''' </summary>
    Private Sub fi_EditValueChanging(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles fi.EditValueChanging

        If Not box_name = "fi" Then Exit Sub
        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If tab_index = 2 Then


                Dim aa As Double = vazn.EditValue
                Dim n As Double = Convert.ToDouble(e.NewValue)
                arzesh.EditValue = n * aa

            End If

            If tab_index = 3 Then


                Dim aa As Double = tedad.EditValue
                Dim n As Double = Convert.ToDouble(e.NewValue)
                arzesh.EditValue = n * aa

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' On tab 3 a pending count change multiplies the current unit price into the value. Example: 4
    ''' pieces at 250,000 give 1,000,000.
    ''' </summary>
    Private Sub tedad_EditValueChanging(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles tedad.EditValueChanging
        If Not box_name = "tedad" Then Exit Sub
        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If tab_index = 3 Then
                Dim n As Double = Convert.ToDouble(e.NewValue)
                arzesh.Text = (fi.EditValue * n).ToString


            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' A double-click on any column but name opens an edit dialog for that cell. On name, it
    ''' replaces this control's content with the stock-card view.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        ' The first double-click after _lookup_kala_PreviewMouseDown is set is consumed, and the
        ' flag is cleared so the next one proceeds.
        If _lookup_kala_PreviewMouseDown = True Then
            _lookup_kala_PreviewMouseDown = False
            Exit Sub
        End If
        Try

            If grid.CurrentColumn.FieldName <> "name" Then

                ' j keeps this form and the focused row handle for its namayesh_mojadad, which is
                ' attached to the dialog's okEvent. Editing is refused while sabt is checked.
                Dim j As New eslah_ok_closure
                j.form = Me

                ' ثبت فاکتور موقت
                If sabt.ischecked Then
                    payam_msgbox("برای اصلاح بایستی فاکتور را از ثبت خارج نماپید ")
                    Exit Sub
                End If
                ' ثبت فاکتور موقت

                If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, CType(grid.CurrentItem, DataRowView).Item("tarikh"), CType(grid.CurrentItem, DataRowView).Item("kod_sandoghdar")) = False Then
                    ' Permission is checked against the row's tarikh and kod_sandoghdar. On
                    ' refusal the edit check box is also unticked.
                    msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)

                    checbox_eslah.IsChecked = False
                    Exit Sub
                End If

                Dim tit As String = grid.CurrentColumn.FieldName
                Dim cap As Object = CType(grid.CurrentColumn, DevExpress.Xpf.Grid.GridColumn).Header

                Dim val1 As Object = grid.CurrentCellValue
                Dim id As Object = CType(grid.CurrentItem, DataRowView).Item("id")
                Dim name As Object = CType(grid.CurrentItem, DataRowView).Item("name")

                ' The dialog receives the row's name, the column's field name and header, the cell
                ' value and the row id. The focused row handle is saved before it opens.
                j.focused_row = CType(view, TableView).FocusedRowHandle
                Dim t As New eslah_kharid_frosh(name, tit, cap, val1, 1, id, 0)
                AddHandler t.okEvent, AddressOf j.namayesh_mojadad
                Exit Sub
            End If

        Catch ex As Exception

        End Try


        ' Reached on a name-column double-click, and also when the edit branch above throws, since
        ' its Catch is empty. The current content is kept in my_Content so namayesh_menu_asli can
        ' restore it. If the user lacks access to the stock-card form, nothing is swapped.
        my_Content = Me.Content
        Dim kh As New form_kart_anbar()
        If Not dasrasi_user.dasrasi_user_form_loaded(kh.Uid) Then Exit Sub
        AddHandler kh.image_exit.MouseDown, AddressOf exit_kart_anbar
        Me.Content = kh

    End Sub
    ''' <summary>
    ''' Clears Content before restoring the saved view, so the stock-card view is released first.
    ''' </summary>
    Private Sub namayesh_menu_asli()
        Me.Content = Nothing
        Me.Content = my_Content

    End Sub


    ''' <summary>
    ''' PreviewKeyDown tunnels, so Delete is seen here before the controls inside Group_grid handle
    ''' it. The delete runs only while del_record is enabled.
    ''' </summary>
    Private Sub group_grid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Group_grid.PreviewKeyDown
        If e.Key = Key.Delete And del_record.IsEnabled = True Then
            _delete()
        End If
    End Sub

End Class
