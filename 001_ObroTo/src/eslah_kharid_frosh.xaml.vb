Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Public Class eslah_kharid_frosh


    ''' <summary>
    ''' Selects the table and branch in save_insert: 1 and 3 update kharid, 2 and 4 update frosh, 5
    ''' pardakht, 8 daryaft, 6 sard_gharardad, 7 sard_in_out; any other value reaches the closing
    ''' message box.
    ''' </summary>
    Private ReadOnly _noe As Integer
    Private ReadOnly _id As Object
    ''' <summary>
    ''' Starting value of the edited field. save_insert compares it with the editor text to skip
    ''' unchanged edits, and Loaded assigns it to combo1 as the initial selection.
    ''' </summary>
    Private ReadOnly ril_aval As Object
    ''' <summary>
    ''' Column being edited. Several branches concatenate it straight into the SQL text, so it must
    ''' be a real column name of the target table.
    ''' </summary>
    Private ReadOnly _name_fild As String
    ''' <summary>
    ''' Picks the editor: 0 shows the numeric ril box, 30 shows combo1, and any other value shows
    ''' text_box.
    ''' </summary>
    Private ReadOnly _noe_type As Integer
    ''' <summary>
    ''' Raised by cancel, OK and Enter, and also from the Unloaded handler, so a subscriber can
    ''' receive it more than once for one dialog.
    ''' </summary>
    Public Event okEvent()
    ''' <summary>
    ''' Errors here are swallowed so focus problems never block the dialog. ril gets focus first and
    ''' is then overridden for type 1 (text_box) or type 30 (combo1).
    ''' </summary>
    Private Sub ghimat_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        Try
            ril.Focus()
            ril.SelectAll()
            If _noe_type = 1 Then
                text_box.Focus()
                text_box.SelectAll()
            End If
            If _noe_type = 30 Then
                If _noe = 7 Then
                    ' The combo's list query depends on the field. For any other field name under
                    ' _noe 7, sql_data_String keeps whatever it already held.
                    If _name_fild = "name_kala" Then combo1.sql_data_String = "SELECT name,full_kod as id  FROM kala"
                    If _name_fild = "noe_box" Then combo1.sql_data_String = "SELECT name_salon as name,convert(int,id) as id  FROM sard_salon"
                End If
                combo1.Focus()
                combo1.value_combo = ril_aval
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ghimat_Unloaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Unloaded
        ok_Event()
    End Sub
    ''' <summary>
    ''' Stores the arguments, shows only the editor that matches noe_type, then opens the window
    ''' modally. Because ShowDialog runs inside New, the constructor returns only after the dialog
    ''' closes and any save has finished.
    ''' </summary>
    Sub New(ByVal name_kala As String, ByVal name_fild As String, ByVal name_Header As String, ByVal ril_fild As Object, ByVal noe As Integer, ByVal id As Double, ByVal noe_type As Integer)
        InitializeComponent()
        Try
            ' The Double id is kept as Object and later concatenated into every where id='...'
            ' clause.
            _id = id
            _noe = noe

            _name_fild = name_fild
            label_name_fild.Content = name_Header
            label_name_kala.Content = name_kala
            _noe_type = noe_type

            If noe_type = 0 Then
                text_box.Visibility = Windows.Visibility.Collapsed
                ril.Visibility = Windows.Visibility.Visible
                Try
                    ' Chooses integer or three-decimal display. For 12.0 both roundings give 12,
                    ' so the mask is n0; for 12.25 they give 12 and 12.25, so it is n3. If the
                    ' conversion fails, the mask is left as it was.
                    If Math.Round(ril_fild) = Math.Round(ril_fild, 3) Then
                        ril.Mask = "n0"
                    Else
                        ril.Mask = "n3"
                    End If

                Catch ex As Exception

                End Try

                ril.Text = ril_fild
                ril_aval = ril_fild
            ElseIf noe_type = 30 Then

                text_box.Visibility = Windows.Visibility.Collapsed
                ril.Visibility = Windows.Visibility.Collapsed
                combo1.Visibility = Windows.Visibility.Visible
                ril_aval = ril_fild
            Else
                ril.Visibility = Windows.Visibility.Collapsed
                text_box.Visibility = Windows.Visibility.Visible
                text_box.Text = ril_fild
                ril_aval = ril_fild
            End If
            ' The dialog opens only for a non-empty field name; otherwise the window is configured
            ' but never shown.
            If name_fild > "" Then
                Me.ShowDialog()
            Else

            End If
        Catch ex As Exception
            ' Any failure during setup is reported, and ShowDialog is skipped if the failure
            ' happened before it.
            payam_msgbox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Public so code outside the window can trigger the same notification.
    ''' </summary>
    Public Sub ok_Event()
        RaiseEvent okEvent()
    End Sub
    ''' <summary>
    ''' Cancel notifies subscribers too, but never calls save_insert.
    ''' </summary>
    Private Sub butt_cancel_Click(sender As Object, e As RoutedEventArgs) Handles butt_cancel.Click
        ok_Event()
        Me.Close()
    End Sub
    ''' <summary>
    ''' The save runs before the event, so subscribers that reload data see the updated row.
    ''' </summary>
    Private Sub butt_ok_Click(sender As Object, e As RoutedEventArgs) Handles butt_ok.Click
        save_insert()
        ok_Event()
        Me.Close()
    End Sub

    'for trace customtooltip
    Private KeyboardId As String
    Private Const VK_TAB As Byte = 9

    ''' <summary>
    ''' Handles on-screen key presses for the editor named in KeyboardId. "C" clears the text, a
    ''' selection is replaced, and any other key is appended.
    ''' </summary>
    Private Sub customToolTip_UserKeyPressed(sender As Object, e As mashin_h.KeyboardEventArgs) Handles customToolTip.UserKeyPressed
        If KeyboardId <> "" Then
            Dim b As DevExpress.Xpf.Editors.TextEdit = Me.FindName(KeyboardId)
            If e.KeyboardKeyPressed = "C" Then
                b.Text = ""
                Return
            End If
            If b.SelectionLength > 0 Then b.Text = ""
            b.Text += e.KeyboardKeyPressed
        End If
    End Sub
    Private Sub ril_KeyDown(sender As Object, e As Input.KeyEventArgs) Handles ril.KeyDown
        ' Typing a decimal point switches to three-decimal display and appends ".0" so the editor
        ' shows a fractional part.
        If e.Key = Key.Decimal Or e.Key = Key.OemPeriod Then
            ril.Mask = "n3"
            ril.Text += ".0"
        End If
    End Sub
    ''' <summary>
    ''' Only ril records its name, so on-screen keys always target ril.
    ''' </summary>
    Private Sub GetTextboxIdOnFocus_GotFocus(sender As Object, e As RoutedEventArgs) Handles ril.GotFocus
        KeyboardId = (TryCast(sender, DevExpress.Xpf.Editors.TextEdit)).Name
    End Sub

    ''' <summary>
    ''' Enter anywhere in the group does the same as the OK button.
    ''' </summary>
    Private Sub group_fi_tedad_KeyDown(sender As Object, e As Input.KeyEventArgs) Handles group_fi_tedad.PreviewKeyDown
        If e.Key = Key.Enter Then
            save_insert()
            ok_Event()
            Me.Close()
        End If
    End Sub
    Private Sub popup_eslah_PreviewMouseMove(sender As Object, e As Input.MouseEventArgs) Handles group_fi_tedad.PreviewMouseMove
        ril.SelectionStart = 0
        ril.SelectionLength = ril.Text.Length + 3
    End Sub
    ''' <summary>
    ''' Writes the edited value back to the database. Nothing is written when a type 0 value is
    ''' unchanged (unless _noe is 7) or a type 1 text is unchanged. Type 30, and type 0 under _noe
    ''' 7, always save.
    ''' </summary>
    Private Sub save_insert()
        If _noe_type = 0 And ril_aval.ToString = ril.Text And Not _noe = 7 Then
        ElseIf _noe_type = 1 And ril_aval.ToString = text_box.Text Then
            Return
        Else
            'kharid
            If (_noe = 1) Then
                ' The stored arzesh_roz_tala decides between the price-based formulas (positive)
                ' and simple proportional scaling. In _noe 1 each update returns, and an unmatched
                ' field falls through to the closing message box.
                Dim b As String = tak_Data("select arzesh_roz_tala from kharid where id='" & _id & "'")
                If b > 0 Then
                    If _name_fild = "tedad" Then sqlExecute("update kharid set " + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                    ' SQL Server evaluates every SET expression with the row's old values. With
                    ' arzesh_kol 1000, ojrat_ril 200, vazn 10 and new vazn 15, this gives 80*15 +
                    ' 20*15 = 1500 for arzesh_kol and 300 for ojrat_ril, and standard_vazn is
                    ' scaled by 1.5.
                    If _name_fild = "vazn" Then sqlExecute("update kharid set arzesh_kol=(((arzesh_kol-ojrat_ril)/vazn)*@v)+((ojrat_ril/vazn) * @v)  " & " , ojrat_ril = ((ojrat_ril/vazn) * @v) ,standard_vazn= standard_vazn/vazn*@v, vazn=@v  where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                    ' Swaps the old ojrat_ril out of the total: 1000 - 200 + 250 = 1050.
                    If _name_fild = "ojrat_ril" Then sqlExecute("update kharid set arzesh_kol=arzesh_kol-ojrat_ril + @v, ojrat_ril = @v  where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                    ' Removes the old standard_vazn*ojrat_darsad_tala*arzesh_roz_tala part and
                    ' adds the same product with the new value.
                    If _name_fild = "ojrat_darsad_tala" Then sqlExecute("update kharid set arzesh_kol=arzesh_kol-(standard_vazn*ojrat_darsad_tala*arzesh_roz_tala)+(standard_vazn* @v *arzesh_roz_tala), ojrat_darsad_tala = @v  where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                    ' Recomputes standard_vazn as vazn*@v/750 (vazn 10 and @v 750 give 10). The
                    ' old standard_vazn*(1+ojrat_darsad_tala) share is replaced by the new one,
                    ' both priced at arzesh_roz_tala.
                    If _name_fild = "ayar_tala" Then sqlExecute("update kharid set arzesh_kol=arzesh_kol-((standard_vazn+(ojrat_darsad_tala*standard_vazn)) *arzesh_roz_tala )+  " & _
                                                                "(((vazn*@v)/750+(ojrat_darsad_tala*(vazn*@v)/750)) *arzesh_roz_tala )" & _
                                                                " ,standard_vazn=(vazn*@v)/750,ayar_tala=@v  where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                    ' A positive ojrat_ril absorbs the difference: total 1000, ojrat 200, new
                    ' total 900 gives ojrat 100. When both ojrat columns are zero, arzesh_roz_tala
                    ' is recomputed as @v/standard_vazn.
                    If _name_fild = "arzesh_kol" Then sqlExecute("update kharid set ojrat_ril=case when ojrat_ril>0 then  ojrat_ril-(arzesh_kol-@v)  else 0 end,arzesh_roz_tala= case when ojrat_ril=0 AND ojrat_darsad_tala=0 then  " & _
                                                                 "@v/standard_vazn   else arzesh_roz_tala end  ,arzesh_kol=@v  where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                    'xaridhae 
                Else
                    ' When vazn is 0, arzesh_kol scales with the count: 600 for 3 becomes 1000 for
                    ' 5. When vazn is positive, only tedad changes.
                    If _name_fild = "tedad" Then sqlExecute("update kharid set arzesh_kol=case when vazn>0 then  arzesh_kol else @v*  (arzesh_kol/ " & _name_fild & " ) end," + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                    ' Scales arzesh_kol by new/old vazn.
                    If _name_fild = "vazn" Then sqlExecute("update kharid set arzesh_kol= @v*  (arzesh_kol/ " & _name_fild & " )," + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                    If _name_fild = "arzesh_kol" Then sqlExecute("update kharid set " + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                End If
            End If

            ' Same formulas as _noe 1 on frosh. Every matched update is followed by
            ' ghimat_tamam_shodeh_update, while an unmatched field returns silently instead of
            ' showing the message.
            If (_noe = 2) Then
                'frosh
                Dim b As String = tak_Data("select arzesh_roz_tala from frosh where id='" & _id & "'")
                If b > 0 Then
                    If _name_fild = "tedad" Then
                        sqlExecute("update frosh set " + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    ElseIf _name_fild = "vazn" Then
                        sqlExecute("update frosh set arzesh_kol=(((arzesh_kol-ojrat_ril)/vazn)*@v)+((ojrat_ril/vazn) * @v)  " & " , ojrat_ril = ((ojrat_ril/vazn) * @v) ,standard_vazn= standard_vazn/vazn*@v, vazn=@v  where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    ElseIf _name_fild = "ojrat_ril" Then
                        sqlExecute("update frosh set arzesh_kol=arzesh_kol-ojrat_ril + @v, ojrat_ril = @v  where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    ElseIf _name_fild = "ojrat_darsad_tala" Then
                        sqlExecute("update frosh set arzesh_kol=arzesh_kol-(standard_vazn*ojrat_darsad_tala*arzesh_roz_tala)+(standard_vazn* @v *arzesh_roz_tala), ojrat_darsad_tala = @v  where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    ElseIf _name_fild = "ayar_tala" Then
                        sqlExecute("update frosh set arzesh_kol=arzesh_kol-((standard_vazn+(ojrat_darsad_tala*standard_vazn)) *arzesh_roz_tala )+  " & _
                                   "(((vazn*@v)/750+(ojrat_darsad_tala*(vazn*@v)/750)) *arzesh_roz_tala )" & _
                                   " ,standard_vazn=(vazn*@v)/750,ayar_tala=@v  where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    ElseIf _name_fild = "arzesh_kol" Then
                        sqlExecute("update frosh set ojrat_ril=case when ojrat_ril>0 then  ojrat_ril-(arzesh_kol-@v)  else 0 end,arzesh_roz_tala= case when ojrat_ril=0 AND ojrat_darsad_tala=0 then  " & _
                                   "@v/standard_vazn   else arzesh_roz_tala end  ,arzesh_kol=@v  where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    Else
                        Return
                    End If
                    ' Runs the stored procedure for this row after the price-based update.
                    sqlExecute("ghimat_tamam_shodeh_update " & _id)
                Else
                    If _name_fild = "tedad" Then
                        sqlExecute("update frosh set arzesh_kol=case when vazn>0 then  arzesh_kol else @v*  (arzesh_kol/ " & _name_fild & " ) end," + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    ElseIf _name_fild = "vazn" Then
                        sqlExecute("update frosh set arzesh_kol= @v*  (arzesh_kol/ " & _name_fild & " )," + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    ElseIf _name_fild = "arzesh_kol" Then
                        sqlExecute("update frosh set " + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    Else
                        Return
                    End If

                    ' The proportional branch also runs the procedure, but only after one of its
                    ' three fields was updated.
                    sqlExecute("ghimat_tamam_shodeh_update " & _id)
                End If
            Else
                'cons kharid
                If (_noe = 3) Then
                    ' sahm_digaran, with NULL read as 0, is kept out of the per-unit scaling. For
                    ' total 1100, share 100, tedad 4 and new tedad 6, the result is 250*6 + 100 =
                    ' 1600.
                    If _name_fild = "tedad" Then sqlExecute("update kharid set arzesh_kol= @v*  ((arzesh_kol-isnull(sahm_digaran,0))/tedad )+isnull(sahm_digaran,0)," + "tedad = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                    ' fi_kharid is not stored; only arzesh_kol becomes tedad*@v plus the share.
                    If _name_fild = "fi_kharid" Then sqlExecute("update kharid set arzesh_kol= " + "(tedad * @v)+isnull(sahm_digaran,0) where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                    ' The entered total excludes the share, so the share is added back.
                    If _name_fild = "arzesh_kol" Then sqlExecute("update kharid set arzesh_kol = @v+isnull(sahm_digaran,0)  where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                    If _name_fild = "arzesh_roz_tala" Then sqlExecute("update kharid set arzesh_roz_tala = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                End If

                'cons frosh
                If (_noe = 4) Then
                    ' Same idea as _noe 3 on frosh, without sahm_digaran, followed by
                    ' ghimat_tamam_shodeh_update.
                    If _name_fild = "tedad" Then
                        sqlExecute("update frosh set arzesh_kol= @v*  (arzesh_kol/tedad ),tedad = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    ElseIf _name_fild = "fi_frosh" Then
                        sqlExecute("update frosh set arzesh_kol= " & "tedad * @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    ElseIf _name_fild = "arzesh_kol" Then
                        sqlExecute("update frosh set arzesh_kol = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    Else
                        ' arzesh_roz_tala is written, but the method returns before the stored
                        ' procedure runs.
                        If _name_fild = "arzesh_roz_tala" Then sqlExecute("update frosh set arzesh_roz_tala = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                        Return
                    End If
                    sqlExecute("ghimat_tamam_shodeh_update " & _id)

                ElseIf (_noe = 5) Then
                    ' Numeric editors send ril.EditValue as a parameter. Text editors embed
                    ' text_box.Text as a literal with single quotes doubled so the literal stays
                    ' intact.
                    If _noe_type = 0 Then
                        sqlExecute("update pardakht  set " + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    Else
                        sqlExecute("update pardakht  set " + _name_fild & " = '" & Replace(text_box.Text, "'", "''") & "' where id='" & _id & "'")

                    End If
                ElseIf (_noe = 8) Then
                    If _noe_type = 0 Then
                        sqlExecute("update daryaft  set " + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    Else
                        sqlExecute("update daryaft  set " + _name_fild & " = '" & Replace(text_box.Text, "'", "''") & "' where id='" & _id & "'")

                    End If
                ElseIf (_noe = 6) Then
                    If _noe_type = 0 Then
                        sqlExecute("update sard_gharardad  set " + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue))
                    Else
                        sqlExecute("update sard_gharardad  set " + _name_fild & " = '" & Replace(text_box.Text, "'", "''") & "' where id='" & _id & "'")
                    End If

                Else
                    ' Type 0 always returns after its update, as does the text branch, so only an
                    ' unmatched type 30 field goes on to the message.
                    If (_noe = 7) Then
                        If _noe_type = 0 Then
                            ' Both weight fields write the vazn column and differ only in the
                            ' in_out flag: 1 for vazn_vared, 0 for vazn_sader.
                            If _name_fild = "vazn_vared" Then
                                sqlExecute("update sard_in_out  set vazn = @v,in_out=1 where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return
                            ElseIf _name_fild = "vazn_sader" Then
                                sqlExecute("update sard_in_out  set vazn = @v,in_out=0 where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return

                            Else
                                sqlExecute("update sard_in_out  set " + _name_fild & " = @v where id='" & _id & "'", New SqlClient.SqlParameter("@v", ril.EditValue)) : Return

                            End If


                        ElseIf _noe_type = 30 Then


                            If _name_fild = "name_kala" Then
                                ' The combo's id for name_kala comes from kala.full_kod (see
                                ' Loaded) and is stored in kod_kala.
                                sqlExecute("update sard_in_out  set kod_kala = '" + combo1.value_combo & "' where id='" & _id & "'") : Return
                            End If
                            If _name_fild = "noe_box" Then
                                sqlExecute("update sard_in_out  set " + _name_fild & " = '" & combo1.value_combo & "' where id='" & _id & "'") : Return
                            End If
                        Else
                            sqlExecute("update sard_in_out  set " + _name_fild & " = '" & Replace(text_box.Text, "'", "''") & "' where id='" & _id & "'") : Return

                        End If
                    End If
                    ' Reached for an unmatched field under _noe 1, 3 or 7 (type 30), and for any
                    ' _noe outside the handled values.
                    payam_msgbox("امکان اصلاح برای این فیلد وجود ندارد . میتوانید رکورد را حذف کنید و مجددا رکورد صحیح را وارد کنید")
                End If
            End If
        End If
    End Sub
End Class
