' A WPF user control that links its labels and images to other forms and formats two numeric grid
' columns. It also saves the chosen print page layout as a code in the options table, prints the
' grid, and loads a factor picked in a selection dialog.
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports DevExpress.Xpf.Grid
Imports System.Windows
Imports System.Drawing.Color
Imports System.Windows.Input
Imports System.Windows.Media
Partial Public Class marjoei_moshtari
    Inherits System.Windows.Controls.UserControl

    Private Sub label_name_froshandeh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_name_froshandeh.MouseDown
        Dim frm As New ashkhas_sayer(comboashkhas.value_combo, comboashkhas.Text)
    End Sub
    Private Sub group_lookup_kala_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_lookup_kala.MouseDown
        ' The combo's typed text goes into both the message and the kala_new constructor; the
        ' combo then takes public_name_kala.
        Dim frm As New kala_new(" این کالا { " + combokala.Text + " } قبلا تعریف نشده است ", combokala.Text, "")
        combokala.Text = public_name_kala
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText

        If (e.Column.FieldName = "tedad" Or e.Column.FieldName = "vazn") AndAlso Not IsDBNull(e.Value) Then


            ' A NULL cell keeps the grid's own display text; CDbl throws on non-numeric text, so
            ' other values in these columns must convert to Double.
            e.DisplayText = format_number_ril(CDbl(e.Value))
        End If

    End Sub

    Private Sub printTool_PrintingSystem_PageSettingsChanged(sender As Object, e As EventArgs)

        ' x starts at 1, so an A4 page whose Landscape reads neither True nor False still stores
        ' 1.
        Dim x As Integer = 1
        Try

            ' Codes: A4 landscape 1, A4 portrait 2, any other paper landscape 3, portrait 4; e.g.
            ' Letter portrait takes the Else branch and gives 4.
            If CType(sender, PrintingSystemBase).PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4 Then
                If CType(sender, PrintingSystemBase).PageSettings.Landscape = True Then
                    x = 1
                End If
                If CType(sender, PrintingSystemBase).PageSettings.Landscape = False Then
                    x = 2
                End If
            Else
                If CType(sender, PrintingSystemBase).PageSettings.Landscape = True Then
                    x = 3
                End If
                If CType(sender, PrintingSystemBase).PageSettings.Landscape = False Then
                    x = 4
                End If
            End If
            ' Any exception, such as a sender that is not a PrintingSystemBase, is swallowed, so
            ' the stored code stays unchanged.
            sqlExecute("update options set noe_print='" & x & "'")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub image_print_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_print.MouseDown

        Dim AS_CHAP As New Class_chap
        ' Prints the grid contents, passing 1 as the second argument.
        AS_CHAP.chapfaktorkharid(grid, 1)

    End Sub

    Private Sub list_factor_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles list_factor.MouseDown

        ' Empty text becomes "0" so CInt below does not throw on it.
        If shomareh.Text = "" Then
            shomareh.Text = "0"
        End If
        Dim frm As New shomareh_kharid_frosh(5, CInt(shomareh.Text), tarikh_persianDatePicker.text)
        ' namayesh_faktor_entekhabi receives the selection, and ShowDialog blocks, so faktor_moshakhas runs only after
        ' the dialog has closed.
        AddHandler frm.entekhab_Event, AddressOf namayesh_faktor_entekhabi
        frm.ShowDialog()
        faktor_moshakhas()

    End Sub
End Class
