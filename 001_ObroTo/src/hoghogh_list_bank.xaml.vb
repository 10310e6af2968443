' Lists payroll payments by bank in a grid that hosts itself in a Win_Nemoneh window. Loading
' fills the grid and titles it from the current row's month, the Excel image exports the grid
' headed with that row's bank, and Escape closes the window.
Imports System.Data.SqlClient

Imports System.Windows.Markup
Imports System.Windows
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Docking
Public Class hoghogh_list_bank


    Private ReadOnly ww As Win_Nemoneh = New Win_Nemoneh()
    Public Sub New()
        InitializeComponent()
        Me.Uid = "پرداختها"
        ww.user_control = Me


    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Export needs a current row, because both the title and the bank name are read from it.
        If Not TypeOf grid.CurrentItem Is DataRowView Then Return
        model_print_grid.printgrid(grid, "لیست حقوق کارکنان در  " & num_mah(CType(grid.CurrentItem, DataRowView)("mah").ToString()) & " سال " & sal_mali.ToString(), " پرداخت در شعبه  " & CType(grid.CurrentItem, DataRowView)("name_bank").ToString())
    End Sub

    Private Sub hoghogh_list_bank_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Try

            ' The left outer joins keep rows whose bank code (MCode + SCode) or person id has no
            ' match, and those rows have a null name_bank or name.
            Dim query As String = "SELECT  dbo.ashkhas.name, dbo.koding_jadid.SDesc as name_bank, dbo._hoghogh2.shomareh_hesab, dbo._hoghogh2.mah, dbo._hoghogh2.tarikh_shoroe, dbo._hoghogh2.payan, dbo._hoghogh2.tedad_roz,   dbo._hoghogh2.jam_pardakht FROM  dbo._hoghogh2 LEFT OUTER JOIN  dbo.koding_jadid ON dbo._hoghogh2.kod_bank = dbo.koding_jadid.MCode + dbo.koding_jadid.SCode LEFT OUTER JOIN  dbo.ashkhas ON dbo._hoghogh2.id_ashkhas = dbo.ashkhas.id"
            grid.ItemsSource = databasetable(query)
            ' An empty result leaves no current row, so this line throws and the catch shows the
            ' message, which also happens when the query fails.
            label1.Content = "لیست " & num_mah(CType(grid.CurrentItem, DataRowView)("mah").ToString()) & " سال " & sal_mali.ToString()

        Catch ex As Exception
            payam_msgbox("لیست حقوق را انتخاب کنید")
        End Try
    End Sub


    Private Sub hoghogh_list_bank_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Windows.Input.Key.Escape Then
            ww.Close()

        End If

    End Sub
End Class
