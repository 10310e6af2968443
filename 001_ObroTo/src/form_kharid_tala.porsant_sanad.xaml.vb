Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors
Imports sharik_sql
Imports DevExpress.Xpf.Grid.TreeList
Imports Intek.PcPosLibrary
Imports POS_PC

Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl


    Private Sub ashkhas_SelectedIndexChanged()
        If Not (CType(ashkhas.SelectedItem, CompoEdit).ValueMember Is Nothing) Then
            If CType(ashkhas.SelectedItem, CompoEdit).ValueMember <> 0 Then
                address.Text = String.Format("{0}", takdata_execute_table.taktable_datatable("select pro_address from person where person_id=" & CType(ashkhas.SelectedItem, CompoEdit).ValueMember)(0)("pro_address"))
            End If
            person_rowhandle_grid = GridControl.InvalidRowHandle
        End If
    End Sub
    Private Sub exit_porsant()
        Dim packet = New List(Of sanad.sanadRow)
        For kol = 0 To view.DataRowCount - 1
            view.ScrollIntoView(kol)
            grid.UpdateLayout()
            With grid.GetRowElementByRowHandle(kol)
                If (CType(CType(.GetCell("porsant"), LayoutControl).FindName("curr_porsant"), CurrencyEdit).Value > 0) Then
                    sharik_sqlClassDataContext.sanad.InsertOnSubmit(takdata_execute_table.sanad_newrow(DateSerial(18 / 21 * 100, 7, 3), 5, 24, 0, 0, 0, CType(CType(.GetCell("porsant"), LayoutControl).FindName("personel"), CustomComboBoxEdit).EditValue, CType(.GetCell("porsant"), LayoutControl).GetGroupItem("porsant"), CType(.GetCell("nameand_porsant"), LayoutControl).GetGroupItem("porsant"), kol, CType(CType(.GetCell("porsant"), LayoutControl).FindName("curr_porsant"), CurrencyEdit).Value, CType(.GetCell("bedehkar"), CurrencyEdit).Value, Date.Now, CType(.GetCell("name"), CustomComboBoxEdit).SelectedItem.name, 1))
                End If
            End With
        Next
        takdata_execute_table.Insert_sanad(sharik_sqlClassDataContext.sanad)
    End Sub

    Private Sub namayesh_menu_asli()
        Dim m As New menu_kharid_faktor
        m.ShowDialog()
    End Sub
    Private Sub fakor_entekhab()
        Dim y = grid.GetFocusedRowHandle
        Dim shomareh_adad As Integer
        If Not Integer.TryParse(shomareh.Text, shomareh_adad) Then Return
        Me.Dispatcher.BeginInvoke(CType(Sub()
                                            grid.ItemsSource = takdata_execute_table.databasetable(" select * from  dbo.kharid_faktor('" & shomareh_adad & "','" & tarikh_persianDatePicker.Text.Replace("'", "''") & "', 1)")
                                            view.MoveFocusedRow(y)
                                            grid.Focus()
                                        End Sub, System.Action))
    End Sub
    Private Sub combokala_ProcessNewValue() Handles combokala.ProcessNewValue
        With CType(combokala, LookUpEdit)
            Me.Dispatcher.BeginInvoke(CType(Sub()
                                                .ClosePopup()
                                            End Sub, System.Action))
            .IsPopupOpen = False

        End With

    End Sub
End Class
