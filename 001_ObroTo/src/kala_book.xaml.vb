' Shows product records in a DevExpress book control, one page per record, and lets the user
' filter them from a side search pane. data_1 loads every row that the list_ghimat_ha() function
' returns, and button_jostejo_Click loads only the rows matching the filled search boxes. Both
' paths turn each row into a datakala through the shared list field and then give the book a copy
' of that list. The search pane is hidden by giving grid_jostejo a width of 0 and is shown by
' setting it to 150. The arrow buttons turn pages by sending simulated arrow-key presses to the
' focused book.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Windows.Input
Imports DevExpress.Xpf.Core
Imports System.Runtime.InteropServices
Public Class kala_book
    ''' <summary>
    ''' Shared buffer of datakala items, refilled by data_1 and by the search handler; the book
    ''' never binds to it directly, only to a copy.
    ''' </summary>
    Private ReadOnly list As New List(Of Object)
    Public Const VK_LBUTTON As Integer = &H1
    Public Const VK_RBUTTON As Integer = &H2

    ''' <summary>
    ''' Virtual-key codes for the arrow keys, sent by the page-turn buttons to move the book.
    ''' </summary>
    Public Const VK_LEFT As Integer = &H25
    Public Const VK_UP As Integer = &H26
    Public Const VK_RIGHT As Integer = &H27

    ''' <summary>
    ''' Set when a Ctrl key is seen in book_PreviewKeyDown, so that a later F press opens the search
    ''' pane.
    ''' </summary>
    Dim clt As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Uid = "تعریف کالا"
        ' Starts with the search pane collapsed, then loads the full product list before the book
        ' is shown.
        grid_jostejo.Width = 0
        data_1()
        book.FirstPage = DevExpress.Xpf.Controls.PageType.LeftPage

    End Sub

    ''' <summary>
    ''' Loads every row unfiltered and rebinds the book; also used by Border_MouseDown_1 to clear a
    ''' previous search.
    ''' </summary>
    Private Sub data_1()

        Dim sqlAdapter As New SqlDataAdapter("select * from list_ghimat_ha() ", ConnectionString)

        Dim dataTable = New DataTable

        ' CommandTimeout is in seconds, so a slow function call is given a very long wait before
        ' it fails.
        sqlAdapter.SelectCommand.CommandTimeout = 10000
        sqlAdapter.Fill(dataTable)

        Dim rows As List(Of DataRow) = dataTable.Select().ToList()

        list.Clear()
        For Each row As DataRow In rows
            ' The ItemArray positions must match the datakala constructor order (name, dasteh,
            ' groh, kod_kala, image_kod, vazn, ril, moshakhasat, sharh, weight_name), so the
            ' function's column order must stay the same.
            list.Add(New datakala(row.ItemArray(0).ToString(), row.ItemArray(1).ToString(), row.ItemArray(2).ToString(), row.ItemArray(3).ToString(), row.ItemArray(4).ToString(), row.ItemArray(5).ToString(), String.Format("{0:N0}", row.ItemArray(6).ToString()), row.ItemArray(7).ToString(), row.ItemArray(8).ToString(), row.ItemArray(9).ToString()))
        Next

        ' Handing over a new list means the next list.Clear() does not empty the collection the
        ' book is showing.
        book.DataSource = list.ToList()
    End Sub

    Private Sub Border_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        data_1()
    End Sub

    ''' <summary>
    ''' Builds one WHERE clause from six optional filters, in a fixed order, each ending in "and"
    ''' except the last.
    ''' </summary>
    Private Sub button_jostejo_Click(sender As Object, e As RoutedEventArgs) Handles button_jostejo.Click
        Dim sqlstr As String = "select * from list_ghimat_ha() where  "
        Dim row As System.Data.DataRow
        Dim parameters As New List(Of SqlParameter)

        ' A filled box adds a parameterised substring match; an empty one adds a
        ' column-equals-itself term so the chain of "and" stays valid.
        If textbox_name.Text > "" Then
            sqlstr = sqlstr + "  name LIKE N'%' + @name + N'%'  and  "
            parameters.Add(New SqlParameter("@name", textbox_name.Text))
        Else
            sqlstr = sqlstr + "  name = name  and "
        End If

        If textbox_groh.Text > "" Then
            sqlstr = sqlstr + "  groh_kala_name LIKE N'%' + @groh + N'%'  and  "
            parameters.Add(New SqlParameter("@groh", textbox_groh.Text))
        Else
            sqlstr = sqlstr + "  groh_kala_name = groh_kala_name  and "
        End If

        If textbox_dasteh.Text > "" Then
            sqlstr = sqlstr + " dasteh_kala_name LIKE N'%' + @dasteh + N'%'  and  "
            parameters.Add(New SqlParameter("@dasteh", textbox_dasteh.Text))
        Else
            sqlstr = sqlstr + "  dasteh_kala_name = dasteh_kala_name  and "
        End If

        If textbox_vazn_b.Text > "" Then
            ' Compares weight per unit, with a NULL tedad treated as 1; for example vazn 50 and
            ' tedad 10 gives 5, which is then checked against the lower bound.
            sqlstr = sqlstr + "  vazn / ISNULL(tedad, 1) >= @vazn_b  and  "
            ' Invariant culture means the bound must use a period as decimal separator, e.g.
            ' "2.5"; text that is not a number makes Decimal.Parse throw.
            parameters.Add(New SqlParameter("@vazn_b", Decimal.Parse(textbox_vazn_b.Text, CultureInfo.InvariantCulture)))
        Else
            sqlstr = sqlstr + " vazn = vazn  and "
        End If

        If textbox_vazn_k.Text > "" Then
            sqlstr = sqlstr + "   vazn / ISNULL(tedad, 1) <= @vazn_k  and  "
            parameters.Add(New SqlParameter("@vazn_k", Decimal.Parse(textbox_vazn_k.Text, CultureInfo.InvariantCulture)))
        Else
            sqlstr = sqlstr + "  vazn = vazn  and "
        End If

        If textbox_arzesh_b.Text > "" Then
            ' Value per unit is truncated to an int before comparing; for example ril 1000 and
            ' tedad 3 gives 333.
            sqlstr = sqlstr + " CONVERT(int, ril / ISNULL(tedad, 1)) >= @arzesh_b  and  "
            parameters.Add(New SqlParameter("@arzesh_b", Decimal.Parse(textbox_arzesh_b.Text, CultureInfo.InvariantCulture)))
        Else
            sqlstr = sqlstr + "   ril = ril  and "
        End If

        If textbox_arzesh_k.Text > "" Then
            ' The last term has no trailing "and", so the finished statement ends cleanly
            ' whichever branch is taken.
            sqlstr = sqlstr + " CONVERT(int, ril / ISNULL(tedad, 1)) <= @arzesh_k  "
            parameters.Add(New SqlParameter("@arzesh_k", Decimal.Parse(textbox_arzesh_k.Text, CultureInfo.InvariantCulture)))
        Else
            sqlstr = sqlstr + "  ril = ril   "
        End If

        Dim co As Integer = 0
        Dim sqlAdapter As New SqlDataAdapter(sqlstr, ConnectionString)
        ' Only filters that were filled in add parameters, so the set of parameters always matches
        ' the placeholders placed in sqlstr.
        sqlAdapter.SelectCommand.Parameters.AddRange(parameters.ToArray())
        Dim dataTable As New DataTable
        sqlAdapter.SelectCommand.CommandTimeout = 10000
        sqlAdapter.Fill(dataTable)
        Dim rows As List(Of DataRow) = dataTable.Select().ToList()
        list.Clear()

        For Each row In rows
            list.Add(New datakala(row.ItemArray(0).ToString(), row.ItemArray(1).ToString(), row.ItemArray(2).ToString(), row.ItemArray(3).ToString(), row.ItemArray(4).ToString(), row.ItemArray(5).ToString(), String.Format("{0:N0}", row.ItemArray(6).ToString()), row.ItemArray(7).ToString(), row.ItemArray(8).ToString(), row.ItemArray(9).ToString()))
        Next
        ' A new copy of the list is handed to the book after being refilled.
        book.DataSource = list.ToList()
        ' Focus returns to the book so arrow keys and Ctrl+F work again, and the pane is then
        ' collapsed.
        book.Focus()

        grid_jostejo.Width = 0
    End Sub

    ''' <summary>
    ''' Read-only view model for one book page; every value is stored as text, and the setters are
    ''' private so only the constructor fills them.
    ''' </summary>
    Public Class datakala
        Private _name As String
        Private _dasteh_kala_name As String
        Private _groh_kala_name As String
        Private _kod_kala As String
        Private _image_kod As String
        Private _vazn As String
        Private _ril As String,
                _moshakhasat As String
        Private _sharh As String
        Private _weight_name As String

        Public Property name As String
            Get
                Return _name
            End Get
            Private Set(ByVal value As String)
                _name = value
            End Set
        End Property

        Public Property dasteh_kala_name As String
            Get
                Return _dasteh_kala_name
            End Get
            Private Set(ByVal value As String)
                _dasteh_kala_name = value
            End Set
        End Property

        Public Property groh_kala_name As String
            Get
                Return _groh_kala_name
            End Get
            Private Set(ByVal value As String)
                _groh_kala_name = value
            End Set
        End Property

        Public Property kod_kala As String
            Get
                Return _kod_kala
            End Get
            Private Set(ByVal value As String)
                _kod_kala = value
            End Set
        End Property

        Public Property image_kod As String
            Get
                Return _image_kod
            End Get
            Private Set(ByVal value As String)
                _image_kod = value
            End Set
        End Property

        Public Property vazn As String
            Get
                Return _vazn
            End Get
            Private Set(ByVal value As String)
                _vazn = value
            End Set
        End Property

        Public Property ril As String
            Get
                Return _ril
            End Get
            Private Set(ByVal value As String)
                ' String.Format with N0 on a string argument returns the text unchanged, so the
                ' number formatting actually happens in the constructor.
                _ril = String.Format("{0:N0}", value)
            End Set
        End Property

        Public Property moshakhasat As String
            Get
                Return _moshakhasat
            End Get
            Private Set(ByVal value As String)
                _moshakhasat = value
            End Set
        End Property

        Public Property sharh As String
            Get
                Return _sharh
            End Get
            Private Set(ByVal value As String)
                _sharh = value
            End Set
        End Property

        Public Property weight_name As String
            Get
                Return _weight_name
            End Get
            Private Set(ByVal value As String)
                _weight_name = value
            End Set
        End Property

        Public Sub New(nam As String, dasteh_kala_nam As String, groh_kala_nam As String, kod_kal As String, image_ko As String, vaz As String, ri As String, moshakhasa As String, shar As String, weight_nam As String)
            name = nam
            dasteh_kala_name = dasteh_kala_nam
            groh_kala_name = groh_kala_nam
            kod_kala = kod_kal
            image_kod = image_ko
            vazn = vaz
            ril = String.Format("{0:N0}", Convert.ToDouble(ri))
            moshakhasat = moshakhasa
            sharh = shar
            weight_name = weight_nam
        End Sub

    End Class
    Private Sub book_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles book.PreviewKeyDown
        ' Ctrl and F arrive as separate key events, so the Ctrl press is remembered in clt until F
        ' comes.
        If e.Key = Key.RightCtrl Or e.Key = Key.LeftCtrl Then
            clt = True
        End If
        If e.Key = Key.F And clt = True Then
            grid_jostejo.Width = 150
            textbox_name.Focus()
            ' Clearing the flag means a second F after a single Ctrl press does not open the pane
            ' again.
            clt = False
        End If

    End Sub

    Private Sub book_PreviewMouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        Dim mus = e.GetPosition(Me)
        Dim x, y As Double

        x = mus.X
        y = mus.Y

        If x < 800 Then
            Exit Sub
        End If

    End Sub
    Private Sub left_book_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles left_book.MouseDown
        book.Focus()
        ' A key-down followed by a key-up (flag 2) simulates one full press, which the focused
        ' book takes as a page turn.
        keybd_event(VK_LEFT, 0, 0, 0)
        keybd_event(VK_LEFT, 0, 2, 0)
    End Sub

    Private Sub right_book_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles right_book.MouseDown
        book.Focus()
        keybd_event(VK_RIGHT, 0, 0, 0)
        keybd_event(VK_RIGHT, 0, 2, 0)
    End Sub

    Private Sub jostejo_book_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles jostejo_book.MouseDown
        ' Toggles the search pane between collapsed and its fixed open width of 150.
        If grid_jostejo.Width = 0 Then
            grid_jostejo.Width = 150
        Else
            grid_jostejo.Width = 0
        End If
    End Sub

    Private Sub kala_book_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Focusing the book on load lets keyboard navigation work at once without a click.
        book.Focus()
    End Sub
End Class
