Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' The balance sheet of the working year beside the year before, read from the traznameh
''' script (as nesbatmali reads it): groups 1-2 are assets (debit balances), 3-4 liabilities and
''' 5 equity (credit balances, shown positive); the result of the year is part of equity.
''' </summary>
Public Class traznameh

    Sub New()
        InitializeComponent()
        Me.Uid = "ترازنامه"
    End Sub

    Private Sub traznameh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        namayesh()
    End Sub

    Private Sub namayesh()
        lab_titr.Content = "ترازنامه " & name_sherkat & " در تاریخ " & tarikh_roz_sal()
        seton_mablagh.Header = "سال " & sal_mali
        seton_mablagh_ghabl.Header = "سال " & (sal_mali - 1)
        Try
            Dim kod_sod_zian As String = tak_Data("SELECT top(1) [id] FROM hesab_moi where sanad_auto = 441")
            Dim node As String = file_dll_read("traznameh")
            ' The script's quoted tokens become parameters.
            node = Replace(node, "N'kod_sod_zian_jari'", "@kod_sod_zian")
            node = Replace(node, "N'sal_mali_old'", "@sal_ghabl")
            node = Replace(node, "N'sal_mali'", "@sal")
            Dim dt As DataTable = databasetable(node, New SqlParameter("@kod_sod_zian", kod_sod_zian),
                                                New SqlParameter("@sal", CStr(sal_mali)), New SqlParameter("@sal_ghabl", CStr(sal_mali - 1)))

            Dim natijeh As New DataTable
            natijeh.Columns.Add("bakhsh", GetType(String))
            natijeh.Columns.Add("onvan", GetType(String))
            natijeh.Columns.Add("mablagh", GetType(Double))
            natijeh.Columns.Add("mablagh_sal_ghabl", GetType(Double))
            Dim jam(5) As Double
            For Each r As DataRow In dt.Rows
                Dim groh As Integer = CInt(r("groh"))
                If groh < 1 Or groh > 5 Then Continue For
                ' Assets keep debit - credit; liabilities and equity are credit balances.
                Dim alamat As Double = If(groh <= 2, 1, -1)
                Dim m As Double = alamat * num(r("mablagh").ToString)
                Dim m_ghabl As Double = alamat * num(r("mablagh_sal_ghabl").ToString)
                If m = 0 And m_ghabl = 0 Then Continue For
                natijeh.Rows.Add(name_bakhsh(groh), r("onvan").ToString, m, m_ghabl)
                jam(groh) += m
            Next
            grid.ItemsSource = natijeh
            Dim daraei As Double = jam(1) + jam(2)
            Dim bedehi As Double = jam(3) + jam(4)
            lab_daraei.Content = "جمع دارائیها : " & Format(daraei, "#,##0")
            lab_bedehi.Content = "جمع بدهیها : " & Format(bedehi, "#,##0")
            lab_sarmayeh.Content = "حقوق صاحبان سرمایه : " & Format(jam(5), "#,##0")
            lab_jam_bedehi_sarmayeh.Content = "جمع بدهیها و سرمایه : " & Format(bedehi + jam(5), "#,##0")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
    End Sub

    Private Shared Function name_bakhsh(groh As Integer) As String
        Select Case groh
            Case 1 : Return "دارائیهای جاری"
            Case 2 : Return "دارائیهای غیر جاری"
            Case 3 : Return "بدهیهای جاری"
            Case 4 : Return "بدهیهای غیر جاری"
            Case Else : Return "حقوق صاحبان سرمایه"
        End Select
    End Function

    Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
        namayesh()
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Me.Uid, "")
    End Sub
End Class
