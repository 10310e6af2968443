' Event handlers for the jewel part of a gold sales form. Picking a jewel from the popup list
' fills the description, weight, wage and value boxes from matching purchase rows fetched through
' tak_Data. Typing in any of the three linked sale-price boxes recomputes the other two. Other
' handlers show or hide panels, grid columns and buttons, and open helper windows for adding
' goods, notes and the invoice profit view. The handlers share state through form-level fields
' such as chang_fi, noe_ojrat, box_name, tab_index and arzesh_roz_tala.
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.Editors
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.PivotGrid
Imports System.Data.SqlClient
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Data
Imports DevExpress.Xpf.Core
Imports DevExpress.XtraReports.UI
Imports System.Drawing.Printing
Imports Microsoft.Reporting.WinForms
Imports Microsoft.Win32
Imports DevExpress.Xpf.Grouping
Imports System.Media
Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

#Region "namayesh_javaher_form"
    ''' <summary>
    ''' Switches the panel between Visible and Hidden; namaysh_javaher runs only when the panel has
    ''' just been made visible.
    ''' </summary>
    Private Sub namayesh_javaher_form()
        If grid_javaher.Visibility = Windows.Visibility.Visible Then
            grid_javaher.Visibility = Windows.Visibility.Hidden
        Else
            grid_javaher.Visibility = Windows.Visibility.Visible
        End If
        If grid_javaher.Visibility = Windows.Visibility.Visible Then
            namaysh_javaher()
        End If
    End Sub
