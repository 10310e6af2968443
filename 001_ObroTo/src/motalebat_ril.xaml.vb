' Shows a grid of kod, name, debit and addres rows from dbo.motalebat_ril_jadid, in one of two
' modes held in _noe (0 or 1), and can print the same list as a report. On load the window runs
' sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht, sets the toggle button's caption from noe
' and fills the grid. The button flips the mode and reloads the grid. Double-clicking a row hands
' its kod and name out through msg and shared variables, and Escape or the exit image closes the
' window.
Imports System.Windows.Input

Public Class motalebat_ril
    Dim start As Boolean = True
    Public Sub New()
       
        ' This call is required by the designer.
        InitializeComponent()

  
        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "صورتحساب اشخاص"

    End Sub
    ''' <summary>
    ''' The sabt_automat routine runs first, so the grid query below reads whatever that routine
    ''' writes.
    ''' </summary>
    Private Sub page_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
        start = False
        ' noe is expected to be set by the caller before the window loads; a value other than 0 or
        ' 1 leaves the designer's caption in place.
        If Noe = 0 Then
            button_1.Content = "صورت  بدهکاران     (ریالی )"
        End If

        If Noe = 1 Then
            button_1.Content = "صورت  بستانکاران    (ریالی )"
        End If
        grid_update()
      
    End Sub

    Private Sub grid_update()

       

        ' The mode goes to the function as text. The subquery keeps each buyer's latest
        ' tarikh_frosh, and the CASE puts the days since that date into 100, 60, 30 or 0; for
        ' example, 45 days gives '30'. With no sale the LEFT JOIN gives a null date, every WHEN
        ' test fails and the row gets '0'.
        grid.ItemsSource = takdata_execute_table.databasetable(" SELECT   motalebat_ril_jadid_1.kod, motalebat_ril_jadid_1.name, motalebat_ril_jadid_1.debit, motalebat_ril_jadid_1.addres,case when  datediff(y,dbo.engdate(frosh.tarikh_frosh),getdate())>100 then '100'  when  datediff(y,dbo.engdate(frosh.tarikh_frosh),getdate())>60 then '60' when  datediff(y,dbo.engdate(frosh.tarikh_frosh),getdate())>30 then '30' else '0' end as modat_roz  FROM     dbo.motalebat_ril_jadid('', '" & _noe & "') AS motalebat_ril_jadid_1 LEFT OUTER JOIN  ( select kod_kharidar,max(tarikh_frosh) as tarikh_frosh from frosh group by kod_kharidar)  frosh ON motalebat_ril_jadid_1.kod = frosh.kod_kharidar")
   

    End Sub

    Private Sub grid_MouseDoubleClick(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' If there is no current row, the cast yields Nothing and .Item throws; the Catch then
            ' skips every assignment below.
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

    ''' <summary>
    ''' The default of 0 selects the first mode until the caller or the toggle button changes it.
    ''' </summary>
    Private _noe As Integer = 0
    Public Property noe As Integer
        Get
            Return _noe
        End Get
        Set(ByVal value As Integer)
            _noe = value
        End Set
    End Property

    Private Sub grid_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles grid.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
        End If
    End Sub

    Private Sub button_1_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles button_1.Click
        ' Users whose noe_user is above 2 get a message, and the mode stays unchanged.
        If noe_user > 2 Then
            Call payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Exit Sub

        End If
        

        ' Any value other than 0 becomes 0, so the mode always ends at 0 or 1 before the caption
        ' and grid are refreshed.
        If _noe = 0 Then
            _noe = 1
        Else
            _noe = 0
        End If
        If _noe = 0 Then
            button_1.Content = "صورت  بدهکاران     (ریالی )"
        End If

        If _noe = 1 Then
            button_1.Content = "صورت  بستانکاران    (ریالی )"
        End If
        grid_update()

    End Sub

    Private Sub image_print_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_print.MouseDown

       

        Dim x As New print_motalebat_kol
        ' The report uses the same function and mode as the grid but is ordered by debit, largest
        ' first, without the age column.
        x.DataSource = takdata_execute_table.databasetable("select * from dbo.motalebat_ril_jadid('','" & _noe & "')  ORDER BY debit DESC ")
        With x
            .name_sherkat.Text = takdata_execute_table.tak_Data("select top(1) name_sherkat  from options")
            ' The report title comes from the current button caption, with "(" turned into "-" and
            ' ")" into a space.
            .titl.Text = Replace(button_1.Content, "(", "-")
            .titl.Text = Replace(.titl.Text, ")", " ")
            .tarikh.Text = tarikh_roz
        End With
        Dim tool As New DevExpress.XtraReports.UI.ReportPrintTool(x)
        Using tool
            ' Fits the report to one page width.
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            ' When chap_auto is False a ribbon preview opens; otherwise the report goes straight
            ' to the printer.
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
End Class
