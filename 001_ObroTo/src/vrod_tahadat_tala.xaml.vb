' Lets the user edit, in a DevExpress grid, the hesab_aghsati rows whose noe_ghest is 3, and
' writes them back through the SQL helpers. On load the grid is bound to a DataTable read from
' that table. Saving happens through button_save, or on unload when save_ok is false; it deletes
' every type-3 row and then reinserts each grid row that has a nonzero ril. Saving sets save_ok,
' and any cell edit or row deletion clears it. The control is handed to a Win_Nemoneh window,
' which Escape or the exit image closes.
Imports System
Imports Intek.PcPosLibrary
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Editors.Settings

Public Class vrod_tahadat_tala
    ''' <summary>
    ''' The constructor hands this control to this window, and both the exit image and Escape close
    ''' it.
    ''' </summary>
    Dim ww As New Win_Nemoneh
    Dim start As Boolean

    Dim save_ok As Boolean
    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        If CType(e.Source, System.Windows.Controls.Image).Name.ToString = "image_exit" Then
            ww.Close()
        End If
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "صورتحساب اشخاص"
        ww.user_control = Me
    End Sub

    Private Sub vrod_tahadat_tala_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        combo_ashkhas.ItemsSource = databasetable("select id,name from ashkhas")
     
        ' This runs before the grid query and removes rows with a null or zero amount for every
        ' noe_ghest, not only type 3, so such rows never reach the grid.
        sqlExecute("delete  hesab_aghsati  where  isnull(ril,0)=0")
        grid1.ItemsSource = databasetable("select * from hesab_aghsati where isnull(noe_ghest,0) =3")

        start = True
    End Sub
    Private Sub vrod_tahadat_tala_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles MyBase.PreviewKeyDown


        If e.Key = System.Windows.Input.Key.Escape Then
            ww.Close()
        End If

    End Sub

    Private Sub vrod_tahadat_tala_Unloaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Unloaded

        ' Once button_save has run, closing does not rewrite the table; any later change clears save_ok.
        If save_ok = True Then
            Exit Sub
        End If
        sqlExecute("delete  hesab_aghsati  where  isnull(noe_ghest,0) =3 ")
        save_data()
    End Sub

    Private Sub hazf_radif1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles hazf_radif1.Click


        If grid1.IsValidRowHandle(view1.FocusedRowHandle) = True Then
            ' Only the bound DataTable changes here; the database sees the removal at the next
            ' save or unload.
            view1.DeleteRow(view1.FocusedRowHandle)
            save_ok = False
        End If


    End Sub

    Private Sub view1_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view1.CellValueChanged
        save_ok = False
    End Sub

    Private Sub button_save_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_save.Click

        ' Deleting first makes the grid the full replacement set; without it, each save would
        ' insert the unchanged rows again.
        sqlExecute("delete  hesab_aghsati  where  isnull(noe_ghest,0) =3 ")

        save_data()

        save_ok = True
    End Sub

    Private Sub save_data()
        Dim exec As Object
        ' All rows of the table are written, including those hidden by a grid filter or search.
        For Each r As DataRow In CType(grid1.ItemsSource, DataTable).Select()
            ' Rows with an empty or zero amount are not written.
            If Not IsDBNull(r("ril")) AndAlso r("ril") <> 0 Then
                ' Single quotes in each value are doubled, so O'Brien becomes O''Brien. noe_ghest
                ' is fixed at 3 so the load query finds the row again.
                exec = "INSERT INTO hesab_aghsati (kod_kharidar, tarikh_sarresid, ril,noe_ghest) " _
                     & "VALUES ('" & Replace(r("kod_kharidar") & "", "'", "''") & "','" & Replace(r("tarikh_sarresid") & "", "'", "''") & "','" & Replace(r("ril") & "", "'", "''") & "',3)"

                ' tak_Data lets an error through (sqlExecute hides it), so a row not written is shown.
                Try
                    tak_Data(exec)
                Catch ex As Exception
                    payam_msgbox(ex.Message)
                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads characters 6-7 as the month and 9-10 as the day, compared as text, and returns False
    ''' for an empty string. For example, month 07 with day 31 fails the second test, and month 12
    ''' with day 30 fails the third.
    ''' </summary>
    Function chek_tarikh(ByVal tarikh As String) As Boolean
        If tarikh = "" Then
            Return False
        End If
        If Mid(tarikh, 6, 2) > "12" Then
            Return False
        End If

        If Mid(tarikh, 6, 2) > "06" And Mid(tarikh, 9, 2) > "30" Then
            Return False
        End If
        If Mid(tarikh, 6, 2) > "11" And Mid(tarikh, 9, 2) > "29" Then
            Return False

        End If

        Return True
    End Function

    Private Sub namayesh_motalebat_tala_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat_tala.MouseDown

        Dim kod As String = payam_kod_bedehkaran_tala()

    End Sub

    Private Sub image_excel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown

        printgrid(grid1, "اطلاعات  تعهدات شناور ( اقساط ما )  -  ریال", "")

    End Sub

End Class
