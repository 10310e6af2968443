' Item picker window that loads rows from view_kala into PhotosListBox, one tile per item. The
' tiles are filtered by the group and category combo boxes, or unfiltered after a click on
' image_kol. Selecting a tile copies the item's code, name and the quantity typed in textbox_adad
' into private fields, which the public properties expose. The same name field also receives the
' codes 1 to 5 from the print/cash button and the delete image. Escape and Unloaded hide the
' window rather than close it, so the stored values stay on the instance.
Imports System
Imports System.Collections.Generic
Imports System.Windows
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Imaging
Imports DevExpress.Xpf.Editors
Imports System.Windows.Threading
Imports System.Data
Imports System.Data.SqlClient
Imports System.Linq

Partial Public Class windows_kala
    ''' <summary>
    ''' These accessors only wrap fields that the handlers below fill; tedad_kala keeps the raw
    ''' textbox text, unparsed.
    ''' </summary>
    Public Property kod_kala() As String
        Get
            Return _kod_kala
        End Get
        Set(ByVal value As String)
            _kod_kala = value
        End Set
    End Property
    Private _kod_kala As String
    Public Property name_kala() As String
        Get
            Return _name_kala
        End Get
        Set(ByVal value As String)
            _name_kala = value
        End Set
    End Property
    Private _name_kala As String
    Public Property image_kala() As String
        Get
            Return _image_kala
        End Get
        Set(ByVal value As String)
            _image_kala = value
        End Set
    End Property
    Private _image_kala As String
    Public Property tedad_kala() As String
        Get
            Return _tedad_kala
        End Get
        Set(ByVal value As String)
            _tedad_kala = value
        End Set
    End Property
    Private _tedad_kala As String

    ''' <summary>
    ''' noe 0 loads the items for the selected group and category, and noe 1 loads every item; the
    ''' list is cleared first, so each call replaces the tiles.
    ''' </summary>
    Private Sub data_enter(ByVal noe As Integer)
        PhotosListBox.Items.Clear()

        Dim dr As SqlDataAdapter

        Dim groh_id As String = ""
        Dim dasteh_id As String = ""
        Dim mokaser As String = ""
        If noe = 0 Then
            ' Group comes from the "id" column and category from the "کد" column of the selected
            ' DataRowView; the cast throws if the selected value is not a DataRowView.
            groh_id = CType(ComboBoxEdit_groh.SelectedItemValue, DataRowView)("id").ToString
            dasteh_id = CType(ComboBoxEdit_dasteh.SelectedItemValue, DataRowView)("کد").ToString
            mokaser = "SELECT  full_kod,name,image_kod  FROM  view_kala   where  groh_kala_id= @groh_kala_id and  dasteh_kala_id =@dasteh_kala_id "
        End If
        If noe = 1 Then
            mokaser = "SELECT  full_kod,name,image_kod  FROM  view_kala   "
        End If


        dr = New SqlDataAdapter(mokaser, ConnectionString)
        ' Only the filtered query has placeholders, so parameters are added only for noe 0.
        If noe = 0 Then
            dr.SelectCommand.Parameters.AddWithValue("@groh_kala_id", groh_id)
            dr.SelectCommand.Parameters.AddWithValue("@dasteh_kala_id", dasteh_id)
        End If
        Dim ds As New DataTable
        ' ADO.NET counts CommandTimeout in seconds.
        dr.SelectCommand.CommandTimeout = 10000
        dr.Fill(ds)


        Dim NewVIEW As List(Of DataRow)
        NewVIEW = ds.Select.ToList

        Dim s As Image
        Dim picname As String

        For Each dni In NewVIEW


            ' Columns are read by position, matching the SELECT order full_kod, name, image_kod;
            ' reordering the SELECT would swap code, name and image.
            Dim sh_kala As String = dni.ItemArray(0).ToString
            Dim name_kala As String = dni.ItemArray(1).ToString


            picname = dni.ItemArray(2).ToString
            ' Each tile is a TextBlock: the text is the name, the ToolTip holds the code and the
            ' image is an inline; the selection handlers read the name and code back from these.
            Dim View1 As New TextBlock With {.Height = 80, .Width = 80, .TextWrapping = System.Windows.TextWrapping.Wrap, .TextAlignment = System.Windows.TextAlignment.Center}
            Dim tooltip As TextBlock = View1
            AddHandler View1.MouseDown, AddressOf sabad_select
            s = New Image With {.HorizontalAlignment = System.Windows.HorizontalAlignment.Center}
            tooltip.Text = name_kala
            tooltip.Margin = New Thickness(2, 2, 2, 2)
            ' Items with no image path show the placeholder under the server root.
            If picname = "" Then
                picname = "\Pic_kala\0.png"
            End If

            ' If building the Uri or bitmap throws, the placeholder is tried instead; a failure
            ' there is not caught and leaves data_enter.
            Try
                s.Source = New System.Windows.Media.Imaging.BitmapImage(New Uri(serverdir.server_dir & picname))
            Catch ex As Exception
                picname = "\Pic_kala\0.png"
                s.Source = New System.Windows.Media.Imaging.BitmapImage(New Uri(serverdir.server_dir & picname))

            End Try
            View1.ToolTip = sh_kala
            s.Tag = name_kala
            View1.Inlines.Add(s)
            PhotosListBox.Items.Add(View1)
        Next
    End Sub

    Private Sub sabad_select()
    End Sub



    ''' <summary>
    ''' Double-click and selection change copy the same three values; when nothing is selected the
    ''' cast yields Nothing and .Text throws, so double-click clears the code while selection change
    ''' keeps the previous values.
    ''' </summary>
    Private Sub PhotosListBox_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles PhotosListBox.MouseDoubleClick
        Try
            _tedad_kala = textbox_adad.Text.ToString
            _name_kala = CType(PhotosListBox.SelectedItem, TextBlock).Text
            _kod_kala = CType(PhotosListBox.SelectedItem, TextBlock).ToolTip
        Catch ex As Exception
            _kod_kala = ""

        End Try

    End Sub

    Private Sub PhotosListBox_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles PhotosListBox.SelectionChanged
        Try
            _tedad_kala = textbox_adad.Text.ToString
            _name_kala = CType(PhotosListBox.SelectedItem, TextBlock).Text
            _kod_kala = CType(PhotosListBox.SelectedItem, TextBlock).ToolTip
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fires for either combo box, so changing the group or the category reloads the list once both have a selection.
    ''' </summary>
    Private Sub ComboBoxEdit_groh_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ComboBoxEdit_groh.SelectedIndexChanged, ComboBoxEdit_dasteh.SelectedIndexChanged
        If ComboBoxEdit_groh.SelectedItemValue Is Nothing OrElse ComboBoxEdit_dasteh.SelectedItemValue Is Nothing Then Exit Sub
        data_enter(0)
    End Sub


    Private Sub image_kol_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_kol.MouseDown
        data_enter(1)

    End Sub

    ''' <summary>
    ''' Later checks override earlier ones: neither box checked gives 1, print only 2, cash only 3,
    ''' both 4 (both checked runs 2, then 3, then 4).
    ''' </summary>
    Private Sub button_chap_naghdi_jadid_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_chap_naghdi_jadid.Click
        _name_kala = "1"
        If check_chap.IsChecked = True Then
            _name_kala = "2"
        End If
        If chech_naghdi.IsChecked = True Then
            _name_kala = "3"
        End If
        If chech_naghdi.IsChecked = True And check_chap.IsChecked = True Then
            _name_kala = "4"
        End If
    End Sub

    Private Sub windows_kala_Unloaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles MyBase.Unloaded
        ' Leaving Handled false lets the Unloaded event keep routing after the window hides.
        e.Handled = False
        Dim payam2 As Integer = 0

        Me.Hide()


    End Sub

    Private Sub windows_kala_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        ' Focusing the list on activation lets arrow keys move the selection straight away.
        PhotosListBox.Focus()


    End Sub

    Private Sub windows_kala_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        ' Hide keeps the window instance, so the code, name and quantity stay readable afterwards.
        If e.Key = Key.Escape Then
            Me.Hide()


        End If
    End Sub

    Private Sub image_hazf_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_hazf.MouseDown
        ' This overwrites any selected item name with the code 5.
        _name_kala = "5"
    End Sub

    Private Sub payam_kala_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles MyBase.Loaded

    End Sub
End Class
