' Implements a person and company lookup control. A search box filters a grid, hosted in a
' drop-down combobox, that is loaded from dbo.View_ashkhas. As text is typed it finds the first
' visible row whose id or mobile_1, or whose name with spaces removed, begins with the text, and
' autocompletes the box with that row. The chosen code and name are kept in _kod_ashkhas and
' _name_ashkhas and exposed through kod_ashkhas and name_ashkhas. F5 opens win_new_askkhas to add
' a record, and saving there runs update_data, which reloads the grid and selects the new record.
' The not_chang, old_text and insert_new_record flags tie the text and key handlers together.
Imports Intek.PcPosLibrary
Imports System.Data
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Data.Filtering
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Grid

''' <summary>
''' The host reads the current choice through kod_ashkhas and name_ashkhas. Width_ashkhas sizes the
''' search box.
''' </summary>
Public Class ashkhas
''' <summary>
''' When set, the next TextChanged that passes the equality check skips matching once. It is set
''' wherever code or a deletion changes the text, so that change is not autocompleted again.
''' </summary>
Private not_chang As Boolean
''' <summary>
''' Holds the search text at the last successful match, so a TextChanged with the same text does no
''' second search.
''' </summary>
Private old_text As String
    ''' <summary>
    ''' Guards Loaded against running twice. WPF raises Loaded again each time the control re-enters
    ''' the visual tree, and without the guard the save handler would be attached twice and the grid
    ''' reloaded.
    ''' </summary>
    Private start_grid As Boolean
    ''' <summary>
    ''' Set by update_data so the next Return or Escape in the search box is swallowed and does not
    ''' overwrite the record just saved with the grid's current item.
    ''' </summary>
    Private insert_new_record As Boolean
    ''' <summary>
    ''' A single new-record window is kept for the life of the control, and its save button is wired
    ''' once in Loaded.
    ''' </summary>
    Private ReadOnly win_new_akhkhas As New win_new_askkhas
    Sub New()

        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Uid = "اطلاعات اولیه اشخاص و شرکتها"


    End Sub

    Private Sub ashkhas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub payam_ashkhas_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        If start_grid Then Exit Sub
        ' update_data has no parameters. VB's relaxed delegates still let it handle Click.
        AddHandler win_new_akhkhas.save_button2.Click, AddressOf update_data
        grid.ItemsSource = databasetable("select * from dbo.View_ashkhas")
        ' SearchString filters on these three columns only, so the match loops below see just the
        ' rows that pass this filter.
        view.SearchColumns = "name;id;mobile_1"
        start_grid = True

    End Sub
    ''' <summary>
    ''' Runs after the new-record window saves. It shows the saved name in the search box and the
    ''' newest id in text_box_name_ashkhas.
    ''' </summary>
    Private Sub update_data()

        insert_new_record = True
        grid.ItemsSource = databasetable("select * from dbo.View_ashkhas")
        ' Set before the name is written into the search box, so that TextChanged does not search
        ' it again.
        not_chang = True
        _text_box_jostejo.Text = win_new_akhkhas.name_ashkhas
        _name_ashkhas = _text_box_jostejo.Text
        ' Takes the highest id in the ashkhas table as the code of the record just saved.
        _kod_ashkhas = tak_Data("SELECT TOP (1) id  FROM ashkhas ORDER BY id DESC")
        text_box_name_ashkhas.Text = _kod_ashkhas
        combobox1.IsEnabled = False
        combobox1.IsDropDownOpen = False
        text_box_jostejo.Focus()
    End Sub

    Private Sub text_box_jostejo_GotFocus(sender As Object, e As RoutedEventArgs) Handles text_box_jostejo.GotFocus
        Try
            ' Clearing the search string removes the grid filter, so the full list shows while the
            ' box is being edited.
            view.SearchString = ""
            text_box_jostejo.SelectionStart = 0
            text_box_jostejo.SelectionLength = text_box_jostejo.Text.Length
        Catch ex As Exception

        End Try


    End Sub

   
    Private Sub text_box_jostejo_TextChanged(sender As Object, e As TextChangedEventArgs) Handles text_box_jostejo.TextChanged

        ' The first typed character opens and enables the drop-down, so the grid is visible while
        ' matching.
        If Len(text_box_jostejo.Text) = 1 Then
            combobox1.IsDropDownOpen = True
            combobox1.IsEnabled = True
        End If

        If text_box_jostejo.Text = "" Then not_chang = False
        If text_box_jostejo.Text = text_box_name_ashkhas.Text Then Exit Sub


        view.SearchString = text_box_jostejo.Text


        If not_chang Then
            not_chang = False
            old_text = ""
            Exit Sub
        End If


        If old_text = text_box_jostejo.Text And old_text > "" Then
            Exit Sub
        End If

        Dim textjostejo As String = text_box_jostejo.Text


        If textjostejo > "" Then


            ' Stops if the filtered grid has no first row name, for example when nothing matches
            ' the filter.
            If grid.GetCellValue(0, "name") = Nothing Then
                Exit Sub
            End If
            Dim kod_ashkhas As String = ""
            Dim mobile_ashkhas As String
            Dim musavi As String = ""
            Dim ax As Double

            ' This branch matches by prefix of id, then of mobile_1. The else branch matches by
            ' prefix of name. In both, the first visible data row wins and group rows are skipped.
            If numer_or_string(textjostejo) Then
                For ax = 0 To grid.VisibleRowCount - 1
                    Dim rh As Integer = grid.GetRowHandleByVisibleIndex(ax)
                    If grid.IsGroupRowHandle(rh) Then Continue For


                    kod_ashkhas = grid.GetCellValue(rh, "id").ToString
                    mobile_ashkhas = grid.GetCellValue(rh, "mobile_1")

                    ' Compares only the first Len(text) characters, so typing "12" matches id
                    ' "125". The id is checked before mobile_1 within each row.
                    If (Left(kod_ashkhas, Len(textjostejo)) = textjostejo) Then

                        _name_ashkhas = grid.GetCellValue(rh, "name").ToString
                        _kod_ashkhas = kod_ashkhas
                        text_box_name_ashkhas.Text = kod_ashkhas
                        Exit For

                    ElseIf (Left(mobile_ashkhas, Len(textjostejo)) = textjostejo) Then

                        _name_ashkhas = grid.GetCellValue(rh, "name").ToString
                        _kod_ashkhas = kod_ashkhas
                        text_box_name_ashkhas.Text = kod_ashkhas

                        Exit For

                    End If

                Next

                ' If the loop ends without Exit For, ax equals VisibleRowCount. With 5 rows the
                ' loop runs 0 to 4 and leaves ax at 5, which is greater than 4, so the case is no
                ' match. The typed text is then given to the new-record window as a suggested
                ' name.
                If ax > grid.VisibleRowCount - 1 Then
                    win_new_akhkhas.textbox_name.Text = text_box_jostejo.Text

                    Exit Sub
                End If


            Else

                For ax = 0 To grid.VisibleRowCount - 1
                    Dim rh As Integer = grid.GetRowHandleByVisibleIndex(ax)
                    If grid.IsGroupRowHandle(rh) Then Continue For
                    musavi = Replace(grid.GetCellValue(rh, "name"), " ", "")
                    ' Spaces are removed from both the typed text and the name, so "a b" and "ab"
                    ' match the same rows.
                    textjostejo = Replace(textjostejo, " ", "")
                    If (Left(musavi, Len(textjostejo)) = textjostejo) Then

                        _kod_ashkhas = grid.GetCellValue(rh, "id").ToString
                        _name_ashkhas = grid.GetCellValue(rh, "name")
                        text_box_name_ashkhas.Text = grid.GetCellValue(rh, "name")
                        Exit For
                    End If

                Next

                ' After a match text_box_name_ashkhas holds that row's name, which equals musavi
                ' without spaces. Otherwise the typed text goes to the new-record window and
                ' nothing is focused.
                If Not Replace(text_box_name_ashkhas.Text, " ", "") = musavi Then
                    win_new_akhkhas.textbox_name.Text = text_box_jostejo.Text
                    Exit Sub
                End If

            End If

            ' ax is the visible index where the loop stopped, so the matched row is focused and
            ' selected.
            view.MoveFocusedRow(ax)
            grid.SelectItem(view.FocusedRowHandle)
            old_text = text_box_jostejo.Text


            If numer_or_string(textjostejo) Then
                text_box_name_ashkhas.Text = _kod_ashkhas
            End If

           

            If Not numer_or_string(textjostejo) Then

                ' The selection starts after the typed characters so the next keystroke replaces
                ' the autocompleted part. For example, with "ab" typed against "abcd" it starts at
                ' 2. Leading spaces in either text shift it by one.
                Dim selectionStartValue As Integer = Len(text_box_jostejo.Text)

                If Left(text_box_name_ashkhas.Text, 1) = " " Then
                    selectionStartValue += 1
                End If

                If Left(text_box_jostejo.Text, 1) = " " Then
                    selectionStartValue -= 1
                End If

                Dim dfg As String = text_to_text(text_box_jostejo.Text, text_box_name_ashkhas.Text)


                text_box_jostejo.Text = text_to_text(text_box_jostejo.Text, text_box_name_ashkhas.Text)


                text_box_jostejo.SelectionStart = selectionStartValue
                text_box_jostejo.SelectionLength = text_box_name_ashkhas.Text.Length

            End If


        End If



    End Sub

    ''' <summary>
    ''' Down moves into the grid one row further and copies that row into both text boxes. Back or
    ''' Delete clears the matched value.
    ''' </summary>
    Private Sub text_box_jostejo_KeyUp(sender As Object, e As KeyEventArgs) Handles text_box_jostejo.KeyUp

       
        If e.Key = Key.Down Then
            grid.Focus()
            view.MoveFocusedRow(view.FocusedRowHandle + 1)
            grid.SelectItem(view.FocusedRowHandle)
            Try
                _kod_ashkhas = grid.GetCellValue(view.FocusedRowHandle, "id").ToString
                _name_ashkhas = grid.GetCellValue(view.FocusedRowHandle, "name").ToString
                text_box_name_ashkhas.Text = _name_ashkhas
                text_box_jostejo.Text = _name_ashkhas
            Catch ex As Exception

            End Try

        End If
        ' Clears the match and sets not_chang, so the deletion is not refilled by autocomplete on
        ' the following TextChanged.
        If e.Key = Key.Back Or e.Key = Key.Delete Then
            text_box_name_ashkhas.Text = ""
            not_chang = True
        End If


    End Sub

    Private Sub text_box_jostejo_KeyDown(sender As Object, e As KeyEventArgs) Handles text_box_jostejo.KeyDown
        
        ' F5 passes the typed text to the new-record window as its name and brings the window up.
        ' If showing it fails, the window is closed.
        If e.Key = Key.F5 Then
            win_new_akhkhas.textbox_name.Text = text_box_jostejo.Text
            Try
                combobox1.IsDropDownOpen = False

                win_new_akhkhas.Hide()
                win_new_akhkhas.Show()
            Catch ex As Exception
                win_new_akhkhas.Close()
            End Try
        ElseIf e.Key = Key.Return Or e.Key = Key.Escape Then

            ' Consumes the first Return or Escape after a save, so the saved record stays
            ' selected.
            If insert_new_record Then
                insert_new_record = False

                Exit Sub
            End If
            Try

                ' Commits the grid's current row. If that fails it falls back to visible row 0. If
                ' that also fails the box is cleared.
                _kod_ashkhas = CType(grid.CurrentItem, DataRowView)("id")
                _name_ashkhas = CType(grid.CurrentItem, DataRowView)("name")
                text_box_name_ashkhas.Text = _name_ashkhas
                text_box_jostejo.Text = _name_ashkhas
            Catch ex As Exception

                Try

                    _kod_ashkhas = grid.GetCellValue(0, "id").ToString
                    _name_ashkhas = grid.GetCellValue(0, "name").ToString
                    text_box_name_ashkhas.Text = _name_ashkhas
                    text_box_jostejo.Text = _name_ashkhas

                Catch ex2 As Exception
                    text_box_jostejo.Text = ""
                End Try


            End Try
            combobox1.IsEnabled = False
            combobox1.IsDropDownOpen = False
        Else

        End If
        If e.Key = Key.Back Or e.Key = Key.Delete Then

            text_box_name_ashkhas.Text = ""
            not_chang = True
        End If
    End Sub

    Private Sub grid_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDown
        Try
            _kod_ashkhas = grid.GetCellValue(view.FocusedRowHandle, "id").ToString
            _name_ashkhas = grid.GetCellValue(view.FocusedRowHandle, "name").ToString
            text_box_name_ashkhas.Text = _name_ashkhas
            text_box_jostejo.Text = _name_ashkhas
            text_box_jostejo.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the focused row into the result fields and the two name boxes. The search box is
    ''' overwritten only while the drop-down is open and the box is not focusable.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            _kod_ashkhas = grid.GetCellValue(view.FocusedRowHandle, "id").ToString
            _name_ashkhas = grid.GetCellValue(view.FocusedRowHandle, "name").ToString
            text_box_name_ashkhas.Text = _name_ashkhas
            text_box_name_ashkhas_text.Text = _name_ashkhas

            Dim focus_text As Boolean = text_box_jostejo.Focusable
            If focus_text = False And Not text_box_jostejo.Text = _name_ashkhas And combobox1.IsDropDownOpen Then
                text_box_jostejo.Text = _name_ashkhas
                not_chang = True
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A double-click sets the result fields and text_box_name_ashkhas but does not touch the
    ''' search box.
    ''' </summary>
    Private Sub view_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles view.MouseDoubleClick
        Try
            _kod_ashkhas = grid.GetCellValue(view.FocusedRowHandle, "id").ToString
            _name_ashkhas = grid.GetCellValue(view.FocusedRowHandle, "name").ToString
            text_box_name_ashkhas.Text = _name_ashkhas
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The search icon toggles the drop-down. Opening it also clears the grid filter so the whole
    ''' list shows.
    ''' </summary>
    Private Sub image_jostejo_Mousedown(sender As Object, e As MouseEventArgs) Handles image_jostejo.MouseDown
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




    Private Sub group3_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles group3.PreviewKeyDown

        If e.Key = Key.Return Or e.Key = Key.Escape Then
            ' Negative handles, meaning group rows or no focused row, are ignored. For a data row,
            ' its values are copied and the search box is focused with all of its text selected.
            If view.FocusedRowHandle > -1 Then


                _kod_ashkhas = grid.GetCellValue(view.FocusedRowHandle, "id").ToString
                _name_ashkhas = grid.GetCellValue(view.FocusedRowHandle, "name").ToString
                text_box_name_ashkhas.Text = _name_ashkhas
                text_box_jostejo.Text = _name_ashkhas
                text_box_jostejo.Focus()
                text_box_jostejo.SelectionStart = 0
                text_box_jostejo.SelectionLength = text_box_jostejo.Text.Length

                ' Leaves the key unhandled so it continues to route after the row is committed.
                e.Handled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the id of the first visible data row whose name equals the search text exactly,
    ''' spaces included. It returns an empty string when no row matches.
    ''' </summary>
    Function kod_fix() As String
        For ax As Integer = 0 To grid.VisibleRowCount - 1
            Dim rh As Integer = grid.GetRowHandleByVisibleIndex(ax)
            If grid.IsGroupRowHandle(rh) Then Continue For
            If grid.GetCellValue(rh, "name") = text_box_jostejo.Text Then
                Return grid.GetCellValue(rh, "id")
            End If
        Next
        Return ""
    End Function

    Dim _kod_ashkhas As String

    Public Property kod_ashkhas() As String
        Get
            Return _kod_ashkhas
        End Get
        Set(ByVal value As String)
            _kod_ashkhas = value
        End Set
    End Property

    Dim _name_ashkhas As String

    Public Property name_ashkhas() As String
        Get
            Return _name_ashkhas
        End Get
        Set(ByVal value As String)
            _name_ashkhas = value
        End Set
    End Property

    Dim _Width_ashkhas As Integer

    Public Property Width_ashkhas() As Integer
        Get
            Return _Width_ashkhas
        End Get
        Set(ByVal value As Integer)
            ' Sets the search box width directly, so the value takes effect at once.
            text_box_jostejo.Width = value
            _Width_ashkhas = value
        End Set
    End Property

    Dim _image_ashkhas As String

    Public Property image_ashkhas() As String
        Get
            Return _image_ashkhas
        End Get
        Set(ByVal value As String)
            _image_ashkhas = value
        End Set
    End Property


    Dim _tedad_ashkhas As String

    Public Property tedad_ashkhas() As String
        Get
            Return _tedad_ashkhas
        End Get
        Set(ByVal value As String)
            _tedad_ashkhas = value
        End Set
    End Property


    Private Sub combobox1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles combobox1.SelectionChanged
        ' Clearing the selection keeps the combobox acting only as a container for the grid, with
        ' no item held as its value.
        combobox1.SelectedItem = Nothing
        e.Handled = False
    End Sub


    ''' <summary>
    ''' Clicking the search box selects all of its text, the same as on GotFocus.
    ''' </summary>
    Private Sub text_box_jostejo_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles text_box_jostejo.MouseDown

        text_box_jostejo.SelectionStart = 0
        text_box_jostejo.SelectionLength = text_box_jostejo.Text.Length

    End Sub

   

End Class
