' Handles mouse events on this control's widgets, building SQL text from current control values
' and running it through takdata_execute_table. Results are shown in a message box, written back
' to the ashkhas table, or bound to the grid. One handler opens a sod_factor window seeded with
' the current date and number, and another reuses sabt_Click.
Imports System.Windows.Controls
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Docking
Imports System.Windows.Input
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports DevExpress.XtraReports.UI
Imports System.Management
Imports System.IO.Ports

Partial Public Class amval_ghabz
    Inherits System.Windows.Controls.UserControl

    Private Sub mandeh_mojodi_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles mandeh_mojodi.MouseDown
        ' Each string argument has its single quotes doubled so the value stays inside its SQL
        ' literal; the scalar result comes back as a Double and is passed through format_ril
        ' before display.
        Dim ejra As Double = takdata_execute_table.tak_Data(" select dbo.darsad_frosh_rozaneh('" & Replace(combokala.value_combo, "'", "''") & "','" & Replace(Convert.ToString(combo_noe_anbar.SelectedValue), "'", "''") & "','" & Replace(Convert.ToString(sal_mali), "'", "''") & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "',   0, 1)")
        Dim mandeh_str As String = format_ril(ejra)
        payam_msgbox("مانده موجودی " & combokala.Text & " برابر است با  =  " & mandeh_str)
    End Sub


    Private Sub group_aks_kharidar_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_aks_kharidar.PreviewMouseDown
        Dim window As New sod_factor
        window.tarikh = tarikh_persianDatePicker.text
        window.shomareh = shomareh.Text
        window.Show()

    End Sub


    Private Sub label_payam_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_payam.MouseDown
        Try
            If label_payam.Content = "کلیک جهت تغییر مشتری عادی به مشتری ویژه " Then

                ' The check runs before the confirmation dialog, so a buyer whose text contains
                ' this word is never asked about and never updated.
                If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                    payam_msgbox("امکان تغییر برای مشتریان متفرقه  نمی باشد")
                    Exit Sub
                End If


                Dim Res = msgbox_eslah(" آیا مایلید این خریدار  از مشتریان عادی به مشتریان ویژه تغییر داده شود ؟    ", 4, "تغییر نوع خریدار")
                ' Only a dialog result of 6 runs the update, which sets noe to 1 on the row whose
                ' id matches the selected buyer.
                If Res = 6 Then takdata_execute_table.sqlExecute("update ashkhas set noe=1 where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")
            End If

        Catch ex As Exception
            payam_msgbox(ex.Message)

        End Try

    End Sub

    Private Sub grid_update()
        Try
            ' The number goes through num_Integer instead of quote-doubling, and rows are kept
            ' only where noe_ashkhas, with null treated as 0, equals 71.
            grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.frosh_faktor('" & StoredProcedures.num_Integer(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')   where  isnull(noe_ashkhas,0) =71 ")
        Catch ex As Exception
            payam_msgbox(ex.Message)

        End Try

    End Sub

    Private Sub ghofl_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles ghofl.MouseDown
        ' Unchecking first means sabt_Click runs with sabt already off; it is called with Nothing
        ' for both sender and event args.
        sabt.ischecked = False
        sabt_Click(Nothing, Nothing)
    End Sub

End Class
