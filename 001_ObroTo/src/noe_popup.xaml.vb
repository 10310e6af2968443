Imports System.Windows
Imports DevExpress.Xpf.Editors
Public Class noe_popup
    Private _name_select As String = ""
    Private _kod_select As Integer
    Private _noe As Integer
    ''' <summary>
    ''' Holds each option's id as a string, at the same position as its label in combo_noe, so the
    ''' combo's SelectedIndex maps a label to its code.
    ''' </summary>
    Private ReadOnly araye As New ArrayList
    Public Property name_select As String
        Get
            _name_select = combo_noe.Text
            Return _name_select
        End Get
        Set(value As String)
            _name_select = value
            combo_noe.Text = _name_select
        End Set
    End Property
    Public Property kod_select As Integer
        Get
            ' The code is read from araye at the combo's current index, so it reflects the list
            ' that popup_data built.
            _kod_select = araye.Item(combo_noe.SelectedIndex)
            Return _kod_select
        End Get
        Set(value As Integer)
            ' The value passes through num and is then compared as text with the stored ids; the
            ' first match is selected, for example 3 selects the fourth row, and if nothing
            ' matches the selection stays as it was.
            _kod_select = num(value)
            For i = 0 To araye.Count - 1
                If araye.Item(i).ToString = _kod_select.ToString Then
                    combo_noe.SelectedIndex = i
                    Exit Property
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Picks which option set popup_data loads; it must be set before the control's Loaded event,
    ''' because the list is built only then.
    ''' </summary>
    Public Property noe As Integer
        Get
            Return _noe
        End Get
        Set(value As Integer)
            _noe = value
        End Set
    End Property
    Private Sub popup_data()
        Dim que As String = ""
        ' Values 1 and 2 each build a seven-row union query with ids 0 through 6.
        Select Case _noe
            Case 1
                que = "select 'تسویه بدهی اشخاص ' as name ,0 as id union all select 'تسویه مساعده کارکنان' as name ,1 as id union all " _
                & " select 'تسویه وام کارکنان' as name ,2 as id union all " _
                & " select 'تسویه بدهی کارکنان' as name ,3 as id union all  " _
                & " select 'تسویه تنخواه گردان' as name ,4 as id union all " _
                & " select 'تسویه صندوق' as name ,5 as id union all  " _
                & " select 'افزایش سرمایه' as name ,6 as id  "
            Case 2
                que = "select 'تسویه طلب اشخاص' as name ,0 as id union all select 'مساعده کارکنان' as name ,1 as id union all " _
                & " select 'وام کارکنان' as name ,2 as id union all " _
                & " select 'جاری کارکنان' as name ,3 as id union all  " _
                & " select 'تنخواه گردان' as name ,4 as id union all " _
                & " select 'صندوق' as name ,5 as id union all  " _
                & " select 'برداشت سرمایه' as name ,6 as id  "
        End Select
        Dim mytable = databasetable(que).Select.ToList
        ' Both lists are cleared together so that labels and ids keep matching positions after a
        ' reload.
        combo_noe.Items.Clear()
        araye.Clear()
        For Each row In mytable
            combo_noe.Items.Add(row.ItemArray(0).ToString)
            araye.Add(row.ItemArray(1).ToString)
        Next

    End Sub
    Private Sub combo_noe_SelectedIndexChanged(sender As Object, e As RoutedEventArgs) Handles combo_noe.SelectedIndexChanged
        ' If the lookup fails, for example when no item is selected, both fields fall back to an
        ' empty name and code 0.
        Try
            _name_select = str_num(combo_noe.Text)
            _kod_select = araye.Item(combo_noe.SelectedIndex).ToString
        Catch ex As Exception
            _name_select = ""
            _kod_select = 0
        End Try

    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub noe_popup_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        popup_data()
    End Sub
End Class
