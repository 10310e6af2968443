' Runs as a modal dialog that links one frosh row, chosen by id and grid row, either to an ashkhas
' entry or to the fixed id-0 choice, and sets its rial amount. The constructor stores its
' arguments, prefills the amount, and calls ShowDialog, so it returns only after the window
' closes. Loaded fills the combo and selects the current entry by name. Closing through the exit
' image, Escape, or Enter in the combo runs save_insert, which writes to the database and mirrors
' the values into the caller's grid.
Imports DevExpress.Xpf.Grid
Imports System.Windows

Public Class frosh_to_ashkhas




    ''' <summary>
    ''' These fields are set only in the constructor, before ShowDialog, because Loaded and
    ''' save_insert read them.
    ''' </summary>
    Private ReadOnly _id As Integer
    Private ReadOnly _rilasli, _ril_ekhtesasi As Double
    Private ReadOnly _kod_ekhtesasi As String
    Private ReadOnly _sabt As Boolean
    Private ReadOnly _grid_frosh As GridControl
    Private ReadOnly _row As Integer
    Sub New(id As Integer, rilasli As Double, ril_ekhtesasi As Double, kod_ekhtesasi As String, sabt As Boolean, grid_frosh As GridControl, row As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "فروش"
        _id = id
        _rilasli = num(rilasli.ToString)
        _ril_ekhtesasi = num(ril_ekhtesasi.ToString)
        _kod_ekhtesasi = null_text(kod_ekhtesasi)
        _sabt = sabt
        _grid_frosh = grid_frosh
        _row = row
        ril.EditValue = _rilasli
        ' A nonzero ril_ekhtesasi takes precedence over rilasli; for example, 0 and 200 prefill
        ' 200.
        If _ril_ekhtesasi <> 0 Then
            ril.EditValue = _ril_ekhtesasi
        End If

        ' When sabt is true, the selector takes no mouse input and save_insert does nothing, so
        ' the dialog only displays values.
        stack_ashkhas.IsHitTestVisible = Not sabt
        ShowDialog()
    End Sub

    ''' <summary>
    ''' Virtual-key code for Tab, passed to keybd_event.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9


    Private Sub image_exit_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        save_insert()
        Close()
    End Sub

    Private Sub frosh_to_ashkhas_KeyDown(sender As Object, e As Windows.Input.KeyEventArgs) Handles Me.KeyDown
        If e.Key = Input.Key.Escape Then
            save_insert()
            Close()
        End If
    End Sub
    Private Sub save_insert()

        If Not _sabt Then
            Try

                ' If the id-0 choice is kept and no amount was assigned before, nothing is
                ' written.
                If comboashkhas.value_combo.ToString = "0" And _ril_ekhtesasi = 0 Then
                    Exit Sub
                End If
                ' Switching to id 0 clears the amount to 0 before it is written.
                If comboashkhas.value_combo.ToString = "0" Then ril.EditValue = 0
                Dim ril_meghdar As Double = num(ril.EditValue.ToString())
                ' InvariantCulture keeps a period as the decimal separator in the SQL text
                ' whatever the UI culture is, so 1500.5 stays 1500.5.
                tak_Data("update frosh set javaher_ril=" + ril_meghdar.ToString(System.Globalization.CultureInfo.InvariantCulture) + " ,kod_bed_bes_va_raygan='" + Replace(comboashkhas.value_combo.ToString(), "'", "''") + "' where id=" & _id)
                ' Updating the caller's grid cells shows the change without reloading it.
                _grid_frosh.SetCellValue(_row, "kod_bes", comboashkhas.value_combo)
                _grid_frosh.SetCellValue(_row, "javaher_ril", ril.EditValue.ToString())
            Catch ex As Exception
                payam_msgbox("ذخیره انجام نشد: " & ex.Message)
            End Try

        End If
    End Sub

    Private Sub frosh_to_ashkhas_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
        ' A fixed row with id 0 is placed before the ashkhas rows.
        comboashkhas.sql_data_String = "SELECT 'درآمدها' as name ,0 as id union all " + "select name,id FROM ashkhas "

        ' This string comparison is true for any non-empty code.
        If _kod_ekhtesasi > "" Then
            comboashkhas.Text = tak_Data("SELECT TOP 1 name FROM ashkhas where id='" & Replace(_kod_ekhtesasi, "'", "''") & "'")
        Else
            comboashkhas.Text = "درآمدها"
        End If
        ril.Focus()
    End Sub

    Private Sub grid_1_PreviewKeyDown(sender As Object, e As Windows.Input.KeyEventArgs) Handles grid_1.PreviewKeyDown
        If e.Key = Input.Key.Enter Then
            ' Sends a Tab press (flag 0) and release (flag 2), so Enter moves focus to the next
            ' field.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub comboashkhas_PreviewKeyDown(sender As Object, e As Windows.Input.KeyEventArgs) Handles comboashkhas.PreviewKeyDown
        If e.Key = Input.Key.Enter Then
            save_insert()
            Close()
        End If
    End Sub
End Class
