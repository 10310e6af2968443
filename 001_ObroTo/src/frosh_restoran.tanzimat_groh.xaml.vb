Imports System.Data
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Editors

''' <summary>
''' The item side of the restaurant sales screen: the group settings, the six section lists
''' (stac_list_kol), the card-reader service and port, and the item panel's own events.
''' </summary>
Partial Public Class frosh_restoran
    Inherits System.Windows.Controls.UserControl

    ' True while fehrest_list fills the lists or a list's choice is cleared, so that
    ' listbox_SelectedIndexChanged sells nothing then.
    Dim list_por_shodan As Boolean

#Region "tanzimat groh"
    ''' <summary>
    ''' The group settings come back from the ini file (section "frosh", "True"/"False" as
    ''' frosh_form keeps its check boxes); the six section lists show only with chek_groh_entekhabi.
    ''' </summary>
    Private Sub frosh_restoran_Loaded_groh(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        chek_groh_asli.IsChecked = (read_Write_IniFile("frosh", "groh_asli", "False", False) = "True")
        chek_groh_entekhabi_kol.IsChecked = (read_Write_IniFile("frosh", "groh_entekhabi_kol", "False", False) = "True")
        chek_groh_entekhabi.IsChecked = (read_Write_IniFile("frosh", "groh_entekhabi", "False", False) = "True")
        chek_groh_trazo.IsChecked = (read_Write_IniFile("frosh", "groh_trazo", "False", False) = "True")
        groh_asli_item = (chek_groh_asli.IsChecked = True)
        groh_entekhbi_kol_item = (chek_groh_entekhabi_kol.IsChecked = True)
        namayesh_list_ha()
    End Sub

    ''' <summary>groh_asli_item keeps namayesh_stackkol on the tab shown instead of tab 12.</summary>
    Private Sub chek_groh_asli_Checked(sender As Object, e As RoutedEventArgs) Handles chek_groh_asli.Checked, chek_groh_asli.Unchecked
        groh_asli_item = (chek_groh_asli.IsChecked = True)
        read_Write_IniFile("frosh", "groh_asli", groh_asli_item.ToString, True)
    End Sub

    ''' <summary>With groh_entekhbi_kol_item (and not groh_asli_item) namayesh_stackkol returns to tab 12.</summary>
    Private Sub chek_groh_entekhabi_kol_Checked(sender As Object, e As RoutedEventArgs) Handles chek_groh_entekhabi_kol.Checked, chek_groh_entekhabi_kol.Unchecked
        groh_entekhbi_kol_item = (chek_groh_entekhabi_kol.IsChecked = True)
        read_Write_IniFile("frosh", "groh_entekhabi_kol", groh_entekhbi_kol_item.ToString, True)
    End Sub

    Private Sub chek_groh_entekhabi_Checked(sender As Object, e As RoutedEventArgs) Handles chek_groh_entekhabi.Checked, chek_groh_entekhabi.Unchecked
        read_Write_IniFile("frosh", "groh_entekhabi", (chek_groh_entekhabi.IsChecked = True).ToString, True)
        namayesh_list_ha()
    End Sub

    ''' <summary>barcode_KeyDown reads chek_groh_trazo itself (a plain code is then a scale line); only kept here.</summary>
    Private Sub chek_groh_trazo_Checked(sender As Object, e As RoutedEventArgs) Handles chek_groh_trazo.Checked, chek_groh_trazo.Unchecked
        read_Write_IniFile("frosh", "groh_trazo", (chek_groh_trazo.IsChecked = True).ToString, True)
    End Sub

    Private Sub namayesh_list_ha()
        If chek_groh_entekhabi.IsChecked = True Then
            stac_list_kol.Visibility = Visibility.Visible
            fehrest_list()
        Else
            stac_list_kol.Visibility = Visibility.Collapsed
        End If
    End Sub
#End Region

#Region "list ha"
    Private Function label_ha() As Label()
        Return {label_s1, label_s2, label_s3, label_s4, label_s5, label_s6}
    End Function

    Private Function list_ha() As ListBoxEdit()
        Return {listbox1, listbox2, listbox3, listbox4, listbox5, listbox6}
    End Function

    ''' <summary>
    ''' List N shows the items of section N (kala_fehrest tab N) under the section's name
    ''' (name_bakhsh, as the tabs are named).
    ''' </summary>
    Private Sub fehrest_list()
        list_por_shodan = True
        Try
            Dim labels As Label() = label_ha()
            Dim lists As ListBoxEdit() = list_ha()
            For i As Integer = 0 To 5
                Dim tab As Integer = i + 1
                Try
                    labels(i).Content = name_bakhsh(tab)
                    lists(i).DisplayMember = "name"
                    lists(i).ValueMember = "full_kod"
                    lists(i).ItemsSource = databasetable("select f.kod_kala as full_kod, k.name from kala_fehrest f inner join kala k on k.full_kod = f.kod_kala where f.tab=@tab and isnull(f.kod_kala,'')<>'' order by f.radif", New SqlParameter("@tab", tab)).DefaultView
                    lists(i).SelectedIndex = -1
                Catch ex As Exception
                End Try
            Next
        Finally
            list_por_shodan = False
        End Try
    End Sub

    ''' <summary>
    ''' A section's name makes it the list of tab 12 (list_shomareh): fehrest_kala shows its items
    ''' there and image_add_kala adds to it.
    ''' </summary>
    Private Sub label_s_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_s1.MouseDown, label_s2.MouseDown, label_s3.MouseDown, label_s4.MouseDown, label_s5.MouseDown, label_s6.MouseDown
        Dim shomareh_list As Integer = Array.IndexOf(label_ha(), CType(sender, Label)) + 1
        If shomareh_list < 1 Then Exit Sub
        list_shomareh = shomareh_list.ToString
        entekhab_tab(12)
        fehrest_list()
        text_barcode.Focus()
    End Sub

    ''' <summary>
    ''' An item picked in list N goes through kala_btn_click as an item button does: it is sold,
    ''' or with chek_hazf_kala ticked it leaves list N (list_shomareh) and the lists are read again.
    ''' The choice is then cleared so the same item can be picked again.
    ''' </summary>
    Private Sub listbox_SelectedIndexChanged(sender As Object, e As RoutedEventArgs) Handles listbox1.SelectedIndexChanged, listbox2.SelectedIndexChanged, listbox3.SelectedIndexChanged, listbox4.SelectedIndexChanged, listbox5.SelectedIndexChanged, listbox6.SelectedIndexChanged
        If list_por_shodan Then Exit Sub
        Dim list As ListBoxEdit = CType(sender, ListBoxEdit)
        If list.SelectedIndex < 0 Then Exit Sub
        Dim row As DataRowView = TryCast(list.SelectedItem, DataRowView)
        list_shomareh = (Array.IndexOf(list_ha(), list) + 1).ToString
        If row IsNot Nothing Then
            Dim hazf As Boolean = (chek_hazf_kala.IsChecked = True)
            Dim dokmeh As New Button With {.Tag = row("full_kod").ToString}
            Dim click As New kala_btn_click With {.dokmeh_kala = dokmeh, .form = Me}
            click.entekhab_kala()
            If hazf Then fehrest_list()
        End If
        list_por_shodan = True
        list.SelectedIndex = -1
        list_por_shodan = False
        text_barcode.Focus()
    End Sub
#End Region

#Region "item panel"
    ''' <summary>A tap on the item panel clears the last message first, as frosh_form does for its whole screen.</summary>
    Private Sub stackkol_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles stackkol.PreviewMouseDown
        payam("")
    End Sub

    ''' <summary>
    ''' In the search result, Escape goes back to the item panel; other keys go back to the barcode
    ''' box, where typing goes on.
    ''' </summary>
    Private Sub stack_joze_KeyDown(sender As Object, e As KeyEventArgs) Handles stack_joze.KeyDown
        If e.Key = Key.Escape Then
            namayesh_stackkol()
            e.Handled = True
        Else
            text_barcode.Focus()
        End If
    End Sub

    ''' <summary>The back tile of the search result: reaching it returns to the item panel, as its tap does.</summary>
    Private Sub Tile2_MouseEnter(sender As Object, e As MouseEventArgs) Handles Tile2.MouseEnter
        If stack_joze.Visibility = Visibility.Visible Then namayesh_stackkol()
    End Sub

    ''' <summary>The items tab opens the items panel (itemha: sections, colours, group settings).</summary>
    Private Sub tab_item_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles tab_item.MouseDown
        itemha.IsActive = True
        e.Handled = True
    End Sub

    ''' <summary>Closes the items panel; the focus goes back to the barcode box.</summary>
    Private Sub button_popup_close_Click(sender As Object, e As RoutedEventArgs) Handles button_popup_close.Click
        itemha.IsActive = False
        text_barcode.Focus()
    End Sub
#End Region

#Region "sabt kol"
    ''' <summary>Re-records the invoices in frosh_sabt_mojadad, as frosh_form's sabt_kol does.</summary>
    Private Sub butt_sabt_kol_Click(sender As Object, e As RoutedEventArgs) Handles butt_sabt_kol.Click
        Dim frm As New frosh_sabt_mojadad
        If dasrasi_user.dasrasi_user_form_loaded(frm.Uid) = False Then Exit Sub
        _Content = Me.Content
        AddHandler frm.image_exit.MouseDown, AddressOf frosh_sabt_mojadad_exit
        Me.Content = frm
    End Sub

    Private Sub frosh_sabt_mojadad_exit(sender As Object, e As MouseButtonEventArgs)
        Me.Content = If(_Content, Manager)
        _Content = Nothing
        grid_update()
        update_poz_ril()
        text_barcode.Focus()
    End Sub
#End Region

#Region "poz"
    ''' <summary>The card reader's COM port is kept as poz_Click keeps it.</summary>
    Private Sub port_keshavarzi_LostFocus(sender As Object, e As RoutedEventArgs) Handles port_keshavarzi.LostFocus
        If Trim(port_keshavarzi.Text) = "" Then
            port_keshavarzi.Text = port_com
            Exit Sub
        End If
        port_com = Trim(port_keshavarzi.Text)
        read_Write_IniFile("frosh", "port_keshavarzi", port_com, True)
    End Sub

    ''' <summary>
    ''' Starts the PC-POS service (POSPC_BPM) that the service card reader (n_poz 1, poz_melat_send)
    ''' sends to, and waits for it to run.
    ''' </summary>
    Private Sub butt_start_servise_Click(sender As Object, e As RoutedEventArgs) Handles butt_start_servise.Click
        Try
            Dim service As ServiceController = ServiceController.GetServices().FirstOrDefault(Function(s) s.ServiceName = "POSPC_BPM")
            If service Is Nothing Then
                payam("سرویس پوز پی سی روی این کامپیوتر نصب نشده است", "", 1)
                Exit Sub
            End If
            If service.Status <> ServiceControllerStatus.Running Then
                service.Start()
                service.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
            End If
            payam("سرویس پوز پی سی فعال است", "", 0)
        Catch ex As Exception
            payam_msgbox("سرویس پوز پی سی  غیر فعال شده است " & vbCrLf &
                         " میتوانید این سرویس را  به صورت دستی  استارت کنید " & vbCrLf &
                         " یا برنامه  را بسته و برنامه را مجددا با استفاده از " & vbCrLf & "run as administrator" & vbCrLf & "اجرا کنید")
        End Try
        text_barcode.Focus()
    End Sub
#End Region

End Class
