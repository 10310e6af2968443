' Shows kod, name, debit and credit from motalebat_tala('') divided by 1000, and prints a net
' debit list with contact details. Before the grid is filled, sanad_hesabdary may call
' sabt_automat.sanad_rozaneh_frosh and then run the numbering and balance stored procedures, so
' the grid reads figures after that work. Double-clicking a row passes its kod and name out
' through msg and shared variables, and Escape or the exit image closes the window.
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraReports.UI
Imports System.Windows.Input

Public Class motalebat_tala
    Dim start As Boolean = True
    Public Sub New()
       
        ' This call is required by the designer.
        InitializeComponent()

  
        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "صورتحساب اشخاص"

    End Sub
    Private Sub page_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        ' This must run before the query below, because it can change the data that motalebat_tala
        ' reads.
        sanad_hesabdary()
        ' Debit and credit are shown in thousands, and GridView1_CustomColumnDisplayText formats
        ' both columns.
        grid.ItemsSource = takdata_execute_table.databasetable("select kod,name,debit/1000 as debit,credit/1000 as credit from motalebat_tala('')")
        
        start = False
    End Sub

    Private Sub grid_MouseDoubleClick(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' With no current row the cast yields Nothing and .Item throws; the empty Catch then
            ' leaves every value unchanged.
            msg = DirectCast(grid.CurrentItem, DataRowView).Item("kod")
            menu_namayesh = False
            name_hesab_daftar = DirectCast(grid.CurrentItem, DataRowView).Item("name")
            wind_nemoneh_box.Text = "صورت حساب"

        Catch ex As Exception

        End Try

    End Sub
    Private _msg As String
    Public Property msg As String
        Get
            Return _msg
        End Get
        Set(ByVal value As String)
            _msg = value
        End Set
    End Property

    Public Property msgowner As String
        Set(ByVal value As String)
            _msgowner = value

        End Set
        Get
            Return _msgowner
        End Get
    End Property
    Private _msgowner As String

    Private Sub grid_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles grid.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
        End If
    End Sub
    

    Private Sub image_print_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_print.MouseDown
        Dim x As New print_motalebat_kol
        ' The printed debit is (debit - credit)/1000. The contact text joins address, mobile_1 and
        ' tel with ISNULL, so a party with no ashkhas row or null fields still gets text: address
        ' "X", null mobile and tel "123" give "X (M   ) (T  123 )".
        x.DataSource = takdata_execute_table.databasetable("SELECT motalebat_tala_1.kod, motalebat_tala_1.name, (motalebat_tala_1.debit - motalebat_tala_1.credit)/1000 AS debit, RTRIM(ISNULL(dbo.ashkhas.address, N'')) + ' (M  ' + ISNULL(dbo.ashkhas.mobile_1, N'')  + ' ) (T  ' + ISNULL(dbo.ashkhas.tel, N'') + ' )' AS addres FROM  dbo.motalebat_tala('') AS motalebat_tala_1 LEFT OUTER JOIN  dbo.ashkhas ON motalebat_tala_1.kod = dbo.ashkhas.id")

        With x
            .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
            .titl.Text = "صورت مطالبات - طلا"
            ' Replaces the report's column header text, because this report holds a net figure and
            ' not the riyal debit.
            .XrTableCell19.Text = "(وزن بد (بس"
            .tarikh.Text = tarikh_roz
        End With
        Dim tool As New ReportPrintTool(x)
        Using tool
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            ' When chap_auto is False a ribbon preview opens; otherwise the report prints
            ' directly.
            If chap_auto = False Then
                tool.ShowRibbonPreviewDialog()

            Else
                tool.Print()

            End If

        End Using

    End Sub

    Private Sub image_exit_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        Close()
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As System.Object, e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText

        ' Only the debit and credit columns go through format_number_ril; other columns keep their
        ' default text.
        If e.Column.FieldName = "debit" Or e.Column.FieldName = "credit" Then
            e.DisplayText = format_number_ril(e.Value)
        End If

    End Sub

    Private Sub sanad_hesabdary()
       
        ' isnull(sum(1),0) counts the matching rows and gives 0 when there are none. The flag is
        ' true only when no row with sabt_kol = 1 exists for year sal_mali and date tarikh_roz.
        Dim sanad_frosh_mojod As Boolean = takdata_execute_table.tak_Data("select isnull(sum(1),0) from hesab_asnad_auto  where  bayegani='" & sal_mali & "'  and tarikh='" & tarikh_roz & "' and sabt_kol =1 ") = "0"
        ' And binds tighter than Or, so the block runs when the flag is set and today has sales,
        ' or on its own when any noe = 2 row in hesab_asnad_auto has sabt_kol 0 or null.
        If sanad_frosh_mojod And takdata_execute_table.tak_Data("select isnull(sum(1),0) from frosh where bayegani='" & sal_mali & "' and  tarikh_frosh ='" & tarikh_roz & "' ") > "0" Or takdata_execute_table.tak_Data("select  isnull(sum(1),0) from hesab_asnad_auto  where  bayegani='" & sal_mali & "' and noe=2 and isnull(sabt_kol,0) =0 ") > 0 Then
            ' Handles pending window messages before the voucher step starts.
            System.Windows.Forms.Application.DoEvents()
            ' If sanad_rozaneh_frosh returns False, none of the statements below run.
            If Not sabt_automat.sanad_rozaneh_frosh() Then Exit Sub
            ' The numbering procedure runs before the balance procedure, and the sales flag is set
            ' last.
            takdata_execute_table.sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
            takdata_execute_table.sqlExecute("exec update_hesab_moein_bed_bes  ")
            ' Sales are marked as posted only after the voucher step above succeeds.
            takdata_execute_table.sqlExecute("update frosh set sabt_hesabdari ='True'  where  bayegani = '" & sal_mali & "'")
            

        End If
    End Sub


End Class
