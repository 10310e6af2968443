' A modal dialog that asks for the unit price (ril) and quantity (tedad) of one item, identified
' by kodkala. The constructor fills the editors, hides one of them depending on noe, and then
' blocks in ShowDialog. While loading, it looks up the item name and, when no price was given, a
' default selling price. OK, Enter or Cancel copies the editor values into fi and meghdar (Cancel
' zeroes them), raises okEvent and closes. Unloaded then copies the values again, may save a
' fetched price to the item and raises okEvent a second time.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Ink
Imports DevExpress.Xpf.Editors.Settings

Public Class ghimat_form
    ''' <summary>
    ''' The setter also writes to the ril editor, so setting fi changes the value shown. The backing
    ''' field can lag behind the editor until a close path copies the editor back.
    ''' </summary>
    Public Property fi As Double
        Get
            Return _fi
        End Get
        Set(value As Double)
            _fi = value
            ril.EditValue = _fi
        End Set
    End Property
    ''' <summary>
    ''' The setter also writes to the tedad editor, in the same way as fi.
    ''' </summary>
    Public Property meghdar As Double
        Get
            Return _meghdar
        End Get
        Set(value As Double)
            _meghdar = value
            tedad.EditValue = _meghdar
        End Set
    End Property

    Private _fi As Double
    Private _meghdar As Double
    Public Property kodkala As String

    Private Sub ghimat_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            chek_fi.IsChecked = namayesh_fi
            label_name.Content = tak_Data(" select name from kala  where full_kod=N'" + Replace(kodkala, "'", "''") + "'")
            ' A quantity of 0 is shown as 1, so Enter on a price-only dialog can still accept.
            If tedad.EditValue = 0 Then tedad.EditValue = 1
            If tedad.Visibility = Windows.Visibility.Visible Then
                tedad.Focus()
                tedad.SelectAll()
            Else
                ril.Focus()
                ril.SelectAll()
            End If
            ' A price of 0 means none was supplied. not_fi marks that the shown price came from
            ' the database function, which lets Unloaded store it.
            If ril.EditValue = 0 Then
                not_fi = True
                Dim fi1 As Double = tak_Data(" select dbo.fi_vahed_frosh_new('" + Replace(kodkala, "'", "''") + "')")
                ril.EditValue = round_adad(fi1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub
    Private Sub ghimat_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        fi = ril.EditValue
        meghdar = tedad.EditValue
        ' The update runs only when the price was fetched in Loaded and the final editor value is
        ' positive, so any user change to the fetched price is what gets saved.
        If not_fi = True And fi > 0 Then
            If dasrasi_sabt_eslah_not_payam("قیمت گذاری فروش", tarikh_roz, id_user) Then
                sqlExecute("update kala set ril=N'" & fi & "' where full_kod = N'" & Replace(kodkala, "'", "''") & "'")
            End If
        End If
        ok_Event()
    End Sub
    Private not_fi As Boolean
    Private ReadOnly tedad_aval As Double
    Private ReadOnly fi_aval As Boolean
    Private ReadOnly _noe As Integer
    Sub New(ByVal kod_kala As String, tedad_kala As Double, ril_kala As Double, noe As Integer)
        InitializeComponent()
        meghdar = tedad_kala
        tedad_aval = tedad_kala
        fi = ril_kala
        fi_aval = ril_kala <> 0
        kodkala = kod_kala
        _noe = noe
        ' The stored namayesh_fi setting forces both editors to stay visible. Otherwise noe 1
        ' hides the price and noe 2 hides the quantity.
        If namayesh_fi Then _noe = 0
        If _noe = 1 Then
            lab_fi.Visibility = Visibility.Hidden
            ril.Visibility = Visibility.Hidden
        End If
        If _noe = 2 Then
            lab_tedad.Visibility = Visibility.Hidden
            tedad.Visibility = Visibility.Hidden
        End If
        ' ShowDialog blocks here, so the caller reads fi and meghdar after New returns. Handlers
        ' attached after that point never see okEvent.
        If kodkala > "" Then
            ShowDialog()
        Else
        End If
    End Sub

    Public Event okEvent()
    Sub ok_Event()
        RaiseEvent okEvent()
    End Sub

    Private Sub butt_cancel_Click(sender As Object, e As RoutedEventArgs) Handles butt_cancel.Click
        ' Zeroing here also zeroes the editors, so Unloaded reads 0 and skips the price update.
        fi = 0
        meghdar = 0
        ok_Event()

        Me.Close()
    End Sub

    Private Sub butt_ok_Click(sender As Object, e As RoutedEventArgs) Handles butt_ok.Click
        fi = ril.EditValue
        meghdar = tedad.EditValue
        ok_Event()
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handles the on-screen keypad. "C" clears the editor that last had focus, and any other
    ''' key is appended to it, replacing the whole text if something is selected.
    ''' </summary>
    Private Sub customToolTip_UserKeyPressed(sender As Object, e As mashin_h.KeyboardEventArgs) Handles customToolTip.UserKeyPressed
        Dim txt As DevExpress.Xpf.Editors.TextEdit

        If KeyboardId <> "" Then
            txt = Me.FindName(KeyboardId)

            If e.KeyboardKeyPressed = "C" Then
                txt.Text = ""
            Else
                If txt.SelectionLength > 0 Then
                    txt.Text = ""
                End If
                txt.Text = txt.Text & e.KeyboardKeyPressed
            End If
        End If
    End Sub
    Dim KeyboardId As String
    ''' <summary>
    ''' Remembers the Name of the focused editor. The keypad and the Enter handler both depend on
    ''' it.
    ''' </summary>
    Private Sub GetTextboxIdOnFocus_GotFocus(sender As Object, e As RoutedEventArgs) Handles tedad.GotFocus, ril.GotFocus
        KeyboardId = (TryCast(sender, DevExpress.Xpf.Editors.TextEdit)).Name
    End Sub

    Private Sub chek_fi_Click(sender As Object, e As RoutedEventArgs) Handles chek_fi.Click
        ' Writes the checkbox state to the ini file and uses the value read back.
        namayesh_fi = read_Write_IniFile("frosh", "namayesh_fi", chek_fi.IsChecked.ToString, True)
        If namayesh_fi Then
            lab_fi.Visibility = Windows.Visibility.Visible
            ril.Visibility = Windows.Visibility.Visible
        Else
            lab_fi.Visibility = Windows.Visibility.Hidden
            ril.Visibility = Windows.Visibility.Hidden

        End If
    End Sub

    Private Sub group_fi_tedad_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles group_fi_tedad.PreviewKeyDown
        ' When the price is hidden (noe 1), Enter accepts as soon as the quantity is positive.
        If e.Key = Key.Enter And _noe = 1 Then
            If tedad.EditValue > 0 Then
                fi = ril.EditValue
                meghdar = tedad.EditValue
                ok_Event()
                Me.Close()
                Exit Sub
            End If
        End If
        If e.Key = Key.Enter Then
            ' From quantity, Enter moves to price. From price, it accepts only when both values
            ' are positive.
            If KeyboardId = "tedad" Then
                ril.Focus()
            ElseIf KeyboardId = "ril" Then
                If ril.EditValue > 0 And tedad.EditValue > 0 Then
                    fi = ril.EditValue
                    meghdar = tedad.EditValue
                    ok_Event()
                    Me.Close()
                End If
            End If
        End If


    End Sub

    Private Sub popup_eslah_PreviewMouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles group_fi_tedad.PreviewMouseMove
        tedad.SelectionStart = 0
        ' The extra 3 characters make the selection span the whole text, so the next keypad key
        ' replaces it.
        tedad.SelectionLength = tedad.Text.Length + 3
        ril.SelectionStart = 0
        ril.SelectionLength = ril.Text.Length + 3
    End Sub


End Class
