' Reconfigures a gold sales form when its tab changes and keeps its value fields in step with each
' other. tab_control_SelectionChanging records the new tab in tab_index, resets or restores the
' item combo, colors the tabs and then calls tabcontrolha. tabcontrolha maps the tab and the
' list_box_noe choice to tab_index_noe, moves group_vorod into that tab and shows only the input
' groups it needs. The editor handlers then recompute arzesh, ojrat, fi or mazaneh.ril_tala_roz
' from one another. They share box_name, noe_ojrat and Grid_SelectedI_temChanged, which stops all
' recomputation while a grid row is being loaded.
Imports System.Windows
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.LayoutControl
Imports DevExpress.Xpf.Docking
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Bars
Imports System.Windows.Media
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.Editors
Imports System.Windows.Controls

Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

#Region "namayesh/ penhan kardan gorouh vazn"

    ''' <summary>
    ''' Runs before the tab switch completes, so tab_index is taken from e.NewSelectedIndex rather
    ''' than from the control. Any failure is swallowed and the switch still goes ahead.
    ''' </summary>
    Private Sub tab_control_SelectionChanging(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles tab_control.SelectionChanging

        Try
            tab_index = e.NewSelectedIndex
            ' Inputs are cleared only when the user switches tabs. When the switch comes from
            ' selecting a grid row, the loaded values are kept.
            If Grid_SelectedI_temChanged = False Then
                tedad.Text = ""
                vazn.Text = ""
                arzesh.Text = ""
                ayar.Text = ""
                fi.Text = ""
            End If

            Try
                Dim temp_text As String = ""
                Try
                    ' The current row's kala_name is captured before the combo source changes, so
                    ' the same item can be selected again by its text afterwards. A missing row
                    ' leaves temp_text empty.
                    If grid.VisibleRowCount > 0 Then
                        temp_text = CType(grid.CurrentItem, DataRowView)!kala_name.ToString
                    End If
                Catch ex As Exception

                End Try

                ' ojrat is zeroed for every tab after the first, because only tab 0 uses the
                ' making charge.
                If tab_index > 0 Then
                    ojrat.EditValue = 0
                End If
                If tab_index = 0 Then
                    mazaneh.mazanehok = False
                    ' Tab 0 lists items whose group has noe_tala 0, 1 or null, excluding names
                    ' that contain the text tab 1 requires. Tab 1 lists only items whose names
                    ' contain that text, so the two lists never overlap.
                    combokala.sql_data_String = "select  name,full_kod  as id FROM kala where groh_kala_id in (select  id from tafzil where isnull(noe_tala,0)  in (0,1) ) and not name like N'%آبشده%'"

                End If
                If tab_index = 1 Then
                    mazaneh.mazanehok = True
                    combokala.sql_data_String = "select  name,full_kod  as id FROM kala where  name like N'%آبشده%' "
                End If
                If tab_index = 2 Then
                    combokala.name_combo = "kala_sang"
                End If
                If tab_index = 3 Then
                    combokala.name_combo = "kala_sayer"
                End If

                ' Re-selecting by text only works if the captured name exists in the new source.
                ' Otherwise the combo ends up with no selection.
                If Grid_SelectedI_temChanged = False Then
                    combokala.SelectedIndex = -1
                Else
                    If temp_text > "" Then
                        combokala.Text = temp_text
                    Else
                        combokala.SelectedIndex = -1
                    End If
                End If
            Catch ex As Exception

            End Try
            ' The newly selected tab is drawn dark red and the one being left is drawn green.
            Dim b As New SolidColorBrush
            b.Color = Colors.DarkRed
            Dim y As New SolidColorBrush
            y.Color = Colors.Green
            DirectCast(e.NewSelectedItem, DXTabItem).Foreground = b

            ' The old item can be Nothing, for example on the first selection. The recolor has its
            ' own Try so that tabcontrolha is still reached.
            Try


                DirectCast(e.OldSelectedItem, DXTabItem).Foreground = y
            Catch ex As Exception

            End Try

            tabcontrolha(tab_index)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Every group is first made visible and then only the groups the mode does not use are
    ''' collapsed, so leftovers from the previous mode never remain hidden. Tab 0 maps to
    ''' tab_index_noe 0 or 1 and tab 1 maps to 2 or 3, depending on list_box_noe. Tab 2 maps to 4
    ''' and tab 3 maps to 5.
    ''' </summary>
    Private Sub tabcontrolha(ByVal index As Integer)
        group_tedad.Visibility = Windows.Visibility.Visible
        group_vazn.Visibility = Windows.Visibility.Visible
        group_ayar.Visibility = Windows.Visibility.Visible
        group_fi.Visibility = Windows.Visibility.Visible
        GroupFrame_ojrat.Visibility = Windows.Visibility.Visible
        group_ojrat_tala.Visibility = Windows.Visibility.Visible
        group_arzesh.Visibility = Windows.Visibility.Visible

        group_darsad_sood.Visibility = Windows.Visibility.Visible
        chekbox_tak_vahed.Visibility = Windows.Visibility.Visible
        group_ang.Visibility = Windows.Visibility.Visible
        mazaneh.Visibility = Windows.Visibility.Visible


        ' A WPF element can have only one parent. All four hosts are emptied before group_vorod is
        ' assigned to one of them.
        tabControl1.Content = Nothing
        tabControl2.Content = Nothing
        tabControl3.Content = Nothing
        tabControl4.Content = Nothing
        stack_noe.Visibility = Windows.Visibility.Collapsed
        If index = 0 Then
            stack_noe.Visibility = Windows.Visibility.Visible
            text_noe1.Text = "پرداخت طلا و (فروش اجرت)"
            text_noe2.Text = "  فروش طلا و (فروش اجرت)"
            ' If list_box_noe has no selection, neither branch runs and tab_index_noe keeps its
            ' previous value.
            If list_box_noe.SelectedIndex = 0 Then
                tab_index_noe = 0
            End If
            If list_box_noe.SelectedIndex = 1 Then
                tab_index_noe = 1
            End If

        End If

        If index = 1 Then
            stack_noe.Visibility = Windows.Visibility.Visible
            text_noe1.Text = "پرداخت طلای آبشده"
            text_noe2.Text = "فروش طلای آبشده"
            If list_box_noe.SelectedIndex = 0 Then
                tab_index_noe = 2
            End If
            If list_box_noe.SelectedIndex = 1 Then
                tab_index_noe = 3
            End If
        End If


        If index = 2 Then
            tab_index_noe = 4
        End If

        If index = 3 Then
            tab_index_noe = 5
        End If

        Dim tedad_index As Integer = 0
        ' Modes 0 and 1 share the same host and differ in which groups they hide. Mode 0 hides
        ' arzesh but keeps the gold making-charge group. Mode 1 keeps arzesh and hides the gold
        ' making-charge group.
        If tab_index_noe = 0 Then
            tedad_index = 0
            tabControl1.Content = group_vorod

            group_fi.Visibility = Windows.Visibility.Collapsed
            group_arzesh.Visibility = Windows.Visibility.Collapsed
            group_darsad_sood.Visibility = Windows.Visibility.Collapsed
            chekbox_tak_vahed.Visibility = Windows.Visibility.Collapsed
            group_ang.Visibility = Windows.Visibility.Collapsed
            group_ang.Visibility = Windows.Visibility.Collapsed

        End If
        If tab_index_noe = 1 Then
            tedad_index = 2
            tabControl1.Content = group_vorod
            group_fi.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = Windows.Visibility.Collapsed
            group_darsad_sood.Visibility = Windows.Visibility.Collapsed
            chekbox_tak_vahed.Visibility = Windows.Visibility.Collapsed
            group_ang.Visibility = Windows.Visibility.Collapsed
            group_ang.Visibility = Windows.Visibility.Collapsed
        End If

        ' Modes 2 and 3 both hide the making charge, fi and tedad. Mode 2 also hides arzesh.
        If tab_index_noe = 2 Then
            tedad_index = 0
            tabControl2.Content = group_vorod
            GroupFrame_ojrat.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = Windows.Visibility.Collapsed
            group_fi.Visibility = Windows.Visibility.Collapsed
            group_darsad_sood.Visibility = Windows.Visibility.Collapsed
            chekbox_tak_vahed.Visibility = Windows.Visibility.Collapsed
            group_tedad.Visibility = Windows.Visibility.Collapsed
            group_arzesh.Visibility = Windows.Visibility.Collapsed
        End If
        If tab_index_noe = 3 Then
            tedad_index = 2
            tabControl2.Content = group_vorod
            GroupFrame_ojrat.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = Windows.Visibility.Collapsed
            group_fi.Visibility = Windows.Visibility.Collapsed
            group_darsad_sood.Visibility = Windows.Visibility.Collapsed
            chekbox_tak_vahed.Visibility = Windows.Visibility.Collapsed
            group_tedad.Visibility = Windows.Visibility.Collapsed
        End If


        ' Modes 4 and 5 hide the making charge, ayar and mazaneh. Mode 4 hides tedad and mode 5
        ' hides vazn, matching the fi-times-weight and fi-times-count calculations used for tabs 2
        ' and 3.
        If tab_index_noe = 4 Then 'سنگ 
            tedad_index = 3
            tabControl3.Content = group_vorod
            GroupFrame_ojrat.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = Windows.Visibility.Collapsed
            group_ayar.Visibility = Windows.Visibility.Collapsed
            group_darsad_sood.Visibility = Windows.Visibility.Collapsed

            group_ang.Visibility = Windows.Visibility.Collapsed
            mazaneh.Visibility = Windows.Visibility.Collapsed
            group_tedad.Visibility = Windows.Visibility.Collapsed
        End If
        If tab_index_noe = 5 Then
            tedad_index = 3
            tabControl4.Content = group_vorod
            GroupFrame_ojrat.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = Windows.Visibility.Collapsed
            group_ayar.Visibility = Windows.Visibility.Collapsed
            group_darsad_sood.Visibility = Windows.Visibility.Collapsed
            group_vazn.Visibility = Windows.Visibility.Collapsed
            group_ang.Visibility = Windows.Visibility.Collapsed
            mazaneh.Visibility = Windows.Visibility.Collapsed
        End If

    End Sub

    ''' <summary>
    ''' Each click on the frame toggles noe_ojrat between the total charge and the per-gram charge.
    ''' The header text is updated to match.
    ''' </summary>
    Private Sub Group_ojrat_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GroupFrame_ojrat.MouseDown


        noe_ojrat = Not noe_ojrat

        If noe_ojrat = False Then
            GroupFrame_ojrat.Header = "اجرت گرمی به ریال"
        Else
            GroupFrame_ojrat.Header = "اجرت کل و ارزش سنگ ها"
        End If
        Try
            ' Switching to per-gram divides the row's stored ojrat_ril by its weight, for example
            ' 500,000 / 10 = 50,000. This happens only when the row's arzesh_roz_tala is positive.
            ' If there is no current row, the exception is swallowed and ojrat stays unchanged.
            If noe_ojrat = False And CType(grid.CurrentItem, DataRowView)!arzesh_roz_tala > 0 Then



                ojrat.EditValue = (CType(grid.CurrentItem, DataRowView)!ojrat_ril / CType(grid.CurrentItem, DataRowView)!vazn)

            Else
                ojrat.EditValue = CType(grid.CurrentItem, DataRowView)!ojrat_ril

            End If

        Catch ex As Exception

        End Try


    End Sub


#End Region


#Region "taghirat group ה tala"

    ''' <summary>
    ''' Recomputes arzesh only when ojrat is the box being edited. It does nothing while arzesh has
    ''' focus, which prevents a loop with arzesh_EditValueChanged, which in turn skips when ojrat
    ''' has focus.
    ''' </summary>
    Private Sub ojrat_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles ojrat.EditValueChanged
        If Not box_name = "ojrat" Then Exit Sub
        If arzesh.IsFocused Then Exit Sub
        If model > 0 Then
            Exit Sub
        End If
        If Grid_SelectedI_temChanged = True Then
            Exit Sub
        End If

        Try
            If tab_index = 0 Then

                ' An empty or zero ayar is replaced by 750, which makes dr equal to the weight.
                ' For example, weight 10 with ayar 900 gives dr = 10 / 750 * 900 = 12.
                If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then
                    ayar.Text = "750"
                End If
                Dim dr = CDbl(vazn.EditValue / 750 * ayar.EditValue)

                Dim yekro_tala As Double = Convert.ToDouble(e.NewValue)


                If noe_ojrat = False Then
                    ' In per-gram mode the charge is multiplied by the raw weight, as save_insert
                    ' stores it, and floored to a whole number. For example, 50,000 * 10 = 500,000.
                    ' With a daily rate of 2,000,000 the value is 500,000 + 2,000,000 * 12 = 24,500,000.
                    Dim kar As Double = Int(Convert.ToDouble(e.NewValue) * vazn.EditValue)
                    yekro_tala = CDbl(kar.ToString)
                End If

                ' In total mode the entered amount is added unchanged, so 500,000 plus 2,000,000 *
                ' 12 gives 24,500,000.
                arzesh.Text = (yekro_tala + mazaneh.ril_tala_roz * dr).ToString
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Has no ayar or tab guard and rebuilds arzesh on every change of mazaneh, unless a grid row
    ''' is being loaded.
    ''' </summary>
    Private Sub mazaneh_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs)
        If Grid_SelectedI_temChanged Then Exit Sub
        Try


            If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then
                ayar.Text = "750"
            End If
            ' The making charge is added as entered in total mode. In per-gram mode it is
            ' multiplied by the raw weight, as in ojrat_EditValueChanged and save_insert.
            arzesh.Text = CStr(mazaneh.ril_tala_roz * (vazn.EditValue * ayar.EditValue / 750) + (If(noe_ojrat = True, ojrat.EditValue, vazn.EditValue * ojrat.EditValue)))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fires before ayar takes its new value, so e.NewValue is used instead of ayar.EditValue. It
    ''' is skipped when the daily rate is below 1000 or on tabs 2 and 3. With weight 10, new ayar
    ''' 900, rate 2,000,000 and a per-gram charge of 50,000, it gives 24,000,000 + 500,000.
    ''' </summary>
    Private Sub ayar_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles ayar.EditValueChanging
        If Not box_name = "ayar" Then Exit Sub
        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If mazaneh.ril_tala_roz < 1000 Then Exit Sub
            If tab_index > 1 Then
                Exit Sub
            End If
            If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then
                ayar.Text = "750"
            End If
            arzesh.Text = CStr(mazaneh.ril_tala_roz * (vazn.EditValue * Convert.ToDouble(e.NewValue) / 750) + (If(noe_ojrat = True, ojrat.EditValue, vazn.EditValue * ojrat.EditValue)))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works backwards from an entered arzesh. Which value is solved depends on tab_index.
    ''' </summary>
    Private Sub arzesh_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles arzesh.EditValueChanged
        If Not box_name = "arzesh" Then Exit Sub
        If ojrat.IsFocused Then Exit Sub


        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If tab_index = 0 Then

                If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then
                    ayar.Text = "750"
                End If
                Dim dr = CDbl(vazn.EditValue / 750 * ayar.EditValue)
                ' This is the inverse of ojrat_EditValueChanged. For example, value 24,500,000,
                ' rate 2,000,000, dr 12 and weight 10 give 500,000 in total mode, or 500,000 / 10
                ' = 50,000 per gram of raw weight in per-gram mode.
                If noe_ojrat = True Then
                    ojrat.EditValue = arzesh.EditValue - mazaneh.ril_tala_roz * dr
                Else
                    ojrat.EditValue = (arzesh.EditValue - mazaneh.ril_tala_roz * dr) / vazn.EditValue
                End If
            End If

            If tab_index = 1 And arzesh.EditValue > 0 Then
                If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then
                    ayar.Text = "750"
                End If
                ' On tab 1 the daily rate itself is solved. For example, 24,000,000 / (10 * 900 /
                ' 750) = 2,000,000.
                mazaneh.ril_tala_roz = arzesh.EditValue / (vazn.EditValue * ayar.EditValue / 750)
            End If

            ' On tabs 2 and 3, fi is arzesh divided by weight or by count. For example, 12,000,000
            ' / 4 = 3,000,000.
            If tab_index = 2 Then
                Dim vaz As Double = CType(vazn.EditValue, Double)
                fi.EditValue = arzesh.EditValue / vaz
            End If


            If tab_index = 3 Then

                Dim tedad_sang = CType(tedad.EditValue, Double)
                fi.EditValue = arzesh.EditValue / tedad_sang
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Inverse of the tab 2 and tab 3 branches of arzesh_EditValueChanged. It uses e.NewValue
    ''' because fi has not yet been updated, so 3,000,000 * 4 gives 12,000,000.
    ''' </summary>
    Private Sub fi_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles fi.EditValueChanging
        If Not box_name = "fi" Then Exit Sub
        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If tab_index = 2 Then
                Dim vaz As Double = CType(vazn.EditValue, Double)
                Dim fee As Double = Convert.ToDouble(e.NewValue)
                arzesh.Text = (fee * vaz).ToString
            End If

            If tab_index = 3 Then

                Dim tedad_sang = CType(tedad.EditValue, Double)
                Dim fes As Double = Convert.ToDouble(e.NewValue)
                arzesh.Text = (fes * tedad_sang).ToString
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Entering the weight box sets box_name. For tabs 0 and 1 the weight is filled from
    ''' dbo.vazn_kala, given the selected item code and tedad. Single quotes in the code are doubled
    ''' so they stay inside the SQL literal.
    ''' </summary>
    Private Sub vazn_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles vazn.GotFocus
        box_name = "vazn"
        ' When model is positive the weight is not looked up. Whatever was typed or loaded is
        ' kept.
        If model > 0 Then Exit Sub
        Try
            If tab_index < 2 Then
                Dim tedad = Convert.ToDouble(Me.tedad.EditValue)
                Me.vazn.Text = takdata_execute_table.tak_Data(" select dbo.vazn_kala('" & Replace(combokala.value_combo, "'", "''") & "','" & tedad & "')")
            End If

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Applies only to tab 3, where arzesh becomes fi times the new count. It skips while start is
    ''' set or when the new text is "0".
    ''' </summary>
    Private Sub tedad_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles tedad.EditValueChanging
        If Not box_name = "tedad" Then Exit Sub
        If start = True Or e.NewValue = "0" Then Exit Sub
        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If tab_index = 3 Then
                Dim tedad_sang = Convert.ToDouble(e.NewValue)
                arzesh.EditValue = fi.EditValue * tedad_sang
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only raises the flag. It takes no event arguments and has no Handles clause, so it is called
    ''' directly.
    ''' </summary>
    Private Sub lookup_kala_PreviewMouseDown()
        _lookup_kala_PreviewMouseDown = True
    End Sub



#End Region

End Class
