' Lets the user pick one record from a DevExpress grid filled from View_kala, or add a new one.
' Text typed into text_box_jostejo becomes the grid's search string and is completed by prefix,
' against full_kod and barcode when numer_or_string returns True and against the space-stripped
' name otherwise. Key, mouse and selection handlers copy the chosen row into the kod_kala and
' name_kala properties and the two text boxes. The not_chang and old_text fields are shared by
' these handlers so that text the code assigns itself does not run completion again. save_button2
' inserts a row with SQL and reloads the grid, and a separate windows_kala window can also supply
' a code, name and count.
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf
Imports System.Windows.Input
Imports System.Windows.Media.Effects
Public Class kala

    ''' <summary>
    ''' Holds the constructor's noe argument; the constructor also collapses image_jostejo2 when the
    ''' value is 1.
    ''' </summary>
    Dim _noe As Integer = 0
    ''' <summary>
    ''' Loaded can fire more than once, so the combo sources are reloaded each time but the grid
    ''' source and its search columns are set only on the first pass.
    ''' </summary>
    Dim start_grid As Boolean
    Private Sub payam_kala_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ComboBoxEdit_groh.ItemsSource = databasetable(" select * from dbo.View_tafzil_group")
        ComboBoxEdit_dasteh.ItemsSource = databasetable(" select * from dbo.View_dasteh_kala")

        If start_grid = False Then
            grid.ItemsSource = databasetable("select * from dbo.View_kala")
            view.SearchColumns = "name;full_kod;barcode"
            start_grid = True
        End If
    End Sub
    ''' <summary>
    ''' Set to True just before the search box text is changed by the code or by a deletion key; the
    ''' next TextChanged then updates the grid search, clears the flag and returns without
    ''' completing.
    ''' </summary>
    Dim not_chang As Boolean
    ''' <summary>
    ''' Typed text that last produced a completion; the same non-empty text arriving again returns
    ''' early from TextChanged.
    ''' </summary>
    Dim old_text As String
    Private Sub text_box_jostejo_GotFocus(sender As Object, e As RoutedEventArgs) Handles text_box_jostejo.GotFocus
        Try
            ' Clearing the search string shows all rows again, and the whole text is selected so
            ' the next key replaces it.
            view.SearchString = ""
            text_box_jostejo.SelectionStart = 0
            text_box_jostejo.SelectionLength = text_box_jostejo.Text.Length
        Catch ex As Exception
        End Try
    End Sub
    Private Sub text_box_jostejo_TextChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.TextChangedEventArgs) Handles text_box_jostejo.TextChanged


        ' The first typed character opens group2 and the drop-down so matches can be seen while
        ' typing.
        If Len(text_box_jostejo.Text) = 1 Then
            group2.Visibility = Windows.Visibility.Visible
            combobox1.IsDropDownOpen = True
        End If

        If text_box_jostejo.Text = "" Then
            not_chang = False
        End If
        ' Stops when the box already holds the completed value, which is what the nested
        ' TextChanged raised by the completion assignment below usually sees.
        If text_box_jostejo.Text = text_box_name_kala.Text Then
            Exit Sub
        End If


        ' The search string is applied before the scan, so the loops below walk only the rows the
        ' grid still shows.
        view.SearchString = text_box_jostejo.Text

        If not_chang = True Then
            not_chang = False
            old_text = ""
            Exit Sub
        End If

        Dim old_name As String = ""
        Dim old_kod_kala As String = ""
        Dim old_barcode As String = ""
        Dim new_value As String
        If old_text = text_box_jostejo.Text And old_text > "" Then
            Exit Sub
        End If

        new_value = text_box_jostejo.Text
        Dim i As Double
        If new_value > "" Then
            ' An empty grid, with no value in its first row, ends the handler with no completion.
            If grid.GetCellValue(0, "name") = Nothing Then
                Exit Sub
            End If

            If numer_or_string(new_value) Then
                For i = 0 To grid.VisibleRowCount - 1
                    Dim rh As Integer = grid.GetRowHandleByVisibleIndex(i)
                    ' Group rows hold no record values and are skipped.
                    If grid.IsGroupRowHandle(rh) Then Continue For
                    old_kod_kala = grid.GetCellValue(rh, "full_kod")
                    old_barcode = grid.GetCellValue(rh, "barcode")
                    ' Prefix test on the code: typing "101" matches full_kod "1010020000000004". A
                    ' barcode match also puts the row's full_kod, not its barcode, into
                    ' text_box_name_kala.
                    If Left(old_kod_kala, Len(new_value)) = new_value Then
                        Name_kala = grid.GetCellValue(rh, "name").ToString
                        kod_kala = old_kod_kala
                        Me.text_box_name_kala.Text = old_kod_kala
                        Exit For
                    ElseIf Left(old_barcode, Len(new_value)) = new_value Then
                        Name_kala = grid.GetCellValue(rh, "name").ToString
                        kod_kala = old_kod_kala
                        Me.text_box_name_kala.Text = old_kod_kala
                        Exit For
                    End If
                Next i
                ' With no match the name box still differs from the last full_kod read, so the
                ' drop-down opens instead of completing.
                If Me.text_box_name_kala.Text <> old_kod_kala Then
                    Me.group2.Visibility = Windows.Visibility.Visible
                    Me.combobox1.IsDropDownOpen = True
                    Exit Sub
                End If
            Else

                ' Spaces are removed from both sides, so typing "ab c" becomes "abc" and matches a
                ' name such as "abc d", which becomes "abcd".
                For i = 0 To grid.VisibleRowCount - 1
                    Dim rh As Integer = grid.GetRowHandleByVisibleIndex(i)
                    If grid.IsGroupRowHandle(rh) Then Continue For
                    old_name = CStr(grid.GetCellValue(rh, "name"))
                    old_name = Replace(old_name, " ", "")
                    new_value = Replace(new_value, " ", "")
                    If Left(old_name, Len(new_value)) = new_value Then
                        kod_kala = grid.GetCellValue(rh, "full_kod").ToString
                        Name_kala = grid.GetCellValue(rh, "name")
                        Me.text_box_name_kala.Text = grid.GetCellValue(rh, "name")
                        Exit For
                    End If
                Next i
                ' Same no-match test for names, compared with spaces removed.
                If Replace(Me.text_box_name_kala.Text, " ", "") <> old_name Then
                    Me.group2.Visibility = Windows.Visibility.Visible
                    Me.combobox1.IsDropDownOpen = True
                    Exit Sub
                End If
            End If

            ' After Exit For, i is the index at which the loop stopped, so that row is focused and
            ' selected in the grid.
            view.MoveFocusedRow(i)
            grid.SelectItem(view.FocusedRowHandle)
            old_text = text_box_jostejo.Text
            If numer_or_string(new_value) Then
                Me.text_box_name_kala.Text = kod_kala
            End If
            If Not numer_or_string(new_value) Then
                ' The caret stays after the typed characters, moved right by one when the
                ' completed name starts with a space and left by one when the typed text does.
                ' Typed "ab" with name " abc" gives 3, so the completed remainder ends up
                ' selected.
                Dim MyCaretIndex As Integer
                MyCaretIndex = Len(Me.text_box_jostejo.Text)
                If Left(Me.text_box_name_kala.Text, 1) = " " Then
                    MyCaretIndex += 1
                End If
                If Left(Me.text_box_jostejo.Text, 1) = " " Then
                    MyCaretIndex -= 1
                End If
                Dim my_str2 As String = text_to_text(Me.text_box_jostejo.Text, Me.text_box_name_kala.Text)
                ' When the rebuilt text already equals the name, not_chang is set before the
                ' assignment below raises TextChanged again.
                If my_str2 = Me.text_box_name_kala.Text Then
                    not_chang = True
                End If

                ' This assignment raises TextChanged again; the check on text_box_name_kala or the
                ' not_chang flag ends that nested call.
                Me.text_box_jostejo.Text = text_to_text(Me.text_box_jostejo.Text, Me.text_box_name_kala.Text)
                Me.text_box_jostejo.SelectionStart = MyCaretIndex

                Me.text_box_jostejo.SelectionLength = Me.text_box_name_kala.Text.Length

            End If

        End If
    End Sub
    Private Sub text_box_jostejo_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles text_box_jostejo.KeyUp
        ' Down moves focus from the text box into the grid, one row lower, and copies that row
        ' into both boxes; the Try ignores the case of no focused row.
        If e.Key = Key.Down Then
            grid.Focus()
            view.MoveFocusedRow(view.FocusedRowHandle + 1)
            grid.SelectItem(view.FocusedRowHandle)
            Try
                kod_kala = (grid.GetCellValue(view.FocusedRowHandle, "full_kod")).ToString
                name_kala = (grid.GetCellValue(view.FocusedRowHandle, "name")).ToString
                Me.text_box_name_kala.Text = name_kala
                Me.text_box_jostejo.Text = name_kala
            Catch ex As Exception

            End Try
        ElseIf e.Key = Key.Back Or e.Key = Key.Delete Then
            ' Clearing the completed value keeps the early exit at the top of TextChanged from
            ' matching after a deletion.
            Me.text_box_name_kala.Text = ""
            ' KeyUp comes after the deletion's TextChanged, so the flag is cleared here rather
            ' than set; set, it would skip completion of the next typed character.
            not_chang = False
        End If

    End Sub
    Private Sub text_box_jostejo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles text_box_jostejo.KeyDown
        If e.Key = Key.F5 Then
            Me.group2.Visibility = Windows.Visibility.Visible
            combobox1.IsDropDownOpen = True
        ElseIf e.Key = Key.Return Or e.Key = Key.Escape Then
            ' insert_new_record is set by save_button2_Click, so the first Return or Escape after
            ' a save is swallowed and the values it set are kept.
            If insert_new_record = True Then
                insert_new_record = False
                Exit Sub
            End If
            Try
                ' Prefers the grid's current item. If that fails, it falls back to the first row,
                ' and if that also fails it clears the text.
                kod_kala = CType(grid.CurrentItem, System.Data.DataRowView)("full_kod")
                name_kala = CType(grid.CurrentItem, System.Data.DataRowView)("name")
                Me.text_box_name_kala.Text = name_kala
                Me.text_box_jostejo.Text = name_kala

            Catch ex As Exception
                Try
                    kod_kala = (grid.GetCellValue(0, "full_kod")).ToString
                    name_kala = (grid.GetCellValue(0, "name")).ToString
                    Me.text_box_name_kala.Text = name_kala
                    Me.text_box_jostejo.Text = name_kala

                Catch ex2 As Exception
                    Me.text_box_jostejo.Text = ""
                End Try

            End Try

            ' Disabling and closing combobox1 ends the pick; image_jostejo's click enables it
            ' again.
            combobox1.IsEnabled = False
            combobox1.IsDropDownOpen = False
            text_box_jostejo.Focus()

        ElseIf e.Key = Key.Back Or e.Key = Key.Delete Then

            Me.text_box_name_kala.Text = ""
            ' KeyDown runs before the deletion changes the text, so the deletion's TextChanged
            ' sees this flag and skips completion.
            not_chang = True
        End If

    End Sub

    ''' <summary>
    ''' Clicking the grid copies the focused row into both boxes and returns focus to the search
    ''' box.
    ''' </summary>
    Private Sub grid_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDown
        Try
            kod_kala = (grid.GetCellValue(view.FocusedRowHandle, "full_kod")).ToString
            name_kala = (grid.GetCellValue(view.FocusedRowHandle, "name")).ToString
            Me.text_box_name_kala.Text = name_kala
            Me.text_box_jostejo.Text = name_kala
            text_box_jostejo.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub grid_SelectedItemChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            kod_kala = (grid.GetCellValue(view.FocusedRowHandle, "full_kod")).ToString
            name_kala = (grid.GetCellValue(view.FocusedRowHandle, "name")).ToString
            Me.text_box_name_kala.Text = name_kala
            Me.text_box_name_kala_text.Text = name_kala

            Dim old_focusable As Boolean = Me.text_box_jostejo.Focusable
            ' The search box is only overwritten while it cannot take focus and the drop-down is
            ' open. not_chang stops that write from starting completion.
            If Me.text_box_jostejo.Focusable = False And Me.text_box_jostejo.Text <> name_kala And combobox1.IsDropDownOpen Then
                Me.text_box_jostejo.Text = name_kala
                not_chang = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A double click updates only text_box_name_kala, not the search box.
    ''' </summary>
    Private Sub view_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles view.MouseDoubleClick
        Try
            kod_kala = (grid.GetCellValue(view.FocusedRowHandle, "full_kod")).ToString
            name_kala = (grid.GetCellValue(view.FocusedRowHandle, "name")).ToString
            Me.text_box_name_kala.Text = name_kala
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each step has its own Try so a failure in one still lets the others run: toggle the
    ''' drop-down, enable combobox1, then clear the search when it is now open so all rows show.
    ''' </summary>
    Private Sub image_jostejo_Mousedown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles image_jostejo.MouseDown
        Try
            combobox1.IsDropDownOpen = Not combobox1.IsDropDownOpen
        Catch ex As Exception
        End Try
        Try
            combobox1.IsEnabled = True
        Catch ex As Exception
        End Try
        Try
            If combobox1.IsDropDownOpen Then view.SearchString = ""
        Catch ex As Exception
        End Try

    End Sub
    Private Sub group3_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group3.PreviewKeyDown
        If e.Key = Key.Return Or e.Key = Key.Escape Then
            ' Negative row handles mean no data row is focused, and then the key is left alone.
            If view.FocusedRowHandle > -1 Then

                kod_kala = (grid.GetCellValue(view.FocusedRowHandle, "full_kod")).ToString
                name_kala = (grid.GetCellValue(view.FocusedRowHandle, "name")).ToString
                Me.text_box_name_kala.Text = name_kala
                Me.text_box_jostejo.Text = name_kala
                text_box_jostejo.Focus()
                text_box_jostejo.SelectionStart = 0
                text_box_jostejo.SelectionLength = text_box_jostejo.Text.Length
                ' The key is left unhandled so it keeps routing after focus moves to the search
                ' box.
                e.Handled = False
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns full_kod of the first visible data row whose name equals the search text exactly, or
    ''' "" when none does. Rows hidden by the current search string are not checked.
    ''' </summary>
    Public Function kod_fix() As String
        Dim i As Integer
        For i = 0 To grid.VisibleRowCount - 1
            Dim rh As Integer = grid.GetRowHandleByVisibleIndex(i)
            If grid.IsGroupRowHandle(rh) Then Continue For
            If grid.GetCellValue(rh, "name") = text_box_jostejo.Text Then
                Return (grid.GetCellValue(rh, "full_kod"))
            End If
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Holds the chosen record's full_kod; the handlers and save_button2_Click write it, and
    ''' callers read it.
    ''' </summary>
    Property kod_kala As String
        Get
            Return Me._kod_kala
        End Get
        Set(ByVal Value As String)
            Me._kod_kala = Value
        End Set
    End Property
    Private _kod_kala As String
    ''' <summary>
    ''' Name_kala and name_kala in this class are the same property, since Visual Basic names ignore
    ''' case.
    ''' </summary>
    Property name_kala As String
        Get
            Return Me._name_kala
        End Get
        Set(ByVal Value As String)
            Me._name_kala = Value
        End Set
    End Property
    Private _name_kala As String

    ''' <summary>
    ''' Setting this also resizes text_box_jostejo to the same width.
    ''' </summary>
    Property Width_kala As Integer
        Get
            Return Me._Width_kala

        End Get
        Set(ByVal Value As Integer)
            Me.text_box_jostejo.Width = Value
            Me._Width_kala = Value

        End Set
    End Property
    Private _Width_kala As Integer


    Property image_kala As String
        Get
            Return Me._image_kala
        End Get
        Set(ByVal Value As String)
            Me._image_kala = Value
        End Set
    End Property
    Private _image_kala As String


    ''' <summary>
    ''' Written only by sabad_select, from the windows_kala window.
    ''' </summary>
    Property tedad_kala As String
        Get
            Return Me._tedad_kala
        End Get
        Set(ByVal Value As String)
            Me._tedad_kala = Value
        End Set
    End Property
    Private _tedad_kala As String

    Public Sub New(ByVal noe As Integer)
        InitializeComponent()
        ' With noe equal to 1, the image that opens windows_kala is collapsed, so that window
        ' cannot be opened by clicking it.
        If noe = 1 Then Me.image_jostejo2.Visibility = Windows.Visibility.Collapsed
        _noe = noe
    End Sub

    Private Sub image_jostejo2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_jostejo2.MouseDown
        ' The same window is shown on every click, so its handlers are removed before they are added.
        RemoveHandler _kala_windows.PhotosListBox.MouseDoubleClick, AddressOf sabad_select
        RemoveHandler _kala_windows.button_chap_naghdi_jadid.Click, AddressOf chap_naghdi_jadid
        RemoveHandler _kala_windows.image_hazf.MouseDown, AddressOf hazf_record_ghabli
        AddHandler _kala_windows.PhotosListBox.MouseDoubleClick, AddressOf sabad_select
        AddHandler _kala_windows.button_chap_naghdi_jadid.Click, AddressOf chap_naghdi_jadid

        AddHandler _kala_windows.image_hazf.MouseDown, AddressOf hazf_record_ghabli
        Try
            ' The window is placed at a fixed screen position before it is shown; if showing
            ' fails, it is closed.
            _kala_windows.Top = 50
            _kala_windows.Left = 500
            _kala_windows.Hide()
            _kala_windows.Show()
        Catch ex As Exception
            _kala_windows.Close()
        End Try
    End Sub
    ''' <summary>
    ''' One windows_kala instance is created with this control and reused by every click on
    ''' image_jostejo2.
    ''' </summary>
    Private _kala_windows As windows_kala = New windows_kala
    ''' <summary>
    ''' Takes the window's code and shows its name in textbox_control_afzodan without changing
    ''' name_kala.
    ''' </summary>
    Private Sub hazf_record_ghabli()
        kod_kala = _kala_windows.kod_kala
        Me.textbox_control_afzodan.Text = _kala_windows.name_kala
    End Sub
    ''' <summary>
    ''' Copies only the window's name into textbox_control_afzodan.
    ''' </summary>
    Private Sub chap_naghdi_jadid()
        Me.textbox_control_afzodan.Text = _kala_windows.name_kala
    End Sub
    ''' <summary>
    ''' Takes code, name and count from the window. not_chang is set first so writing the search box
    ''' does not start completion.
    ''' </summary>
    Private Sub sabad_select()
        kod_kala = _kala_windows.kod_kala
        Name_kala = _kala_windows.name_kala
        tedad_kala = _kala_windows.tedad_kala

        not_chang = True
        Me.text_box_jostejo.Text = Name_kala
        Me.textbox_control_afzodan.Text = Name_kala
    End Sub

    Private Sub save_button2_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles save_button2.Click
        ' All three combos must have a value; otherwise a message is shown and nothing is written.
        If ComboBoxEdit_groh.SelectedItemValue Is Nothing Or ComboBoxEdit_dasteh.SelectedItemValue Is Nothing Or ComboBoxEdit_vahed.SelectedItemValue Is Nothing Then
            payam_msgbox("اطلاعات کامل نیست")
            Exit Sub
        End If
        insert_new_record = True
        ' kala_id is computed inside the insert as the largest existing kala_id below 999999000 in
        ' the same groh_kala_id and dasteh_kala_id, plus 1, or 1 when there is none. Existing ids
        ' 1, 2 and 5 give 6. Quotes in the name are doubled, and the N prefix keeps the text
        ' Unicode.
        Dim sqltext As Object = "insert into kala ( groh_kala_id,dasteh_kala_id,kala_id,vahed_meghdari,name) " & _
                " VALUES ('" & CType(ComboBoxEdit_groh.SelectedItemValue, System.Data.DataRowView)("id") & _
                "','" & CType(ComboBoxEdit_dasteh.SelectedItemValue, System.Data.DataRowView)("کد") & _
                "',(select isnull((select max(convert(int,kala_id))+1 from kala where kala_id<999999000  and " & _
                " groh_kala_id ='" & CType(ComboBoxEdit_groh.SelectedItemValue, System.Data.DataRowView)("id") & _
                "' and  dasteh_kala_id ='" & CType(ComboBoxEdit_dasteh.SelectedItemValue, System.Data.DataRowView)("کد") & "'),1) ) ,'" & _
                CType(ComboBoxEdit_vahed.SelectedItemValue, System.Data.DataRowView)("کد") & "',N'" & Replace(Me.text_box_jostejo.Text, "'", "''") & "')"

        sqlExecute(sqltext)
        ' Fills full_kod for every row where it is empty: groh_kala_id as 3 digits, dasteh_kala_id
        ' as 3 digits and kala_id as 10 digits. Group 2, category 15 and id 6 give
        ' "0020150000000006", 16 characters.
        sqltext = "update kala  set full_kod= (CONVERT([nvarchar](16),(format(CONVERT([int],[groh_kala_id]),'000')+format(CONVERT([int],[dasteh_kala_id]),'000'))+format(CONVERT([int],[kala_id]),'0000000000'))) where  isnull(full_kod,'')=''"
        sqlExecute(sqltext)

        ' The typed name is kept in memo_text and written back after the grid reload.
        Dim memo_text = Me.text_box_jostejo.Text
        grid.ItemsSource = databasetable("select * from dbo.View_kala")
        Me.text_box_jostejo.Text = memo_text
        ' kod_kala is read back as the full_kod of the kala row with the largest id.
        kod_kala = tak_Data("SELECT TOP (1) full_kod  FROM kala ORDER BY id DESC")
        Name_kala = memo_text
        text_box_name_kala.Text = Name_kala

        combobox1.IsEnabled = False
        combobox1.IsDropDownOpen = False
        text_box_jostejo.Focus()
    End Sub

    ''' <summary>
    ''' Set by save_button2_Click and cleared by the next Return or Escape in the search box.
    ''' </summary>
    Dim insert_new_record As Boolean
    Private Sub combobox1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles combobox1.SelectionChanged
        ' Any selection in combobox1 is cleared at once, so it never keeps a selected item.
        combobox1.SelectedItem = Nothing
        e.Handled = False
    End Sub

    Private Sub text_box_jostejo_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles text_box_jostejo.MouseDown
        ' A click in the search box selects all of its text, like focusing it does.
        text_box_jostejo.SelectionStart = 0
        text_box_jostejo.SelectionLength = text_box_jostejo.Text.Length
    End Sub
End Class
