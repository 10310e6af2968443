Imports DevExpress.Xpf.NavBar
Imports sharik_sql.takdata_execute_table
Imports POS_PC
Imports DevExpress.Utils
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Grid
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class MainViewPage
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Set only in layout 3 and never cleared, so once layout 3 has been used, switching to layout
    ''' 0 raises menuEvent.
    ''' </summary>
    Dim taghir_menu As Boolean

    Friend WithEvents grid_kol As System.Windows.Controls.Grid
    Friend WithEvents telegram As System.Windows.Controls.Image
    Friend WithEvents grid_menu_bar As System.Windows.Controls.Grid
    Friend WithEvents menu_bar1 As menu_bar
    Friend WithEvents grid_vasat As System.Windows.Controls.Grid
    Friend WithEvents menu_col_0 As System.Windows.Controls.ColumnDefinition
    Friend WithEvents menu_col_1 As System.Windows.Controls.ColumnDefinition
    Friend WithEvents main_titr1 As main_titr
    Friend WithEvents layoutItems_0 As DevExpress.Xpf.LayoutControl.TileLayoutControl
    Friend WithEvents layoutItems_1 As DevExpress.Xpf.LayoutControl.TileLayoutControl
    Friend WithEvents layoutItems_2 As DevExpress.Xpf.LayoutControl.TileLayoutControl
    Friend WithEvents layoutItems_3 As DevExpress.Xpf.LayoutControl.TileLayoutControl
    Friend WithEvents layoutItems_4 As DevExpress.Xpf.LayoutControl.TileLayoutControl
    Friend WithEvents layoutItems_ha As DevExpress.Xpf.LayoutControl.TileLayoutControl
    Friend WithEvents Tite_1011 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents Tite_1014 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents Tite_109 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents Tite_10033 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents Tite_10034 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents Tite_1013 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents Tite_210 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents Tite_204 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents Tite_206 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents Tite_2033 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents Tite_405 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents Tite_409 As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents arrowStateIndicatorContro2 As DevExpress.Xpf.Gauges.StateIndicatorControl
    Friend WithEvents arrowStateIndicatorControl As DevExpress.Xpf.Gauges.StateIndicatorControl
    Friend WithEvents sharik_update As System.Windows.Controls.Image
    Friend WithEvents til_alarm As DevExpress.Xpf.LayoutControl.Tile
    Friend WithEvents alarm1 As System.Windows.Controls.Grid
    Friend WithEvents alarm2 As System.Windows.Controls.Grid
    Friend WithEvents alarm3 As System.Windows.Controls.Grid
    Friend WithEvents alarm4 As System.Windows.Controls.Grid
    Friend WithEvents alarm5 As System.Windows.Controls.Image

#Region "Event"
    Public Event AnEvent As AnEventEventHandler 'Declare event
    Public Sub CauseTheEvent() 'Raise the event
        Try
            Dim appData As New clear_memory.clsMemory
            appData = Nothing
        Catch ex As Exception

        End Try

        ' AnEvent is raised even if creating clsMemory throws.
        RaiseEvent AnEvent()
    End Sub
    Public Event menuEvent As menuEventEventHandler
    Public Sub menu_new_Event()
        RaiseEvent menuEvent()
    End Sub
    Public Event timeEvent As timeEventEventHandler
    Public Sub time_Event()
        RaiseEvent timeEvent()
    End Sub
#End Region
#Region "updatefile"

    Private Sub sharik_update_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles sharik_update.MouseDown
        Try
            If (msgbox_eslah("آیا مایلید آپدیت  نرم افزار را دانلود کنید ", 1, "دانلود آپدیت نرم افزار شریک")) = vbYes Then

                Dim pathh As String = sharik_update.Uid

                payam_msgbox("(C:\Program Files..\acc_ Sharik)بعد از دانلود آپدیت , فایل را از زیپ خارج کرده و در فهرست برنامه کپی کرده و سپس برنامه را مجددا اجرا کنید ")
                ' The download path comes from the image's Uid. End then stops the application at
                ' once, so its files can be replaced as the message tells the user.
                Process.Start(pathh)
                End
            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region