#End Region
#Region "group_javaher_IsVisibleChanged"
    ''' <summary>
    ''' Keeps the two groups mutually exclusive: whenever group_javaher's visibility changes,
    ''' group_kaghaz_bad takes the opposite state.
    ''' </summary>
    Private Sub group_javaher_IsVisibleChanged(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles group_javaher.IsVisibleChanged
        If group_javaher.Visibility = Windows.Visibility.Visible Then
            group_kaghaz_bad.Visibility = Windows.Visibility.Collapsed
        Else
            group_kaghaz_bad.Visibility = Windows.Visibility.Visible
        End If
    End Sub
#End Region
#Region "محاسبه قیمت پس از برچسب زنی"
    Private Sub TextBox_nerkh_frosh_LostFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_nerkh_frosh.LostFocus
        nerkh_frosh_javaher(1)
    End Sub
    Private Sub TextBox_nerkh_frosh_kol_LostFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_nerkh_frosh_kol.LostFocus
        nerkh_frosh_javaher(2)
    End Sub

    Private Sub TextBox_nerkh_frosh_ba_tala_LostFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_nerkh_frosh_ba_tala.LostFocus
        nerkh_frosh_javaher(3)
    End Sub

    ''' <summary>
    ''' Keeps three boxes consistent: the rate per unit of weight, the total (rate times weight),
    ''' and the total plus the gold value (the row's standard_vazn times arzesh_roz_tala). noe
    ''' selects which box is the source. For example, with weight 2, a gold value of 1500 and a rate
    ''' of 300 (noe 1), the total is 600 and the total with gold is 2100. Typing 2100 in the third
    ''' box (noe 3) reverses this and gives back 600 and 300.
    ''' </summary>
    Private Sub nerkh_frosh_javaher(noe)
        Try
            Dim arzesh_tala = CType(grid.CurrentItem, System.Data.DataRowView)("standard_vazn") * arzesh_roz_tala
            Dim vazn = CType(grid.CurrentItem, System.Data.DataRowView)("vazn")
            ' These Doubles start at 0, so a noe value that matches none of the branches writes
            ' zeros into all three boxes.
            Dim ghimat_nahai_kol, nerkh_frosh, nerkh_frosh_ba_tala As Double
            If noe = 1 Or noe = 4 Then
                nerkh_frosh = TextBox_nerkh_frosh.Text
                ghimat_nahai_kol = nerkh_frosh * vazn
                nerkh_frosh_ba_tala = ghimat_nahai_kol + arzesh_tala
            End If
            If noe = 2 Then
                ghimat_nahai_kol = TextBox_nerkh_frosh_kol.Text
                nerkh_frosh = ghimat_nahai_kol / vazn
                nerkh_frosh_ba_tala = ghimat_nahai_kol + arzesh_tala
            End If
            If noe = 3 Then
                nerkh_frosh_ba_tala = TextBox_nerkh_frosh_ba_tala.Text
                ghimat_nahai_kol = nerkh_frosh_ba_tala - arzesh_tala
                nerkh_frosh = ghimat_nahai_kol / vazn
            End If
            TextBox_nerkh_frosh.Text = nerkh_frosh
            TextBox_nerkh_frosh_kol.Text = ghimat_nahai_kol
            TextBox_nerkh_frosh_ba_tala.Text = nerkh_frosh_ba_tala
            If noe = 4 Then
                Exit Sub
            End If
        Catch ex As Exception
        End Try
    End Sub
    'End nerkh_forosh_javaher

#End Region
#Region "new_account"
    Private Sub new_kala_afzodan_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles new_kala_afzodan.MouseDown
        Try
            ' There is no goods item to extend while the combo is empty.
            If combokala.Text = "" Then Exit Sub
            Dim new_ac As New kala_new_add
            ' exit_kala_new_add runs when the dialog unloads.
            AddHandler new_ac.Unloaded, New RoutedEventHandler(AddressOf exit_kala_new_add)
            new_ac.kodkala = combokala.value_combo
            new_ac.namekala = combokala.Text
            new_ac.ShowDialog()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub kala_new_add_close()
        ' The query orders kala rows by id, newest first, so the combo shows the name of the row
        ' with the highest id.
        combokala.Text = tak_Data("SELECT   TOP (1) PERCENT name FROM  dbo.kala ORDER BY id DESC")
    End Sub

    Private Sub new_kala_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles new_kala.MouseDown
        Dim newkala As New kala_new(" کالای جدید را اضافه کنید ", combokala.Text, "")
        ' public_name_kala is read only after the kala_new constructor returns, so whatever that
        ' constructor leaves in it becomes the combo text.
        combokala.Text = public_name_kala
    End Sub

    ''' <summary>
    ''' Each button is flipped independently between Visible and Collapsed, so two buttons that
    ''' start in different states stay opposite.
    ''' </summary>
    Private Sub group_lookup_kala_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles group_lookup_kala.MouseDown
        If new_kala.Visibility = Windows.Visibility.Visible Then
            new_kala.Visibility = Windows.Visibility.Collapsed
        Else
            new_kala.Visibility = Windows.Visibility.Visible
        End If
        If new_kala_afzodan.Visibility = Windows.Visibility.Visible Then
            new_kala_afzodan.Visibility = Windows.Visibility.Collapsed
        Else
            new_kala_afzodan.Visibility = Windows.Visibility.Visible
        End If
    End Sub
#End Region
#Region "فعالسازی و عدم فعالسازی فیلد های تخفیف"
    Private Sub image_takhfif_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_takhfif.MouseDown
        fild_ghimat_ghabl_takhfif.Visible = Not fild_ghimat_ghabl_takhfif.Visible
        fild_darsad_takhfif.Visible = Not fild_darsad_takhfif.Visible
        ' Cell navigation lets the user move between the discount cells once they are shown;
        ' hiding them returns the grid to whole-row navigation.
        If fild_darsad_takhfif.Visible = True Then
            view.NavigationStyle = GridViewNavigationStyle.Cell
        End If
        If fild_darsad_takhfif.Visible = False Then
            view.NavigationStyle = GridViewNavigationStyle.Row
        End If
        grid.Focus()
    End Sub
#End Region

#Region "image_yaddasht"
    Private Sub image_yaddasht_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_yaddasht.MouseDown
        ' The account name is stored in the shared field before yaddasht is constructed, so the
        ' new window can read it.
        name_hesab_daftar = comboashkhas.Text
        Dim yad As New yaddasht
    End Sub
#End Region
#Region "group_aks_kharidar_PreviewMouseDown"
    Private Sub group_aks_kharidar_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_aks_kharidar.PreviewMouseDown
        Dim form_sod_factor As New sod_factor
        form_sod_factor.tarikh = tarikh_persianDatePicker.text
        form_sod_factor.shomareh = shomareh.Text
        ' Show is non-modal, so the form stays usable, and each click opens another window.
        form_sod_factor.Show()
    End Sub
#End Region
#Region "انتخاب جواهر"
    Private Sub popupWindow_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles popupWindow.PreviewKeyDown
        ' Escape does not cancel here: like Enter, it commits the highlighted jewel before closing
        ' the popup. Marking the key handled stops it from reaching other controls.
        If e.Key = Key.Enter Or e.Key = Key.Escape Then
            entekhab_javaher()
            popupWindow.IsOpen = False
            e.Handled = True
            tedad.Focus()
        End If
    End Sub
    Private Sub ListBox_javaher_PreviewMouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles ListBox_javaher.PreviewMouseDoubleClick
        entekhab_javaher()
        popupWindow.IsOpen = False
    End Sub

    ''' <summary>
    ''' Moving the selection commits each jewel immediately, so the fields update while the user
    ''' browses the list without closing the popup.
    ''' </summary>
    Private Sub ListBox_javaher_SelectedIndexChanged(sender As Object, e As RoutedEventArgs) Handles ListBox_javaher.SelectedIndexChanged
        entekhab_javaher()
    End Sub
#End Region
    Private Sub entekhab_javaher()
        Try
            Dim selec = ListBox_javaher.EditValue
            sharh_kala_dar_in_kharid.Text = selec
            ' Weight comes from the type-30 purchase row with the same goods code and description.
            ' Single quotes are doubled so the values remain valid SQL string literals.
            vazn.Text = tak_Data(" select standard_vazn  from kharid where kod_kala='" & Replace(CStr(combokala.value_combo), "'", "''") & "' and kod_noe_kharid=30 and sharh_kala_dar_in_kharid=N'" & Replace(CStr(selec), "'", "''") & "'")
            chang_fi = True
            Dim pish_farz As Object = tak_Data(" select pish_farz_1_frosh from kharid where kod_kala='" & Replace(CStr(combokala.value_combo), "'", "''") & "' and kod_noe_kharid=30 and sharh_kala_dar_in_kharid=N'" & Replace(CStr(selec), "'", "''") & "'")
            ' A missing or blank default wage counts as 0, so the wage multiplication below does
            ' not fail.
            If pish_farz Is Nothing OrElse IsDBNull(pish_farz) OrElse Trim(CStr(pish_farz)) = "" Then pish_farz = 0
            ojrat.Text = pish_farz * vazn.EditValue
            noe_ojrat = True
            ' noe_ojrat has just been set to True, so the second header is the one that is
            ' applied.
            If noe_ojrat = False Then
                GroupFrame_ojrat.Header = "اجرت گرمی به ریال"
            Else
                GroupFrame_ojrat.Header = "اجرت کل و ارزش سنگ ها"
            End If
            If tab_index = 0 Then
                ' An empty or zero fineness defaults to 750, which also avoids a zero in the
                ' conversion below.
                If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then ayar.Text = 750
                ' Converts the weight to its 750-fineness equivalent. For example, 10 at fineness
                ' 900 gives 10 / 750 * 900 = 12. With a wage of 500 and a daily rate of 1000, the
                ' value becomes 500 + 12000 = 12500.
                Dim value_ayar As Double = vazn.EditValue / 750 * ayar.EditValue
                arzesh.Text = (ojrat.EditValue + (mazaneh.ril_tala_roz * value_ayar)).ToString
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tedad_PreviewMouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles tedad.PreviewMouseDoubleClick
        javaher_find()
    End Sub
#Region "تقدم  سفید و زرد"
    Private Sub list_box_noe_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles list_box_noe.SelectionChanged
        ' Index 0 shows text_list11. Any other index, including -1 when nothing is selected, shows
        ' text_list12.
        If list_box_noe.SelectedIndex = 0 Then
            text_list12.Visibility = Windows.Visibility.Collapsed
            text_list11.Visibility = Windows.Visibility.Visible
        Else
            text_list11.Visibility = Windows.Visibility.Collapsed
            text_list12.Visibility = Windows.Visibility.Visible
        End If
    End Sub
#End Region

    Private Sub arzesh_GotFocus(sender As Object, e As RoutedEventArgs) Handles arzesh.GotFocus
        ' Records in box_name which input box last received focus.
        box_name = "arzesh"
    End Sub

    Private Sub ayar_GotFocus(sender As Object, e As RoutedEventArgs) Handles ayar.GotFocus
        box_name = "ayar"
    End Sub
End Class
