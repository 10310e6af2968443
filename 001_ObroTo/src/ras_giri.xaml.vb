' Computes a date-weighted balance over installment rows. On load, the grid is filled with
' hesab_aghsati rows whose kod_kharidar is 0. mohasebeh then recalculates whenever the focused
' cell or row changes, a row is deleted, the percent changes, or Enter is pressed in the date box.
' The start flag keeps those handlers from calculating before Loaded has filled the grid and the
' date box. Results go to labels for the day and 30-day figures, a penalty or reward amount, and
' an average in text_rasi.
Imports System.Windows
Imports System.Windows.Input
Imports DevExpress.XtraPrinting
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Grid.LookUp
Imports System.ComponentModel
Imports DevExpress.Xpf.Editors

Public Class ras_giri
    ''' <summary>
    ''' The window shows itself modally from the constructor, so New returns only after it is
    ''' closed.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        Me.Uid = "گالری"
        Me.ShowDialog()

    End Sub
#Region "funxion"
    Private start As Boolean
    Private Sub ras_giri_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        grid1.ItemsSource = takdata_execute_table.databasetable("select * from hesab_aghsati where kod_kharidar=0")
        tarikh_mandeh_hesab.Text = tarikh_roz
        start = True
        mohasebeh()
    End Sub

    Private Sub ras_giri_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Takes the largest tarikh_sarresid as a common end date. It sums ril times each row's
    ''' date_dif to that date, and subtracts this sum from the reference date's date_dif times the
    ''' total ril. Example: rows of 100 and 300 with date_dif 10 and 0, and a reference of 20, give
    ''' 20*400-1000=7000. That shows as 7,000, and as 233 per 30. At 2 percent the penalty is about
    ''' 4.67, and text_rasi is 7000/400=17.5.
    ''' </summary>
    Private Sub mohasebeh()
        Try
            If start = False Then Exit Sub
            Dim class_taghvim As New Class_date
            Dim kol_ril As Double = 0
            Dim ril_kol_roz As Double = 0
            Dim ril_kol_ashkhas As Double = 0
            Dim tarikh_sarresid As String
            tarikh_sarresid = tarikh_roz
            Try
                For i = 0 To grid1.VisibleRowCount - 1
                    ' An invalid date stops the whole calculation and leaves the previous results
                    ' on screen.
                    If Not chek_tarikh(grid1.GetCellValue(i, "tarikh_sarresid")) Then payam_msgbox("تاریخ اشتباه است") : Exit Sub

                    If grid1.GetCellValue(i, "tarikh_sarresid") > tarikh_sarresid Then
                        tarikh_sarresid = grid1.GetCellValue(i, "tarikh_sarresid")
                    End If
                Next
            Catch
            End Try
            If tarikh_sarresid = "" Then tarikh_sarresid = tarikh_roz
            Dim mo As Integer
            Dim kol_ghest As Double = 0
            For i = 0 To grid1.VisibleRowCount - 1
                Try
                    mo = Convert.ToInt32(class_taghvim.date_dif(grid1.GetCellValue(i, "tarikh_sarresid").ToString(), tarikh_sarresid.ToString()))
                Catch ex As Exception
                    payam_msgbox("تاریخ اشتباه است")
                    Exit Sub
                End Try
                ril_kol_ashkhas = ril_kol_ashkhas + (mo * Convert.ToDouble(grid1.GetCellValue(i, "ril")))
                kol_ghest = kol_ghest + Convert.ToDouble(grid1.GetCellValue(i, "ril"))
            Next
            ril_kol_roz = Convert.ToInt32(class_taghvim.date_dif(tarikh_mandeh_hesab.Text, tarikh_sarresid.ToString())) * kol_ghest
            kol_ril = kol_ghest
            mandeh_pol_roz.Content = String.Format("{0:N0}", (ril_kol_roz - ril_kol_ashkhas))
            mandeh_pol_mah.Content = String.Format("{0:N0}", (ril_kol_roz - ril_kol_ashkhas) / 30)
            text_jarimeh.EditValue = ((ril_kol_roz - ril_kol_ashkhas) / 30) * (text_darsad.EditValue / 100)
            ' A positive amount is labelled as a penalty, and zero or a negative amount as a
            ' reward.
            If text_jarimeh.EditValue > 0 Then
                label_jarimeh_daramad.Content = "ریال جریمه  "
            Else
                label_jarimeh_daramad.Content = "ریال پاداش  "
            End If
            ' With no rows kol_ril is 0; Double division would show NaN or Infinity, so 0 is shown.
            If kol_ril = 0 Then
                text_rasi.EditValue = 0
            Else
                text_rasi.EditValue = (ril_kol_roz - ril_kol_ashkhas) / kol_ril
            End If
            Exit Sub
        Catch ex As Exception
        End Try

    End Sub
    Private Sub hazf_radif1_Click(sender As Object, e As RoutedEventArgs) Handles hazf_radif1.Click
        ' The handle check skips the delete when no valid row is focused, and the totals are
        ' recalculated right after.
        If grid1.IsValidRowHandle(view1.FocusedRowHandle) Then
            view1.DeleteRow(view1.FocusedRowHandle)
            mohasebeh()
        End If
    End Sub

    Private Sub grid1_CurrentColumnChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid1.CurrentColumnChanged
        Try
            mohasebeh()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub grid1_CurrentItemChanged(sender As Object, e As CurrentItemChangedEventArgs) Handles grid1.CurrentItemChanged
        mohasebeh()
    End Sub
    Private Sub text_darsad_EditValueChanged(sender As Object, e As EditValueChangedEventArgs) Handles text_darsad.EditValueChanged
        mohasebeh()
    End Sub


#End Region


    ''' <summary>
    ''' Checks only the month and day substrings as text, with the month at positions 6-7 and the
    ''' day at 9-10. Months past 12 fail, as do day 31 in months 07-12 and day 30 in month 12, so a
    ''' date ending in /12/30 returns False.
    ''' </summary>
    Public Function chek_tarikh(ByVal tarikh As String) As Boolean
        If tarikh = "" Then Return False
        If Mid(tarikh, 6, 2) > "12" Then Return False
        If Mid(tarikh, 6, 2) > "06" And Mid(tarikh, 9, 2) > "30" Then Return False
        If Mid(tarikh, 6, 2) > "11" And Mid(tarikh, 9, 2) > "29" Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Enter recalculates against the typed reference date and moves focus back to the grid.
    ''' </summary>
    Private Sub tarikh_mandeh_hesab_KeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles tarikh_mandeh_hesab.KeyDown
        If e.Key = Key.Enter Then
            mohasebeh()
            grid1.Focus()
        End If
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        Me.Close()
    End Sub
End Class
