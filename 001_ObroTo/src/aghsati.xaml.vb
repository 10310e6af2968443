' Shows one person's account statement next to a list of instalments, and turns both into
' day-weighted totals and a percentage-based amount that can be posted as an accounting entry. The
' grid rows come from dbo.sorat_hesab_tarikh_vagheei and the grid1 rows from hesab_aghsati, both
' filtered by _kod_ashkhas; every edit, deletion or focus change calls mohasebeh to refresh the
' labels. The start flag keeps mohasebeh idle until aghsati_Loaded has filled both grids.
' Instalments are stored by deleting the person's noe_ghest = 0 rows and inserting grid1's rows
' again, through button_save or, if nothing was saved since the last change, when the control
' unloads.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Imports System.Data

Public Class aghsati

    ''' <summary>
    ''' Window that hosts this control; the constructor hands it Me, and closing it is how Escape
    ''' and image_exit close the form.
    ''' </summary>
    Private ReadOnly ww As Win_Nemoneh = New Win_Nemoneh
    Private ReadOnly _kod_ashkhas As String
    Private start As Boolean
    ''' <summary>
    ''' Set only by button_save_Click and cleared by mohasebeh and view1 cell edits, so an unload
    ''' after any later change stores the instalments again.
    ''' </summary>
    Private save_ok As Boolean


    ''' <summary>
    ''' One handler serves both images and tells them apart by the source element's Name; refresh
    ''' reloads only the statement grid, not the instalments.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown, image_refresh.MouseDown
        If CType(e.Source, Image).Name.ToString = "image_exit" Then
            ww.Close()
        End If
        If CType(e.Source, Image).Name.ToString = "image_refresh" Then

            Me.grid.ItemsSource = takdata_execute_table.databasetable(
                "select * from dbo.sorat_hesab_tarikh_vagheei('" & sql_matn(Me._kod_ashkhas) & "'," & noe_hesabdari & ")   where bedehi_ril+talab_ril>0 ")
            mohasebeh()
        End If
    End Sub


    Public Sub New(kod_ashkhas As String)
        MyBase.new()
        InitializeComponent()
        Me.Uid = "صورتحساب اشخاص"
        Me._kod_ashkhas = kod_ashkhas
        ww.user_control = Me


    End Sub


    Private Sub aghsati_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded


        ' Only statement rows with a debit or a credit above zero are shown, so empty rows add
        ' nothing to the totals.
        Me.grid.ItemsSource = takdata_execute_table.databasetable(
            "select * from dbo.sorat_hesab_tarikh_vagheei('" & sql_matn(Me._kod_ashkhas) & "'," & noe_hesabdari &
            ")  where bedehi_ril+talab_ril>0 ")
        Me.name_kharidar.Content =
            takdata_execute_table.tak_Data("select name from ashkhas where id='" & sql_matn(Me._kod_ashkhas) & "'")

        ' Zero or null instalment amounts are purged before loading, because save_data never
        ' writes them back.
        takdata_execute_table.sqlExecute("delete  hesab_aghsati  where kod_kharidar='" & sql_matn(Me._kod_ashkhas) &
                                         "' and isnull(ril,0)=0")
        Me.grid1.ItemsSource =
            takdata_execute_table.databasetable("select * from hesab_aghsati where kod_kharidar='" & sql_matn(Me._kod_ashkhas) &
                                                "' and isnull(noe_ghest,0) =0")
        ' Set after both grids are filled, so grid events raised while ItemsSource is assigned
        ' reach mohasebeh and return without computing.
        start = True


        mohasebeh()
    End Sub


    Private Sub aghsati_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then ww.Close()
    End Sub


    Private Sub aghsati_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        ' A save that already happened with no later change needs no second write on unload.
        If save_ok Then Return
        takdata_execute_table.sqlExecute("delete  hesab_aghsati  where kod_kharidar='" & sql_matn(Me._kod_ashkhas) &
                                         "'  and isnull(noe_ghest,0) =0 ")
        save_data()
    End Sub


    Private Sub hazf_radif_Click(sender As Object, e As RoutedEventArgs) Handles hazf_radif.Click
        If Me.grid.IsValidRowHandle(Me.view.FocusedRowHandle) Then
            Me.view.DeleteRow(Me.view.FocusedRowHandle)
            mohasebeh()
        End If
    End Sub


    Private Sub hazf_ta_in_radif_Click(sender As Object, e As RoutedEventArgs) Handles hazf_ta_in_radif.Click
        Try
            Dim s As String
            Dim i As Integer
            ' The focused row's radif marks the stop point: all rows above it are deleted and the
            ' row itself stays.
            s = CType(Me.grid.CurrentItem, DataRowView).Item("radif").ToString
            ' Each pass deletes row 0, so the next row moves up to index 0; the bound is read
            ' once, so the loop cannot run past the starting row count.
            For i = 0 To grid.VisibleRowCount - 1
                view.MoveFocusedRow(0)

                grid.SelectItem(view.FocusedRowHandle)
                If CType(grid.GetCellValue(0, "radif"), Object).ToString = s Then Exit For
                view.DeleteRow(0)
            Next

            mohasebeh()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mohasebeh()
        Try
            ' Cleared before the start check, so any recalculation, even one skipped during
            ' loading, marks the data as unsaved.
            save_ok = False
            If start = False Then Return
            Dim dat As New Class_date
            Dim mablagh As Double
            Dim talab_kharidar As Double
            Dim ril As Double
            Dim tarikh_akhar As String
            tarikh_akhar = tarikh_roz
            Dim i As Integer
            Try
                ' Finds the latest due date by string comparison, starting from tarikh_roz, which
                ' gives calendar order only for zero-padded dates of one format; an invalid date
                ' shows a message and leaves all labels unchanged.
                For i = 0 To grid1.VisibleRowCount - 1
                    If Not chek_tarikh(grid1.GetCellValue(i, "tarikh_sarresid")) Then
                        payam_msgbox("تاریخ اشتباه است")
                        Return
                    End If
                    If grid1.GetCellValue(i, "tarikh_sarresid") > tarikh_akhar Then _
                        tarikh_akhar = grid1.GetCellValue(i, "tarikh_sarresid")
                Next
            Catch ex As Exception
            End Try
            If tarikh_akhar = "" Then tarikh_akhar = tarikh_roz
            ' For each statement row, rooz is the date_dif result between the row date and
            ' tarikh_akhar, used to weight debits into talab_kharidar and credits into ril, while
            ' mablagh keeps the running balance of debits minus credits.
            For i = 0 To grid.VisibleRowCount - 1


                Dim rooz As Int32
                Try
                    rooz = Convert.ToInt32(dat.date_dif(CType(grid.GetCellValue(i, "tarikh"), Object).ToString, tarikh_akhar.ToString))
                Catch ex As Exception
                    payam_msgbox("تاریخ اشتباه است")
                    Return
                End Try
                If Convert.ToDouble(grid.GetCellValue(i, "bedehi_ril")) > 0 Then talab_kharidar += rooz * Convert.ToDouble(grid.GetCellValue(i, "bedehi_ril"))
                If Convert.ToDouble(grid.GetCellValue(i, "talab_ril")) > 0 Then ril += rooz * Convert.ToDouble(grid.GetCellValue(i, "talab_ril"))
                mablagh = mablagh + Convert.ToDouble(grid.GetCellValue(i, "bedehi_ril")) - Convert.ToDouble(grid.GetCellValue(i, "talab_ril"))
            Next
            Dim mablagh_ghest As Double
            Dim rooz1 As Int32
            For i = 0 To grid1.VisibleRowCount - 1
                Try

                    rooz1 = Convert.ToInt32(dat.date_dif(CType(grid1.GetCellValue(i, "tarikh_sarresid"), Object).ToString,
                                         tarikh_akhar.ToString))
                Catch ex As Exception
                    payam_msgbox("تاریخ اشتباه است")
                    Return
                End Try
                ' Instalments are weighted like credits against the same reference date; their
                ' plain sum gives mablagh_ghest.
                ril += rooz1 * Convert.ToDouble(grid1.GetCellValue(i, "ril"))
                mablagh_ghest += Convert.ToDouble(grid1.GetCellValue(i, "ril"))
            Next

            Me.mandeh_hesab.Content = String.Format("{0:N0}", mablagh)
            Me.jam_ghest.Content = String.Format("{0:N0}", mablagh_ghest)
            mandeh_ghest_bandi_nashodeh.Content = String.Format("{0:N0}", mablagh - mablagh_ghest)
            pol_ma.Content = String.Format("{0:N0}", talab_kharidar)
            pol_kharidar.Content = String.Format("{0:N0}", ril)
            mandeh_pol_roz.Content = String.Format("{0:N0}", talab_kharidar - ril)
            ' Example: a 1,000,000 debit weighted by 60 gives 60,000,000 and a 1,000,000
            ' instalment weighted by 30 gives 30,000,000, so the difference is 30,000,000, shown
            ' per 30 days as 1,000,000; at text_darsad 2 the amount is 20,000.
            mandeh_pol_mah.Content = String.Format("{0:N0}", (talab_kharidar - ril) / 30)
            text_jarimeh.EditValue = ((talab_kharidar - ril) / 30) * (text_darsad.EditValue / 100)

            If text_jarimeh.EditValue > 0 Then
                label_jarimeh_daramad.Content = "ریال اختلاف نسیه  "
            Else
                label_jarimeh_daramad.Content = "ریال پاداش  "
            End If


            ' Ratio of the weighted difference to the balance; a zero balance gives a Double
            ' infinity or NaN, not an exception.
            text_rasi.EditValue = (talab_kharidar - ril) / mablagh
        Catch ex As Exception
        End Try
    End Sub

    Private Sub hazf_ta_in_radif2_Click(sender As Object, e As RoutedEventArgs) Handles hazf_ta_in_radif2.Click
        Try
            Dim s As String
            Dim i As Integer
            ' Same deletion from the top as hazf_ta_in_radif_Click, but grid1 rows are matched by
            ' id.
            s = CType(Me.grid1.CurrentItem, DataRowView).Item("id").ToString
            For i = 0 To grid1.VisibleRowCount - 1
                view1.MoveFocusedRow(0)
                grid1.SelectItem(view1.FocusedRowHandle)
                If CType(grid1.GetCellValue(0, "id"), Object).ToString = s Then Exit For
                view1.DeleteRow(0)
            Next
            mohasebeh()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub hazf_radif1_Click(sender As Object, e As RoutedEventArgs) Handles hazf_radif1.Click
        If Me.grid1.IsValidRowHandle(Me.view1.FocusedRowHandle) Then
            Me.view1.DeleteRow(Me.view1.FocusedRowHandle)
            mohasebeh()
        End If
    End Sub

    Private Sub buttn_manzor_to_hesab_Click(sender As Object, e As RoutedEventArgs) Handles buttn_manzor_to_hesab.Click

        ' A positive amount and a negative amount call the procedure with a different first
        ' argument and with the two party codes swapped; the negative amount is passed as a
        ' positive value, and zero posts nothing.
        If text_jarimeh.EditValue > 0 Then
            takdata_execute_table.sqlExecute(" exec dbo.enteghal_bank_va_sandogh 2, 0,'239600','" & tarikh_roz & "','" &
                                             sql_matn(_kod_ashkhas) & "','" & 0 & "','" & "26" & "','" &
                                             Convert.ToDouble(text_jarimeh.EditValue) & "','" &
                                             "بابت اختلاف نسیه یا نقد از " & sql_matn(name_kharidar.Content) & "','" & id_user.ToString &
                                             "'")
            payam_msgbox(
                "سند حسابداری صادر شد - اصل سند  میتوانید را در فرم سایر دریافتها و پرداخت ها و جابجائی  حسابها  مشاهده کنید  ")
        End If
        If text_jarimeh.EditValue < 0 Then

            takdata_execute_table.sqlExecute(" exec dbo.enteghal_bank_va_sandogh  1, 0 ,'500239','" & tarikh_roz & "','" &
                                             "26" & "','" & 0 & "','" & sql_matn(_kod_ashkhas) & "','" &
                                             Convert.ToDouble(text_jarimeh.EditValue) * -1 & "','" &
                                             "بابت اختلاف نسیه یا نقد به  " & sql_matn(name_kharidar.Content) & "','" &
                                             id_user.ToString &
                                             "'")
            payam_msgbox(
                "سند حسابداری صادر شد - اصل سند  میتوانید را در فرم سایر دریافتها و پرداخت ها و جابجائی  حسابها  مشاهده کنید  ")
        End If
    End Sub


    Private Sub grid_CurrentColumnChanged(sender As Object, e As CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        mohasebeh()
    End Sub

    Private Sub grid_CurrentItemChanged(sender As Object, e As CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        mohasebeh()
    End Sub

    Private Sub grid1_CurrentColumnChanged(sender As Object, e As CurrentColumnChangedEventArgs) Handles grid1.CurrentColumnChanged
        Try
            mohasebeh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub grid1_CurrentItemChanged(sender As Object, e As CurrentItemChangedEventArgs) Handles grid1.CurrentItemChanged
        mohasebeh()
    End Sub

    Private Sub view1_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view1.CellValueChanged
        save_ok = False
    End Sub


    ''' <summary>
    ''' Uses e.NewValue because during EditValueChanging the editor still holds the old percentage;
    ''' the label texts are read back from their N0 format.
    ''' </summary>
    Private Sub text_darsad_EditValueChanging(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles text_darsad.EditValueChanging
        Try
            text_jarimeh.EditValue = ((Convert.ToDouble(pol_ma.Content) - Convert.ToDouble(pol_kharidar.Content)) / 30) *
                                     (e.NewValue / 100)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Deleting first makes the save a full replace, so rows removed from grid1 also leave the
    ''' table.
    ''' </summary>
    Private Sub button_save_Click(sender As Object, e As RoutedEventArgs) Handles button_save.Click
        takdata_execute_table.sqlExecute("delete  hesab_aghsati  where kod_kharidar='" & sql_matn(Me._kod_ashkhas) &
                                         "'  and isnull(noe_ghest,0) =0 ")
        save_data()
        save_ok = True
    End Sub


    Private Sub save_data()
        Dim sql
        ' Every row of the table is stored, also rows that a filter or the search panel hides.
        For Each r As DataRow In CType(Me.grid1.ItemsSource, DataTable).Select()
            ' Empty and zero-amount rows are not stored.
            If Not IsDBNull(r("ril")) AndAlso r("ril") <> 0 Then
                ' noe_ghest 0 matches the filter used when loading and deleting, so the form only
                ' ever replaces its own rows.
                sql = "INSERT INTO hesab_aghsati (kod_kharidar, tarikh_sarresid, ril,noe_ghest) " &
                      "VALUES ('" & sql_matn(Me._kod_ashkhas) &
                      "','" & sql_matn(r("tarikh_sarresid")) & "','" & sql_matn(r("ril")) & "',0)"
                takdata_execute_table.sqlExecute(sql)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Checks a date laid out with the month at characters 6–7 and the day at 9–10, by text
    ''' comparison: "1402/07/31" fails because a month after 06 allows at most 30 days, "1402/12/30"
    ''' fails because month 12 allows at most 29, and an empty value fails.
    ''' </summary>
    Public Function chek_tarikh(tarikh As String) As Boolean
        If tarikh = "" Then Return False
        If Mid(tarikh, 6, 2) > "12" Then Return False
        If Mid(tarikh, 6, 2) > "06" And Mid(tarikh, 9, 2) > "30" Then Return False
        If Mid(tarikh, 6, 2) > "11" And Mid(tarikh, 9, 2) > "29" Then Return False

        Return True
    End Function

    Private Sub noe_ril_tala_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles noe_ril_tala.MouseDown
        Dim ww = New aghsati_tala(Me._kod_ashkhas)
    End Sub

    ''' <summary>
    ''' Doubles single quotes so the value fits inside a quoted SQL string literal.
    ''' </summary>
    Private Shared Function sql_matn(matn As Object) As String
        Return Convert.ToString(matn).Replace("'", "''")
    End Function
End Class
