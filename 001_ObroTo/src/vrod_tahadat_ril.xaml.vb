' Loads the hesab_aghsati rows whose noe_ghest is 2 into a grid for editing, then saves by
' deleting every such row and reinserting each grid row that has a nonzero ril. On load, rows with
' a null or zero ril are purged, the person combo is filled and the grid is bound. The save_ok
' flag ties the save button, edits and unloading together: unloading saves again unless nothing
' changed since the last explicit save. Screens are swapped by assigning to user_control on the
' shared ww host.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class vrod_tahadat_ril

    ''' <summary>
    ''' The host window for this control: closing it ends the view, and setting user_control changes
    ''' the screen it shows.
    ''' </summary>
    ReadOnly ww As New Win_Nemoneh
    Dim start As Boolean
    Dim save_ok As Boolean

Private Sub Image_MouseDown_1(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
    If CType(e.Source, Controls.Image).Name.ToString = "image_exit" Then
        ww.Close()
    End If
End Sub


    Sub New()

        InitializeComponent()
        Me.Uid = "صورتحساب اشخاص"

        ww.user_control = Me

    End Sub

    Private Sub vrod_tahadat_ril_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded


        ' The switch to vrod_tahadat_tala is offered only when noe_hesabdari is 0.
        If noe_hesabdari = 0 Then
            button_tala.Visibility = Visibility.Visible

        End If

        combo_ashkhas.ItemsSource = databasetable("select id,name from ashkhas")



        ' This purge covers the whole table, not only noe_ghest 2 rows, and runs before the grid
        ' is bound.
        sqlExecute("delete  hesab_aghsati  where  isnull(ril,0)=0")

            grid1.ItemsSource = databasetable("select * from hesab_aghsati where isnull(noe_ghest,0) =2")

        start = True


    End Sub

    Private Sub vrod_tahadat_ril_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            ww.Close()
        End If
    End Sub


    Private Sub vrod_tahadat_ril_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded

        ' After an explicit save, unloading does not rewrite the rows; any later change clears save_ok.
        If save_ok = True Then
            Exit Sub
        End If

        ' The delete must come before save_data; in the reverse order the rows just written would
        ' be removed.
        sqlExecute("delete  hesab_aghsati  where  isnull(noe_ghest,0) =2 ")
        save_data()


    End Sub

    Private Sub hazf_radif1_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles hazf_radif1.Click

        If grid1.IsValidRowHandle(view1.FocusedRowHandle) Then
            view1.DeleteRow(view1.FocusedRowHandle)
            save_ok = False
        End If



    End Sub

    Private Sub view1_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view1.CellValueChanged
        save_ok = False
    End Sub

    Private Sub button_save_Click(sender As Object, e As RoutedEventArgs) Handles button_save.Click
        sqlExecute("delete  hesab_aghsati  where  isnull(noe_ghest,0) =2 ")
        save_data()

        save_ok = True

    End Sub


    Private Sub save_data()
        Try

            ' Every row of the table is written, also rows that a filter or the search panel hides.
            For Each r As DataRow In CType(grid1.ItemsSource, DataTable).Select()

                ' A row whose ril is cleared or set to 0 is not reinserted, so it is effectively
                ' deleted on save.
                If Not IsDBNull(r("ril")) AndAlso r("ril") <> 0 Then
                    ' Single quotes are doubled so that values stay inside their SQL literals.
                    ' noe_ghest is written as 2 so the rows reload on this screen.
                    Dim sql = "INSERT INTO hesab_aghsati (kod_kharidar, tarikh_sarresid, ril,noe_ghest) VALUES ('" & Replace(r("kod_kharidar") & "", "'", "''") & "','" & Replace(r("tarikh_sarresid") & "", "'", "''") & "','" & Replace(r("ril") & "", "'", "''") & "',2)"
                    ' tak_Data lets an error through (sqlExecute hides it), so a row not written is shown.
                    Try
                        tak_Data(sql)
                    Catch ex As Exception
                        payam_msgbox(ex.Message)
                    End Try
                End If
            Next


        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Takes the month from characters 6–7 and the day from 9–10, and compares them as text. For
    ''' example, "1402/07/31" fails because "07" &gt; "06" and "31" &gt; "30", and "1402/12/30"
    ''' fails because "12" &gt; "11" and "30" &gt; "29".
    ''' </summary>
    Function chek_tarikh(tarikh As String) As Boolean

        If tarikh = "" Then
            Return False
        End If

        If Mid(tarikh, 6, 2) > "12" Then Return False

        If Mid(tarikh, 6, 2) > "06" And Mid(tarikh, 9, 2) > "30" Then
            Return False
        End If

        If Mid(tarikh, 6, 2) > "11" And Mid(tarikh, 9, 2) > "29" Then
            Return False
        End If

        Return True

    End Function

    Private Sub namayesh_menu_asli()
        ww.user_control = Me
    End Sub


    ''' <summary>
    ''' The exit image and noe_ril_tala on the new screen both restore this control in the same
    ''' host.
    ''' </summary>
    Private Sub button_tala_Click(sender As System.Object, e As System.EventArgs) Handles button_tala.Click
        Dim myDocument As New vrod_tahadat_tala
        AddHandler myDocument.image_exit.MouseDown, AddressOf namayesh_menu_asli
        AddHandler myDocument.noe_ril_tala.MouseDown, AddressOf namayesh_menu_asli
        ww.user_control = myDocument
    End Sub


    Private Sub namayesh_motalebat_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_motalebat.MouseDown
        Dim s = payam_kod_bedehkaran_ril(0)
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid1, "اطلاعات  تعهدات شناور ( اقساط ما )  -  ریال", "")
    End Sub
End Class
