Imports System.Data.SqlClient
Imports DevExpress.Xpf.Core
Imports System.Management
Imports System.Windows.Media
Imports sharik_sql
Imports DevExpress.Xpf.Printing

Partial Public Class MainViewPage
    Inherits System.Windows.Controls.UserControl
    Dim timer As New System.Windows.Threading.DispatcherTimer
    Dim mplayer As New MediaPlayer()

    '''<summary>
    '''lab_backgrand control.
    '''</summary>
    Friend WithEvents lab_backgrand As System.Windows.Controls.Label

    '''<summary>
    '''menuasli control.
    '''</summary>
    Friend WithEvents menuasli As System.Windows.Controls.TextBlock

    '''<summary>
    '''image_color control.
    '''</summary>
    Friend WithEvents image_color As System.Windows.Controls.Image

    '''<summary>
    '''exit_karbar control.
    '''</summary>
    Friend WithEvents exit_karbar As System.Windows.Controls.Image

    '''<summary>
    '''namayesh_motalebat_tala control.
    '''</summary>
    Friend WithEvents namayesh_motalebat_tala As System.Windows.Controls.Image

    '''<summary>
    '''namayesh_motalebat control.
    '''</summary>
    Friend WithEvents namayesh_motalebat As System.Windows.Controls.Image

    '''<summary>
    '''image_kala control.
    '''</summary>
    Friend WithEvents image_kala As System.Windows.Controls.Image

    '''<summary>
    '''image_ashkhas control.
    '''</summary>
    Friend WithEvents image_ashkhas As System.Windows.Controls.Image

    '''<summary>
    '''image_backup control.
    '''</summary>
    Friend WithEvents image_backup As System.Windows.Controls.Image

    '''<summary>
    '''label_salmali control.
    '''</summary>
    Friend WithEvents label_salmali As DevExpress.Xpf.Editors.SpinEdit

    '''<summary>
    '''label_salmali2 control.
    '''</summary>
    Friend WithEvents label_salmali2 As System.Windows.Controls.Label

    '''<summary>
    '''label_name_sherkat control.
    '''</summary>
    Friend WithEvents label_name_sherkat As System.Windows.Controls.Label

    '''<summary>
    '''image_logo control.
    '''</summary>
    Friend WithEvents image_logo As System.Windows.Controls.Image

    '''<summary>
    '''dectop control.
    '''</summary>
    Friend WithEvents dectop As System.Windows.Controls.Image

    '''<summary>
    '''exit control.
    '''</summary>
    Friend WithEvents [exit] As System.Windows.Controls.Image

    '''<summary>
    '''label_nasb_kamel control.
    '''</summary>
    Friend WithEvents label_nasb_kamel As System.Windows.Controls.Label

    '''<summary>
    '''menu_col_2 control.
    '''</summary>
    Friend WithEvents menu_col_2 As System.Windows.Controls.ColumnDefinition

    '''<summary>
    '''Titetemp control.
    '''</summary>
    Friend WithEvents Titetemp As DevExpress.Xpf.LayoutControl.Tile

    '''<summary>
    '''Tite_101 control.
    '''</summary>
    Friend WithEvents Tite_101 As DevExpress.Xpf.LayoutControl.Tile

    '''<summary>
    '''text_1000 control.
    '''</summary>
    Friend WithEvents text_1000 As System.Windows.Controls.TextBlock

    '''<summary>
    '''text_1001 control.
    '''</summary>
    Friend WithEvents text_1001 As System.Windows.Controls.TextBlock

    '''<summary>
    '''text_1002 control.
    '''</summary>
    Friend WithEvents text_1002 As System.Windows.Controls.TextBlock

    '''<summary>
    '''Tite_102 control.
    '''</summary>
    Friend WithEvents Tite_102 As DevExpress.Xpf.LayoutControl.Tile

    '''<summary>
    '''text_2000 control.
    '''</summary>
    Friend WithEvents text_2000 As System.Windows.Controls.TextBlock

    '''<summary>
    '''text_2001 control.
    '''</summary>
    Friend WithEvents text_2001 As System.Windows.Controls.TextBlock

    '''<summary>
    '''text_2002 control.
    '''</summary>
    Friend WithEvents text_2002 As System.Windows.Controls.TextBlock

    '''<summary>
    '''Tite_104 control.
    '''</summary>
    Friend WithEvents Tite_104 As DevExpress.Xpf.LayoutControl.Tile

    '''<summary>
    '''Tite_105 control.
    '''</summary>
    Friend WithEvents Tite_105 As DevExpress.Xpf.LayoutControl.Tile

    ''' <summary>
    ''' Gives every tile in layoutItems_ha whose name starts with "Tite_" the title colour from the
    ''' settings file. A missing, unusable or unparseable setting leaves all tiles as they are.
    ''' </summary>
    Private Sub titl_color()
        Try

            ' The "#FFFFFFFF" passed here is also the value checked on the next line, so it counts
            ' as "no colour chosen".
            Dim str_scr = Read_Write_IniFile("main", "rang_titl", "#FFFFFFFF", False)
            ' Pure white and pure black mean the designer backgrounds stay. Any other string goes
            ' to ColorConverter, which throws if the string is not a colour. The outer Catch then
            ' ends the method before any tile is touched.
            If str_scr = "#FFFFFFFF" Or str_scr = "#FF000000" Then Exit Sub
            Dim converter As ColorConverter = New ColorConverter()
            Dim c As Color = CType(converter.ConvertFrom(str_scr), Color)
            Dim brush As SolidColorBrush = New SolidColorBrush()
            brush.Color = c
            Dim scolor = brush
            ' Each child is handled in its own Try, so a child that is not a Tile throws only on
            ' its own turn and the loop moves on.
            For i As Integer = 0 To layoutItems_ha.Children.Count - 1
                Try
                    ' Left returns the whole name when it is shorter than 5 characters, so short
                    ' or empty names never match.
                    Dim temp_str = Left(CType(layoutItems_ha.Children(i), DevExpress.Xpf.LayoutControl.Tile).Name, 5)
                    ' The match is case-sensitive and needs the underscore, so "Tite_101" matches
                    ' but "Titetemp" does not.
                    If temp_str = "Tite_" Then
                        ' Every matching tile gets the same brush instance.
                        CType(layoutItems_ha.Children(i), DevExpress.Xpf.LayoutControl.Tile).Background = scolor
                    End If
                Catch ex As Exception

                End Try
            Next

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' An exception in InitializeComponent or MainViewPage_Initialized shows a message box with
    ''' its text and is not rethrown: the callers (Sharik_MainWindows me_show, new_menu_main)
    ''' swallow it and would be left with no menu page. The page is still created, possibly only
    ''' half set up.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        Try
            InitializeComponent()
            ' Add any initialization after the InitializeComponent() call.
            MainViewPage_Initialized()
        Catch ex As Exception
            MsgBox("error" & vbCrLf & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Logout has to run before End, because End stops the whole process at once. No code runs
    ''' after it, and window Closing handlers do not fire.
    ''' </summary>
    Private Sub exit_karbar_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles exit_karbar.MouseDown
        Dim logout As New AuthManager()
        logout.Logout()
        End
    End Sub

End Class
