' Provides an input form for adding a new person or company row to the ashkhas table, and for
' picking an existing row instead. The constructor fills the type combo, shows the next code and
' attaches the control to the Win_Nemoneh host window ww. The add button, the cancel button and a
' grid double-click each close that window. Typing in the name box re-queries matching rows into
' the grid, and adding is enabled only when nothing matches. Saving checks permission, then
' duplicates, then inserts, and leaves the chosen name in name_hesab_daftar.
Imports System.Data
Imports System.Windows
Imports System.Windows.Input
Imports sharik_sql.takdata_execute_table
Imports ObroTo.dasrasi_user
Imports ObroTo.Module_dadeha

Public Class ashkhas_jadid
    ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' Virtual-key code for Tab, which keybd_event uses to simulate a key press.
    ''' </summary>
    Const VK_TAB As Byte = &H9
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Uid holds a fixed title that zakhireh passes to dasrasi_sabt_save as the key for the
        ' permission check.
        Me.Uid = "اطلاعات اولیه اشخاص و شرکتها"
        sql_data1()
        kod_moshtari()
        ww.user_control = Me
    End Sub
    Private Function sql_matn(matn As String) As String
        ' Doubles single quotes so the text can sit inside a single-quoted SQL literal, e.g.
        ' O'Neil becomes O''Neil.
        Return Replace(matn, "'", "''")
    End Function
    Private Sub sql_data1()
        Try
            ' Builds a fixed derived table with ids 0 to 4, so SelectedIndex 0 selects id 0.
            Dim sql_name As String = " select * from (select 0 as id ,'مشتری عادی' as name   union  select 1 as id ,'مشتری ویژه' as name union select 2 as id ,'همکار' as name  union  select 3 as id ,'کارکنان' as name union select 4 as id ,'سهامدار' as name ) as noe"
            Dim dt As DataTable = databasetable(sql_name)
            combo_noe_moshtari.ItemsSource = dt
            combo_noe_moshtari.SelectedIndex = 0
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 4 سیستم", 0)
        End Try
    End Sub
    Private Sub stack_vrod_etelaat_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles stack_vrod_etelaat.PreviewKeyDown, stack_vrod_etelaat2.PreviewKeyDown
        If e.Key = Key.Enter Then
            ' Turns Enter into a Tab press (flag 0) followed by a release (flag 2, key up), which
            ' moves focus to the next field.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click
        zakhireh()
        ww.Close()
    End Sub
    Private Sub zakhireh()
        If dasrasi_sabt_save(Me.Uid, tarikh_roz) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        Dim noe As String = CType(combo_noe_moshtari.SelectedItemValue, DataRowView).Item("id").ToString
        Dim name_ashkhas As String = tabtid_arabi_to_farsi(TextBox_name_khanevadeh.Text)
        ' The duplicate check and the insert both use this name cut to 30 characters.
        name_ashkhas = Left(name_ashkhas, 30)
        ' Any non-empty result means a row with exactly this name exists; the existing name is
        ' still passed back through name_hesab_daftar before leaving without inserting.
        If tak_Data("select isnull(id,0) from ashkhas  where name=N'" & sql_matn(name_ashkhas) & "'") > "" Then
            payam_msgbox("نام تکراری است")
            name_hesab_daftar = name_ashkhas
            Exit Sub
        End If
        ' The id is computed inside the insert as the largest numeric id above 1000 plus one, or
        ' 1001 if there is none; e.g. ids 1001 and 1005 give 1006, while ids of 1000 or less never
        ' affect it.
        Dim sql_ins As String = "insert into ashkhas (id,name,noe,mobile_1,address,tel)  VALUES ((select isnull((select max(convert(int,id))+1 from ashkhas where  id>1000),1001)),N'" & sql_matn(name_ashkhas) & "','" & sql_matn(noe) & "','" & sql_matn(textbox_hamrah.Text) & "','" & sql_matn(textbox_adres.Text) & "','" & sql_matn(texbox_tel.Text) & "')"
        sqlExecute(sql_ins)
        name_hesab_daftar = name_ashkhas
        TextBox_name_khanevadeh.Focus()
    End Sub
    Private Sub ashkhas_jadid_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' When noe_faaliat is 5, the second input panel is hidden.
        If noe_faaliat = 5 Then
            stack_vrod_etelaat2.Visibility = Visibility.Hidden
        End If
        TextBox_name_khanevadeh.Focus()
    End Sub
    Private Sub TextBox_name_khanevadeh_GotFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_name_khanevadeh.GotFocus
        TextBox_name_khanevadeh.SelectionStart = 0
        TextBox_name_khanevadeh.SelectionLength = TextBox_name_khanevadeh.Text.Length + 3
    End Sub

    Private Sub textbox_hamrah_GotFocus(sender As Object, e As RoutedEventArgs) Handles textbox_hamrah.GotFocus
        textbox_hamrah.SelectionStart = 0
        textbox_hamrah.SelectionLength = textbox_hamrah.Text.Length + 3
    End Sub

    Private Sub textbox_adres_GotFocus(sender As Object, e As RoutedEventArgs) Handles textbox_adres.GotFocus
        textbox_adres.SelectionStart = 0
        textbox_adres.SelectionLength = textbox_adres.Text.Length + 3
    End Sub

    Private Sub texbox_tel_GotFocus(sender As Object, e As RoutedEventArgs) Handles texbox_tel.GotFocus
        texbox_tel.SelectionStart = 0
        texbox_tel.SelectionLength = texbox_tel.Text.Length + 3
    End Sub
    Private Sub kod_moshtari()
        ' Uses the same expression as the insert, so the label shows the code the next save will
        ' get if no other insert happens first.
        lab_kod_moshtari.Content = tak_Data("select isnull((select max(convert(int,id))+1 from ashkhas where  id>1000),1001)")
    End Sub

    Private Sub TextBox_name_khanevadeh_LostFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_name_khanevadeh.LostFocus
        kod_moshtari()
    End Sub

    Private Sub button_cancel_Click(sender As Object, e As RoutedEventArgs) Handles button_cancel.Click
        ww.Close()
    End Sub

    Private Sub TextBox_name_khanevadeh_SelectionChanged(sender As Object, e As RoutedEventArgs) Handles TextBox_name_khanevadeh.SelectionChanged
        ' Runs on every caret move or edit with a substring match, so an empty box matches every
        ' non-null name. The add button stays enabled only while no row contains the typed text.
        grid.ItemsSource = databasetable("select * from ashkhas where name like  N'%" & sql_matn(TextBox_name_khanevadeh.Text) & "%' ")
        If grid.VisibleRowCount = 0 Then
            afzodan.IsEnabled = True
        Else
            afzodan.IsEnabled = False
        End If
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' Picks an existing row's name instead of adding one; any exception, such as having no
            ' current row, is ignored and the window stays open.
            name_hesab_daftar = CType(grid.CurrentItem, DataRowView).Item("name").ToString
            ww.Close()
        Catch ex As Exception
        End Try
    End Sub
End Class
