' Lets the user choose a numbered print mode and the printers for three print jobs. Each tile's
' PreviewMouseDown handler stores its number in the shared user_noe_chap_frosh and, through
' unchek, leaves just its own radio button checked. On load the page hides one of two tiles
' according to noe_hesabdari, checks the radio matching the stored number and fills three printer
' combo boxes from the installed printers. A selection change in any combo box sets chang_printer,
' and only then does unloading write the printer choices to the ini file, refresh the shared
' module fields and save the print mode for the current user.
Imports System.Printing
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Grid


Partial Public Class main_chap_faktor

    ''' <summary>
    ''' Starts False for each new page and is set by any of the three combo boxes' SelectionChanged;
    ''' Unloaded saves nothing unless it is True.
    ''' </summary>
    Dim chang_printer As Boolean

    Public Sub New()
        InitializeComponent()
        Uid = "مدل های چاپ فاکتور فروش"
    End Sub


    ''' <summary>
    ''' Every tile handler follows one pattern: tile N stores N, clears all radios, then checks
    ''' Radio_N. The values handled are 1, 2, 3 and 5 through 18. PreviewMouseDown is a tunnelling
    ''' event, so it runs even when the click lands on a child element of the tile.
    ''' </summary>
    Private Sub Tite_1_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_1.PreviewMouseDown
        user_noe_chap_frosh = 1
        unchek()
        Radio_1.IsChecked = True

    End Sub
    Private Sub Tite_2_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_2.PreviewMouseDown
        user_noe_chap_frosh = 2
        unchek()
        Radio_2.IsChecked = True

    End Sub
    Private Sub Tite_3_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_3.PreviewMouseDown
        user_noe_chap_frosh = 3
        unchek()
        Radio_3.IsChecked = True

    End Sub
    Private Sub Tite_5_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_5.PreviewMouseDown
        user_noe_chap_frosh = 5
        unchek()
        Radio_5.IsChecked = True

    End Sub
  
    Private Sub Tite_6_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_6.PreviewMouseDown
        user_noe_chap_frosh = 6
        unchek()
        Radio_6.IsChecked = True
    End Sub

    Private Sub Tite_7_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_7.PreviewMouseDown
        user_noe_chap_frosh = 7
        unchek()
        Radio_7.IsChecked = True

    End Sub

    Private Sub Tite_8_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_8.PreviewMouseDown
        user_noe_chap_frosh = 8
        unchek()
        Radio_8.IsChecked = True

    End Sub

    Private Sub Tite_9_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_9.PreviewMouseDown
        user_noe_chap_frosh = 9
        unchek()
        Radio_9.IsChecked = True

    End Sub

    Private Sub Tite_10_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_10.PreviewMouseDown
        user_noe_chap_frosh = 10
        unchek()
        Radio_10.IsChecked = True

    End Sub

    Private Sub Tite_11_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_11.PreviewMouseDown
        user_noe_chap_frosh = 11
        unchek()
        Radio_11.IsChecked = True

    End Sub
    Private Sub Tite_12_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_12.PreviewMouseDown
        user_noe_chap_frosh = 12
        unchek()
        Radio_12.IsChecked = True

    End Sub
    Private Sub Tite_13_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_13.PreviewMouseDown
        user_noe_chap_frosh = 13
        unchek()
        Radio_13.IsChecked = True
    End Sub
    Private Sub Tite_14_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_14.PreviewMouseDown
        user_noe_chap_frosh = 14
        unchek()
        Radio_14.IsChecked = True

    End Sub

    Private Sub Tite_15_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_15.PreviewMouseDown
        user_noe_chap_frosh = 15
        unchek()
        Radio_15.IsChecked = True

    End Sub
    Private Sub Tite_16_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_16.PreviewMouseDown
        user_noe_chap_frosh = 16
        unchek()
        Radio_16.IsChecked = True
    End Sub
    Private Sub Tite_17_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_17.PreviewMouseDown
        user_noe_chap_frosh = 17
        unchek()
        Radio_17.IsChecked = True
    End Sub
    Private Sub Tite_18_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Tite_18.PreviewMouseDown
        user_noe_chap_frosh = 18
        unchek()
        Radio_18.IsChecked = True

    End Sub


    ''' <summary>
    ''' Clearing every radio before checking one keeps exactly one selected, whatever grouping the
    ''' radios have in markup; a new tile must be added here as well as getting its own handler.
    ''' </summary>
    Private Sub unchek()
        Radio_1.IsChecked = False
        Radio_2.IsChecked = False
        Radio_3.IsChecked = False
        Radio_5.IsChecked = False
        Radio_6.IsChecked = False
        Radio_7.IsChecked = False
        Radio_8.IsChecked = False
        Radio_9.IsChecked = False
        Radio_10.IsChecked = False
        Radio_11.IsChecked = False
        Radio_12.IsChecked = False
        Radio_13.IsChecked = False
        Radio_14.IsChecked = False
        Radio_15.IsChecked = False
        Radio_16.IsChecked = False
        Radio_17.IsChecked = False
        Radio_18.IsChecked = False
    End Sub

    Private Sub main_chap_faktor_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        ' Exactly one of Tite_2 and Tite_3 is hidden: with noe_hesabdari = 0 Tite_2 collapses and
        ' Tite_3 stays, with any other value Tite_3 collapses and Tite_2 stays.
        If noe_hesabdari <> 0 Then Tite_3.Visibility = Windows.Visibility.Collapsed
        If noe_hesabdari = 0 Then Tite_2.Visibility = Windows.Visibility.Collapsed
        ' Focus goes to Tite_1 even when another mode is stored.
        Tite_1.Focus()
        ' Restores the checked radio from the stored mode; a value outside 1–3 and 5–18 leaves
        ' every radio unchecked. The tests are independent Ifs, so at most one can match.
        If Module_dadeha.user_noe_chap_frosh = 1 Then
            Radio_1.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 2 Then
            Radio_2.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 3 Then
            Radio_3.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 5 Then
            Radio_5.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 6 Then
            Radio_6.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 7 Then
            Radio_7.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 8 Then
            Radio_8.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 9 Then
            Radio_9.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 10 Then
            Radio_10.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 11 Then
            Radio_11.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 12 Then
            Radio_12.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 13 Then
            Radio_13.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 14 Then
            Radio_14.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 15 Then
            Radio_15.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 16 Then
            Radio_16.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 17 Then
            Radio_17.IsChecked = True
        End If
        If Module_dadeha.user_noe_chap_frosh = 18 Then
            Radio_18.IsChecked = True
        End If
        ' Any exception while listing printers is swallowed so the page still opens, but the
        ' assignments after the loop are then skipped too, leaving the combo boxes without their
        ' saved names.
        Try
            ' Each installed printer name is added to all three lists in the same order, so the
            ' lists are identical.
            For i As Integer = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                Dim pr As String = System.Drawing.Printing.PrinterSettings.InstalledPrinters(i)
                print_faktor.Items.Add(pr)
                print_fish.Items.Add(pr)
                print_ashpaz.Items.Add(pr)
            Next i
            ' The saved names are applied as text after the lists are filled, so a saved printer
            ' that is no longer installed still shows its name.
            print_faktor.Text = name_printer_for_faktor
            print_fish.Text = name_printer_for_fish
            print_ashpaz.Text = name_printer_for_ashpaz
            chek_printer_kargah.IsChecked = printer_kargah_active
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all three combo boxes; it only records that something changed and does
    ''' not say which box.
    ''' </summary>
    Private Sub print_faktor_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles print_faktor.SelectionChanged, print_fish.SelectionChanged, print_ashpaz.SelectionChanged
        chang_printer = True
    End Sub

    Private Sub main_chap_faktor_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Unloaded
        ' With no printer change the page unloads without writing the ini file or updating the
        ' database, so the print mode is persisted only on this path.
        If chang_printer = False Then Exit Sub
        ' A non-empty string compares greater than "", so a blank combo box keeps its previous ini
        ' entry instead of being overwritten with nothing.
        If print_faktor.Text > "" Then Module_email.read_Write_IniFile("printer", "faktor", print_faktor.Text, True)
        If print_fish.Text > "" Then Module_email.read_Write_IniFile("printer", "fish", print_fish.Text, True)
        If print_ashpaz.Text > "" Then Module_email.read_Write_IniFile("printer", "ashpaz", print_ashpaz.Text, True)

        ' The checkbox state is written under the key "priner2" as the text of a Boolean, even
        ' when no printer text changed.
        Module_email.read_Write_IniFile("printer", "priner2", CStr(CBool(chek_printer_kargah.IsChecked)), True)
        ' The shared module fields take whatever read_Write_IniFile returns when called with False
        ' for the same section and key, rather than the combo box text directly.
        Module_dadeha.name_printer_for_faktor = Module_email.read_Write_IniFile("printer", "faktor", print_faktor.Text, False)
        Module_dadeha.name_printer_for_fish = Module_email.read_Write_IniFile("printer", "fish", print_fish.Text, False)
        Module_dadeha.name_printer_for_ashpaz = Module_email.read_Write_IniFile("printer", "ashpaz", print_ashpaz.Text, False)
        ' The shared flag is set from the checkbox directly, matching the value just written under
        ' "priner2".
        Module_dadeha.printer_kargah_active = CBool(chek_printer_kargah.IsChecked)

        ' Saves the chosen mode number for the row whose user_login equals Module_dadeha.id_user.
        ' The statement is built by string concatenation, with the id wrapped in single quotes.
        Call takdata_execute_table.sqlExecute("update acc_user set user_noe_chap_frosh= " & user_noe_chap_frosh & " where user_login ='" & Module_dadeha.id_user & "'")
    End Sub
End Class
