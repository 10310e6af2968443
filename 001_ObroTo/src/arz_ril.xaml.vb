' Keeps two outside amount editors (`textbox_asli`, `textbox_kol`) in step with this control's
' converted editors (`text_arz`, `text_arz_kol`), using the rate in `text_nerkh`: converted =
' amount / rate, and amount = converted × rate. The flags `chang_arz`, `chang_ril` and
' `chang_nerkh` stop the change handlers from feeding back into each other. Before a handler
' writes a value, it sets the flag that the handler raised by that write consumes and clears. A
' grid row can also supply the rate.
Imports System.Windows.Controls.Primitives
Imports DevExpress.Xpf.Grid
Imports System.Windows.Input

Public Class arz_ril
    Public Property textbox_asli As DevExpress.Xpf.Editors.TextEdit
    Public Property textbox_kol As DevExpress.Xpf.Editors.TextEdit
    Public Property grid As GridControl
    ''' <summary>
    ''' Default rate used until a grid row or the `nerkh_arz` setter replaces it.
    ''' </summary>
    Private _nerkh_arz As Double = 100000
    Public Property nerkh_arz() As Double
        Get
            Return _nerkh_arz
        End Get
        Set(ByVal value As Double)
            _nerkh_arz = value
            ' Once the handlers are wired, this write raises `handles_nerkh_arz`, which recomputes
            ' both converted amounts.
            text_nerkh.EditValue = _nerkh_arz
        End Set
    End Property
    Private _exit_arz As Boolean
    Public Property exit_arz() As Boolean
        Get
            Return _exit_arz
        End Get
        Set(ByVal value As Boolean)
            _exit_arz = value
            ' The popup's open state simply follows this property.
            popup1.IsOpen = value
        End Set
    End Property
    Private Sub arz_ril_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' The handlers are attached only when `noe_faaliat` is 9; otherwise the editors never
        ' sync.
        If noe_faaliat <> 9 Then Exit Sub
        AddHandler grid.SelectedItemChanged, AddressOf Handles_grid
        AddHandler textbox_asli.EditValueChanged, AddressOf handles_asli
        AddHandler textbox_kol.EditValueChanged, AddressOf handles_kol
        AddHandler text_nerkh.EditValueChanged, AddressOf handles_nerkh_arz
        AddHandler text_arz.EditValueChanged, AddressOf handles_text_arz
        AddHandler text_arz_kol.EditValueChanged, AddressOf handles_arz_kol
        text_nerkh.EditValue = _nerkh_arz
    End Sub
    Private Sub format_number()
        ' Whole values get no decimals, others get three. For example, 250000 / 100000 = 2.5
        ' rounds to 2, which differs from 2.5, so the mask is N3. 300000 / 100000 = 3 gives N0.
        If Math.Round(text_arz.EditValue) = Math.Round(text_arz.EditValue, 3) Then
            text_arz.Mask = "N0"
        Else
            text_arz.Mask = "N3"
        End If
        If Math.Round(text_arz_kol.EditValue) = Math.Round(text_arz_kol.EditValue, 3) Then
            text_arz_kol.Mask = "N0"
        Else
            text_arz_kol.Mask = "N3"
        End If
    End Sub
    Private Sub text_arz_kol_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles text_arz_kol.PreviewKeyDown
        If e.Key = Key.Return Or e.Key = Key.Escape Then
            textbox_kol.Focus()
        End If
    End Sub
    Private Sub Handles_grid()
        Try
            ' The rate comes from the current row's `arzesh_roz_tala` column. Any failure, such as
            ' no current row, leaves the previous rate in place silently.
            _nerkh_arz = StoredProcedures.num(CStr(CType(grid.CurrentItem, DataRowView).Item("arzesh_roz_tala")))
            text_nerkh.EditValue = _nerkh_arz
            text_arz_kol.EditValue = textbox_kol.EditValue / text_nerkh.EditValue
            format_number()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Each flag marks a write whose change event must be ignored once, by the handler that event
    ''' reaches.
    ''' </summary>
    Dim chang_arz, chang_ril, chang_nerkh As Boolean
    Private Sub handles_asli()
        If chang_arz Then
            chang_arz = False
        Else
            ' The write to `text_arz` below reaches `handles_text_arz`, which sees this flag,
            ' clears it, and so does not write back into `textbox_asli`.
            chang_ril = True
            Try
                text_arz.EditValue = textbox_asli.EditValue / text_nerkh.EditValue
                format_number()
            Catch ex As Exception
                text_arz.EditValue = 0
            End Try
        End If
    End Sub
    Private Sub handles_kol()
        If chang_arz Then
            chang_arz = False
        Else
            chang_ril = True
            Try
                text_arz_kol.EditValue = textbox_kol.EditValue / text_nerkh.EditValue
                format_number()
            Catch ex As Exception
                text_arz_kol.EditValue = 0
            End Try
        End If
    End Sub
    Private Sub handles_nerkh_arz()
        ' The flag is set again before each write, because each raised handler clears it after
        ' skipping.
        chang_nerkh = True
        text_arz.EditValue = textbox_asli.EditValue / text_nerkh.EditValue
        chang_nerkh = True
        text_arz_kol.EditValue = textbox_kol.EditValue / text_nerkh.EditValue
        chang_nerkh = False
        _nerkh_arz = text_nerkh.EditValue
        format_number()
    End Sub
    Private Sub handles_text_arz()
        If chang_nerkh Then
            chang_nerkh = False
        Else
            If chang_ril Then
                chang_ril = False
            Else
                ' This makes `handles_asli` skip the write-back caused by updating `textbox_asli`.
                ' `chang_ril` does the same for `handles_arz_kol` on the next write.
                chang_arz = True
                textbox_asli.EditValue = text_arz.EditValue * text_nerkh.EditValue
                chang_ril = True
                text_arz_kol.EditValue = textbox_kol.EditValue / text_nerkh.EditValue
                chang_ril = False
            End If
        End If
    End Sub
    Private Sub handles_arz_kol()
        If chang_nerkh Then
            chang_nerkh = False
        Else
            If chang_ril Then
                chang_ril = False
            Else
                chang_arz = True
                ' `chang_arz` makes `handles_kol` ignore this write instead of dividing it back
                ' into `text_arz_kol`.
                textbox_kol.EditValue = text_arz_kol.EditValue * text_nerkh.EditValue
                text_arz.EditValue = textbox_asli.EditValue / text_nerkh.EditValue
            End If
        End If
    End Sub

End Class
