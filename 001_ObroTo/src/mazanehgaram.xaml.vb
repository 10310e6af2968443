Imports System.Windows
Imports System.Windows.Input

Public Class mazanehgaram
    ''' <summary>
    ''' Starts True, so the editor shows the converted figure until the group is clicked. The setter
    ''' relabels the group and refreshes the editor through chang_mazaneh.
    ''' </summary>
    Private _mazanehok As Boolean = True
    Public Property mazanehok As Boolean
        Get
            Return _mazanehok
        End Get
        Set(value As Boolean)
            _mazanehok = value
            chang_mazaneh()

        End Set
    End Property
    ''' <summary>
    ''' Selects which pair of stored values the other members read and write. Set it before
    ''' ril_tala_roz, because that setter branches on it at the moment of assignment.
    ''' </summary>
    Private _noe_kharid As Boolean
    Public Property noe_kharid As Boolean
        Get
            Return _noe_kharid
        End Get
        Set(value As Boolean)
            _noe_kharid = value
        End Set
    End Property
    Private _ril_tala_roz As Double
    Public Property ril_tala_roz As Double
        Get
            Return _ril_tala_roz
        End Get
        Set(value As Double)
            ' Stores the raw figure and derives the converted one as value × 4.608 / 750 × 705. It
            ' then shows whichever form mazanehok selects. For 750 the converted value is 750 ×
            ' 4.608 / 750 × 705 = 3248.64.
            _ril_tala_roz = value
            If noe_kharid Then
                mazaneh_tala = _ril_tala_roz * 4.608 / 750 * 705
                arzesh_roz_tala_kharid = _ril_tala_roz
                If mazanehok Then

                    text_mazaneh_garam.EditValue = mazaneh_tala
                Else


                    text_mazaneh_garam.EditValue = arzesh_roz_tala_kharid
                End If

            Else
                mazaneh_tala_frosh = _ril_tala_roz * 4.608 / 750 * 705
                arzesh_roz_tala = _ril_tala_roz
                If mazanehok Then

                    text_mazaneh_garam.EditValue = mazaneh_tala_frosh
                Else


                    text_mazaneh_garam.EditValue = arzesh_roz_tala
                End If

            End If
        End Set
    End Property
    ''' <summary>
    ''' When the editor shows the converted form, this reverses the setter's formula, e.g. 3248.64 /
    ''' 705 × 750 / 4.608 = 750. It then writes both stored values for the current noe_kharid
    ''' branch. It assigns the backing field rather than the property, so the editor is not set
    ''' again from inside its own change handler.
    ''' </summary>
    Private Sub mazaneh_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles text_mazaneh_garam.EditValueChanged

        If mazanehok Then

            _ril_tala_roz = ((text_mazaneh_garam.EditValue / 705) * 750) / 4.608
        Else


            _ril_tala_roz = text_mazaneh_garam.EditValue
        End If
        If noe_kharid Then
            mazaneh_tala = _ril_tala_roz * 4.608 / 750 * 705
            arzesh_roz_tala_kharid = _ril_tala_roz
        Else
            mazaneh_tala_frosh = _ril_tala_roz * 4.608 / 750 * 705
            arzesh_roz_tala = _ril_tala_roz
        End If

    End Sub

    ''' <summary>
    ''' Fills the editor from the stored values once the control loads, choosing the value by the
    ''' same two flags as chang_mazaneh.
    ''' </summary>
    Private Sub mazanehgaram_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If noe_kharid Then
            If mazanehok Then

                text_mazaneh_garam.EditValue = mazaneh_tala
            Else

                text_mazaneh_garam.EditValue = arzesh_roz_tala_kharid
            End If
        Else
            If mazanehok Then

                text_mazaneh_garam.EditValue = mazaneh_tala_frosh
            Else

                text_mazaneh_garam.EditValue = arzesh_roz_tala
            End If
        End If
    End Sub

    Private Sub group_mazaneh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_mazaneh.MouseDown
        ' The mazanehok setter already refreshes the header and editor, and the call below runs
        ' that same refresh once more.
        mazanehok = Not mazanehok


        chang_mazaneh()
    End Sub
    ''' <summary>
    ''' Switches the group header between its two labels and puts the matching stored value in the
    ''' editor, so the label and the shown number stay paired.
    ''' </summary>
    Private Sub chang_mazaneh()

        If Not mazanehok Then

            group_mazaneh.Header = "ارزش هر گرم"
        Else

            group_mazaneh.Header = "مظنه"
        End If
        If noe_kharid Then
            If mazanehok Then

                text_mazaneh_garam.EditValue = mazaneh_tala
            Else

                text_mazaneh_garam.EditValue = arzesh_roz_tala_kharid
            End If

        Else
            If mazanehok Then

                text_mazaneh_garam.EditValue = mazaneh_tala_frosh
            Else

                text_mazaneh_garam.EditValue = arzesh_roz_tala
            End If
        End If
    End Sub

    Private Sub text_mazaneh_garam_GotFocus(sender As Object, e As RoutedEventArgs) Handles text_mazaneh_garam.GotFocus
        ' Only an editor that reads zero is refilled, so a nonzero figure already in the editor is
        ' kept when it gains focus.
        If text_mazaneh_garam.EditValue = 0 Then

            If noe_kharid Then
                If mazanehok Then

                    text_mazaneh_garam.EditValue = mazaneh_tala
                Else

                    text_mazaneh_garam.EditValue = arzesh_roz_tala_kharid
                End If

            Else
                If mazanehok Then

                    text_mazaneh_garam.EditValue = mazaneh_tala_frosh
                Else

                    text_mazaneh_garam.EditValue = arzesh_roz_tala
                End If
            End If

        End If
    End Sub

End Class