#Region "noemenu"
    ''' <summary>
    ''' noe_menu values: 0 has no menu columns and is left to right; 1 only switches to right to
    ''' left; 2 and 3 group the tiles into tabs, right to left and left to right; 4 and 5 show the
    ''' menu bar, left to right and right to left. Visibility 0 is Visible and 2 is Collapsed.
    ''' </summary>
    Private Sub menu_noe_model()
        Try
            Select Case noe_menu

                Case 0  'گزینه اول منو قابل مشاهده نباشد
                    grid_menu_bar.Visibility = 2
                    grid_vasat.Visibility = 0
                    If taghir_menu Then menu_new_Event()

                    ' Setting MaxWidth to 0 collapses both menu columns however wide their content
                    ' is.
                    menu_col_0.MinWidth = 0
                    menu_col_1.MinWidth = 0
                    menu_col_0.MaxWidth = 0
                    menu_col_1.MaxWidth = 0


                    grid_kol.FlowDirection = FlowDirection.LeftToRight
                    main_titr1.Visibility = 2
                    layoutItems_0.Visibility = 2
                    layoutItems_1.Visibility = 2
                    layoutItems_2.Visibility = 2
                    layoutItems_3.Visibility = 2
                    layoutItems_4.Visibility = 2
                    hazf_tite_ghir_mojaz()
                Case 1  ' گزینه دوم راست چین بشود و منو منفعل باشد
                    grid_kol.FlowDirection = FlowDirection.RightToLeft
                Case 2
                    menu_col_0.MinWidth = 200
                    menu_col_1.MinWidth = 100
                    grid_kol.FlowDirection = FlowDirection.RightToLeft
                    arrowStateIndicatorControl.Visibility = 2
                    arrowStateIndicatorContro2.Visibility = 2
                    main_titr1.Visibility = 0
                    menu_model_insert()
                    noe_menu_entekhab()
                Case 3
                    taghir_menu = True

                    menu_col_0.MinWidth = 200
                    menu_col_1.MinWidth = 100

                    grid_kol.FlowDirection = FlowDirection.LeftToRight
                    arrowStateIndicatorControl.Visibility = 2
                    arrowStateIndicatorContro2.Visibility = 2
                    main_titr1.Visibility = 0
                    menu_model_insert()
                    noe_menu_entekhab()
                Case 4
                    grid_kol.FlowDirection = FlowDirection.LeftToRight
                    grid_vasat.Visibility = 2
                    grid_menu_bar.Visibility = 0


                    Dim rangtt As String = read_Write_IniFile("main", "rang_titl", "#FFFFFFFF", False)

                    ' White and black leave lab_color with its existing background. Exit Sub is
                    ' safe here because nothing follows in this case.
                    If rangtt = "#FFFFFFFF" Or rangtt = "#FF000000" Then Exit Sub
                    Dim brushConverter As New System.Windows.Media.ColorConverter()
                    Dim K As System.Windows.Media.Color = CType(brushConverter.ConvertFrom(rangtt), System.Windows.Media.Color)
                    Dim SolidColorBrush As New System.Windows.Media.SolidColorBrush()
                    SolidColorBrush.Color = K
                    Dim s As System.Windows.Media.SolidColorBrush = SolidColorBrush
                    menu_bar1.lab_color.Background = s
                Case 5

                    grid_kol.FlowDirection = FlowDirection.RightToLeft
                    grid_vasat.Visibility = 2
                    grid_menu_bar.Visibility = 0
                    Dim rangtt As String = read_Write_IniFile("main", "rang_titl", "#FFFFFFFF", False)

                    If rangtt = "#FFFFFFFF" Or rangtt = "#FF000000" Then Exit Sub
                    Dim brushConverter As New System.Windows.Media.ColorConverter()
                    Dim K As System.Windows.Media.Color = CType(brushConverter.ConvertFrom(rangtt), System.Windows.Media.Color)
                    Dim SolidColorBrush As New System.Windows.Media.SolidColorBrush()
                    SolidColorBrush.Color = K
                    Dim s As System.Windows.Media.SolidColorBrush = SolidColorBrush
                    menu_bar1.lab_color.Background = s
            End Select
        Catch ex As Exception

        End Try
    End Sub
#Region "takrari "
    Private Sub menu_model_insert()

        layoutItems_0.Visibility = 0
        layoutItems_1.Visibility = 0
        layoutItems_2.Visibility = 0
        layoutItems_3.Visibility = 0
        layoutItems_4.Visibility = 0
        layoutItems_ha.Visibility = 2


        Dim ghi As Integer = layoutItems_ha.Children.Count
        Dim matkol1(ghi, 2)

        Dim i As Integer
        For i = 0 To layoutItems_ha.Children.Count - 1
            Try
                Dim naaaa As String = Microsoft.VisualBasic.Left(CType(layoutItems_ha.Children(i), DevExpress.Xpf.LayoutControl.Tile).Name, 5)
                If naaaa = "Tite_" Then
                    ' A child that is not a Tile fails the CType and is skipped, leaving its row
                    ' empty.
                    matkol1(i, 1) = CType(layoutItems_ha.Children(i), DevExpress.Xpf.LayoutControl.Tile)
                    matkol1(i, 2) = CType(layoutItems_ha.Children(i), DevExpress.Xpf.LayoutControl.Tile).Name
                End If


            Catch ex2 As Exception

            End Try
        Next
        ' After the For loop i equals Children.Count, so the next loop also reads the one spare
        ' row that Dim matkol1(ghi, 2) allocates.
        ghi = i
        ' Tiles are removed from layoutItems_ha before being added to a group, because a WPF
        ' element can have only one logical parent and adding it while still attached would throw.
        layoutItems_ha.Children.Clear()

        Try
            For t As Integer = 0 To ghi
                Try
                    Dim y As String = Microsoft.VisualBasic.Left(matkol1(t, 2), 6)

                    ' The sixth character of the name picks the group, and 3 and 4 are swapped:
                    ' Tite_405 goes to layoutItems_2 and a Tite_3xx tile goes to layoutItems_3.
                    If y = "Tite_1" Then
                        layoutItems_0.Children.Add(matkol1(t, 1))
                    ElseIf y = "Tite_2" Then
                        layoutItems_1.Children.Add(matkol1(t, 1))
                    ElseIf y = "Tite_4" Then
                        layoutItems_2.Children.Add(matkol1(t, 1))
                    ElseIf y = "Tite_3" Then
                        layoutItems_3.Children.Add(matkol1(t, 1))
                    ElseIf y = "Tite_5" Then
                        layoutItems_4.Children.Add(matkol1(t, 1))
                    End If
                Catch ex3 As Exception

                End Try
            Next

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Shows only the group whose index main_titr1.item gives. A value outside 0 to 4 leaves every
    ''' group hidden.
    ''' </summary>
    Private Sub noe_menu_entekhab()
        Try

            layoutItems_0.Visibility = 2
            layoutItems_1.Visibility = 2
            layoutItems_2.Visibility = 2
            layoutItems_3.Visibility = 2
            layoutItems_4.Visibility = 2
            Select Case main_titr1.item
                Case 0
                    layoutItems_0.Visibility = 0
                Case 1
                    layoutItems_1.Visibility = 0
                Case 2
                    layoutItems_2.Visibility = 0
                Case 3
                    layoutItems_3.Visibility = 0
                Case 4
                    layoutItems_4.Visibility = 0
            End Select
            ' Run again because the steps above may have made disallowed tiles visible.
            hazf_tite_ghir_mojaz()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' This routine only hides tiles and never shows them, so it must run after any step that makes
    ''' tiles visible, or disallowed tiles reappear.
    ''' </summary>
    Private Sub hazf_tite_ghir_mojaz()
        Try

            If noe_hesabdari = 0 Then ' تک دفترهای مازول گزارش گیر نباید ظاهر شود
                Tite_1011.Visibility = 2
                Tite_1014.Visibility = 2
                Tite_409.Visibility = 2
                Tite_1013.Visibility = 2
            End If
            If noe_hesabdari = 1 Then

                ' isnull turns a missing kod_sayer1 into 0, so a null value also hides Tite_1011
                ' and Tite_1014.
                Dim okey As String = tak_Data("SELECT TOP (1) isnull(kod_sayer1,0) FROM  options")
                If okey = "0" Then
                    Tite_1011.Visibility = 2
                    Tite_1014.Visibility = 2
                End If

                Tite_10033.Visibility = 2
                Tite_10034.Visibility = 2
                Tite_10034.Visibility = 2
                Tite_405.Visibility = 2
                Tite_2033.Visibility = 2
                Tite_210.Visibility = 2
            End If
            ' Tite_109 stays visible only when noe_faaliat is 3.
            If noe_faaliat <> 3 Then Tite_109.Visibility = 2
        Catch ex As Exception

        End Try
    End Sub
#End Region
    Private Sub main_titr_select()
        noe_menu_entekhab()
    End Sub

#End Region


#Region "moshakhase fard"

    Private Sub telegram_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles telegram.MouseDown
        Try
            Dim win As New telegram
        Catch ex As Exception

        End Try
    End Sub
    Private Sub alarm5_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles alarm5.MouseDown
        Try
            ' User levels 3 and above may not choose which tiles show.
            If noe_user >= 3 Then
                payam_msgbox("دسترسی برای شما تعریف نشده است ")
                Exit Sub
            End If

            Dim winn As New Window_titl
            AddHandler winn.Unloaded, AddressOf bastan_entekhab_titr
            AddHandler winn.chek_kol.Click, AddressOf entekhab_kol_titr

            Dim ghi As Integer = layoutItems_ha.Children.Count
            Dim matkol1(ghi, 2)
            Dim tedad As Integer = 0
            For i As Integer = 0 To layoutItems_ha.Children.Count - 1
                Try
                    If Microsoft.VisualBasic.Left(CType(layoutItems_ha.Children(i), DevExpress.Xpf.LayoutControl.Tile).Name, 5) = "Tite_" Then
                        Dim a As String = name_tite(CType(layoutItems_ha.Children(i), DevExpress.Xpf.LayoutControl.Tile).Name)
                        ' Tiles for which name_tite returns an empty string get no checkbox.
                        If a > "" Then
                            matkol1(tedad, 1) = a
                            matkol1(tedad, 2) = CType(layoutItems_ha.Children(i), DevExpress.Xpf.LayoutControl.Tile).Name
                            tedad += 1
                        End If
                    End If


                Catch ex2 As Exception

                End Try
            Next

            For p As Integer = 0 To tedad - 1
                Try

                    Dim ccc_view As New CheckBox

                    ' The checkbox Name is the tile name, so chk_CheckedChanged can use it
                    ' directly as the settings key.
                    ccc_view.Name = matkol1(p, 2)
                    ccc_view.Content = matkol1(p, 1)


                    Dim abc As CheckBox = ccc_view
                    ' A tile with no saved entry defaults to "False" and starts checked, that is,
                    ' shown.
                    Dim wert As String = read_Write_IniFile("titr", matkol1(p, 2), "False", False)
                    If wert = "False" Then
                        abc.IsChecked = True
                    Else
                        abc.IsChecked = False
                    End If
                    AddHandler abc.Click, AddressOf chk_CheckedChanged

                    winn.listView1.Items.Add(abc)
                Catch ex As Exception

                End Try
            Next

            winn.ShowDialog()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Try
            Dim value As String = CType(e.Source, CheckBox).Name 'نام کنترل
            Dim vat As String

            ' Checked means shown, so the value saved is the inverse of IsChecked.
            If CType(e.Source, CheckBox).IsChecked = True Then
                vat = "False"

            Else
                vat = "True"

            End If
            Dim reee As String = read_Write_IniFile("titr", value, vat, True) 'ذخییر وضعیتیت


        Catch ex As Exception

        End Try

        ' This runs even when saving the setting fails, so the tiles always match whatever the
        ' settings file now holds.
        titr_remove_insert()
    End Sub
    ''' <summary>
    ''' The "titr" key holds "True" for a hidden tile and "False" for a shown one. Any other value,
    ''' including the empty default, leaves the tile's visibility unchanged.
    ''' </summary>
    Private Sub titr_remove_insert()
        Try

            For a As Integer = 0 To layoutItems_ha.Children.Count - 1
                Try

                    Dim naaaa As String = Microsoft.VisualBasic.Left(CType(layoutItems_ha.Children(a), DevExpress.Xpf.LayoutControl.Tile).Name, 5)
                    If naaaa = "Tite_" Then
                        Dim name_titr As String = CType(layoutItems_ha.Children(a), DevExpress.Xpf.LayoutControl.Tile).Name
                        Dim vat As String = read_Write_IniFile_2("titr", name_titr, "", False)
                        If vat = "False" Then CType(layoutItems_ha.Children(a), DevExpress.Xpf.LayoutControl.Tile).Visibility = 0
                        If vat = "True" Then CType(layoutItems_ha.Children(a), DevExpress.Xpf.LayoutControl.Tile).Visibility = 2
                    End If
                Catch ex2 As Exception

                End Try
            Next
            hazf_tite_ghir_mojaz()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' alarm3 and alarm4 both open Tite_204, hide the alarm tiles and show alarm5 in their place.
    ''' </summary>
    Private Sub alarm3_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles alarm3.MouseDown, alarm4.MouseDown
        Try
            menu_namayesh = False
            select_menu("Tite_204")
            CauseTheEvent()
            alarm3.Visibility = 2
            alarm4.Visibility = 2
            til_alarm.Visibility = 2
            alarm5.Visibility = 0
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' alarm1 and alarm2 both open Tite_206 and hide only their own two grids.
    ''' </summary>
    Private Sub alarm1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles alarm1.MouseDown, alarm2.MouseDown
        Try
            menu_namayesh = False
            select_menu("Tite_206")
            CauseTheEvent()
            alarm1.Visibility = 2
            alarm2.Visibility = 2

        Catch ex As Exception

        End Try
    End Sub
    Private Sub image_start_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_start.MouseDown
        Try
            ' Cycles 0 to 5 and wraps, so 5 becomes 0. The new value is saved before it is
            ' applied.
            noe_menu += 1
            If noe_menu > 5 Then noe_menu = 0
            Dim wert As String = read_Write_IniFile("main", "noe_menu", noe_menu.ToString, True)
            menu_noe_model()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub hide_sayer_item()
        Try

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    Private Sub menuasli_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles menuasli.MouseDown, image_color.MouseDown
        Try
            Dim o = New System.Windows.Forms.ColorDialog
            o.AllowFullOpen = True
            Dim abxc As System.Windows.Forms.ColorDialog = o
            If abxc.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            Dim h As Color = New Color
            Dim K As Color = h
            ' The dialog returns a Windows Forms colour, so each channel is copied into a WPF
            ' Color one by one.
            K.A = abxc.Color.A
            K.B = abxc.Color.B
            K.G = abxc.Color.G
            K.R = abxc.Color.R

            Dim SolidColorBrush As New System.Windows.Media.SolidColorBrush()
            SolidColorBrush.Color = K
            Dim s As System.Windows.Media.SolidColorBrush = SolidColorBrush
            ' SolidColorBrush.ToString gives "#AARRGGBB", the same form that the "rang_titl"
            ' checks in menu_noe_model compare against.
            Dim rangtt As String = read_Write_IniFile("main", "rang_titl", s.ToString, True)
        Catch ex As Exception

        End Try

        ' titl_color runs even when picking or saving the colour fails.
        titl_color()

    End Sub
#End Region

End Class
