Imports DevExpress.Xpf.Editors

''' <summary>
''' کمبوی جستجوی فرم های ورود اطلاعات. The list is a select that returns the columns name and id:
''' sql_data_String for name_combo "sql" (the default), else the query that
''' combobox_Module1.sql_text builds for name_combo. As the user types, the list is rebuilt from
''' sql_text(Text, Text, name_combo, sql_data_String). value_combo is the id of the chosen row
''' ("0" when none); setting it selects the row with that id.
''' </summary>
Public Class combobox_dravirix
    Inherits ComboBoxEdit

    Private _sql_data_String As String = ""
    Private _name_combo As String = "sql"
    Private _filling As Boolean
    Private _matn_payam As String = ""

    ''' <summary>The typed text matches no row (raised on Enter or on leaving the box).</summary>
    Public Shadows Event ProcessNewValue(sender As DependencyObject, e As ProcessNewValueEventArgs)
    ''' <summary>Something was dropped on the box (AllowDrop).</summary>
    Public Event Preview_daste_roohi()

    Public Sub New()
        DisplayMember = "name"
        ValueMember = "id"
    End Sub

    Public Property sql_data_String As String
        Get
            Return _sql_data_String
        End Get
        Set(value As String)
            _sql_data_String = If(value, "")
            _name_combo = "sql"
            por_kardan("")
        End Set
    End Property

    ''' <summary>ashkhas, bank, kala, kala_sang, kala_sayer, kala_tala, sandogh, sql ... (the cases of sql_text).</summary>
    Public Property name_combo As String
        Get
            Return _name_combo
        End Get
        Set(value As String)
            _name_combo = If(value, "")
            por_kardan("")
        End Set
    End Property

    ''' <summary>The id of the chosen row, "0" when no row is chosen.</summary>
    Public Property value_combo As String
        Get
            If SelectedItem Is Nothing Then Return "0"
            Dim kod As Object = GetValueOf(SelectedItem)
            If kod Is Nothing OrElse TypeOf kod Is DBNull Then Return "0"
            Return Convert.ToString(kod)
        End Get
        Set(value As String)
            Dim kod As String = If(value, "")
            Dim i As Integer = radif_kod(kod)
            If i < 0 AndAlso kod <> "" Then
                por_kardan("")
                i = radif_kod(kod)
            End If
            If i < 0 AndAlso kod <> "" Then
                por_kardan(kod)
                i = radif_kod(kod)
            End If
            SelectedIndex = i
            If i < 0 Then Text = ""
        End Set
    End Property

    ''' <summary>Set True to read the list again; the row named by the current Text stays chosen.</summary>
    Public Property combo_refresh As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
            If Not value Then Return
            Dim matn As String = Text
            por_kardan("")
            Dim i As Integer = radif_name(matn)
            If i < 0 AndAlso matn <> "" Then
                por_kardan(matn)
                i = radif_name(matn)
            End If
            If i >= 0 Then SelectedIndex = i
        End Set
    End Property

    ''' <summary>A free-text box with suggestions: typed text is kept and raises no ProcessNewValue.</summary>
    Public Property text_only As Boolean
    ''' <summary>Typed text that matches no row may stay in the box; otherwise the box is cleared.</summary>
    Public Property add_item As Boolean
    Public Property noe_tafzil As Integer
    Public Property name_bank As String
    Public Property barkod As Boolean?
    Public Property Key_Enter_Move_Next As Boolean
    Public Property AllowHighlightedTextOnFocus As Boolean
    Public Property LookUpDisplayMember As String
    Public Property x_width As String
    Public Property x_type As String
    Public Property table_name As String
    Public Property field_name As String
    Public Property show_field_name As String

    Public Property IsEditable As Boolean
        Get
            Return IsTextEditable
        End Get
        Set(value As Boolean)
            IsTextEditable = value
        End Set
    End Property

    ''' <summary>Fills the list from sql_text(matn, matn, name_combo, sql_data_String).</summary>
    Private Sub por_kardan(matn As String)
        Dim sql As String = combobox_Module1.sql_text(matn, matn, _name_combo, _sql_data_String)
        _filling = True
        Try
            ItemsSource = takdata_execute_table.databasetable(sql).DefaultView
        Finally
            _filling = False
        End Try
    End Sub

    Private Function radif_kod(kod As String) As Integer
        Dim list As IList = GetItemList()
        For i As Integer = 0 To list.Count - 1
            Dim v As Object = GetValueOf(list(i))
            If v IsNot Nothing AndAlso Convert.ToString(v) = kod Then Return i
        Next
        Return -1
    End Function

    Private Function radif_name(matn As String) As Integer
        Dim list As IList = GetItemList()
        For i As Integer = 0 To list.Count - 1
            If Convert.ToString(GetDisplayOf(list(i))) = matn Then Return i
        Next
        Return -1
    End Function

    ''' <summary>The typed text picks the row of that name; if the list has none, it is rebuilt for the text.</summary>
    Protected Overrides Function ParseText(matn As String) As Object
        If _filling Then Return EditValue
        Dim i As Integer = radif_name(matn)
        If i < 0 AndAlso matn <> "" Then
            por_kardan(matn)
            i = radif_name(matn)
        End If
        If i >= 0 Then Return GetValueOf(GetItemList()(i))
        Return matn
    End Function

    ''' <summary>A String written to SelectedItem chooses the row of that name.</summary>
    Protected Overrides Sub OnSelectedItemChanged(e As DependencyPropertyChangedEventArgs)
        If TypeOf e.NewValue Is String AndAlso Not GetItemList().Contains(e.NewValue) Then
            Text = CStr(e.NewValue)
            Return
        End If
        MyBase.OnSelectedItemChanged(e)
    End Sub

    ''' <summary>Typed text that matches no row: ProcessNewValue once per text, then keep or clear it.</summary>
    Private Sub sabt_matn()
        Dim matn As String = Text
        If text_only OrElse matn = "" OrElse SelectedItem IsNot Nothing OrElse matn = _matn_payam Then Return
        _matn_payam = matn
        RaiseEvent ProcessNewValue(Me, New ProcessNewValueEventArgs(matn))
        If SelectedItem Is Nothing AndAlso Not add_item AndAlso Text = matn Then Text = ""
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.Handled OrElse e.Key <> Key.Enter Then Return
        sabt_matn()
        If Key_Enter_Move_Next Then
            MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
            e.Handled = True
        End If
    End Sub

    Protected Overrides Sub OnIsKeyboardFocusWithinChanged(e As DependencyPropertyChangedEventArgs)
        MyBase.OnIsKeyboardFocusWithinChanged(e)
        If CBool(e.NewValue) Then
            _matn_payam = ""
            If AllowHighlightedTextOnFocus Then SelectAll()
        Else
            sabt_matn()
        End If
    End Sub

    Protected Overrides Sub OnPreviewDrop(e As DragEventArgs)
        MyBase.OnPreviewDrop(e)
        RaiseEvent Preview_daste_roohi()
    End Sub
End Class
