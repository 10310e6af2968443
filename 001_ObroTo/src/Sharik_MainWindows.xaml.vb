' Keeps the main window hidden while a login dialog runs. When the login raises its menu event,
' the window builds its main page and applies settings read from the database and an ini file,
' then shows itself. So the order is Loaded, then the login dialog, then me_show, then Show. Most
' setup steps sit in their own Try blocks, and Show runs outside the outer one, so a failed
' setting does not keep the window hidden.
Imports System.Windows.Threading
Imports DevExpress.Data.Extensions
Imports System.Management
Imports DevExpress.Data
Imports Sharik.control_form
Imports System.ServiceProcess
Imports System.Drawing.Printing
Imports DevExpress.XtraReports.UI
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Media

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Sharik_MainWindows
    Inherits System.Windows.Window

    Private main_form As MainViewPage
    Private start As Boolean = True
    Private WithEvents printDoc As New PrintDocument
    Private _them As Integer
    Private old_form As String
    Private _name_form As String
    ''' <summary>
    ''' A VB array declared with (100) has 101 slots, indices 0 to 100.
    ''' </summary>
    Private ReadOnly kontrol_form(100) As String

    Private name_form_ejra As String = "منوی اصلی"
    Private start_page As Boolean = True
    Private ReadOnly tim As New Class_date
    Private chang As Integer = 0
    Private size_font As Integer = 0
    Private old_key As System.Windows.Input.Key

    Public Sub New()
        Dim mass As New msgbox_wait("خوش آمدید ..", 1, "")
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Dim print_toolt As New ToolTip
        print_toolt.Content = ""
        print_toolt.Focusable = True
    End Sub

    Private Sub Sharik_MainWindows_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Dim logi As Login = Nothing
        Try
            ' Hiding first leaves only the login dialog on screen until me_show calls Show.
            Hide()
            logi = New Login
            ' The handler must be attached before ShowDialog, because ShowDialog blocks until the
            ' login closes, and the menu event raised from inside it is what reaches me_show.
            AddHandler logi.menuEvent, AddressOf me_show
            logi.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' A login still open (the error came from inside it) can be tried again and show this
            ' window; with none, the hidden window would keep the program running unseen.
            If logi Is Nothing OrElse Not logi.IsVisible Then Close()
        End Try


    End Sub

    Private _kalameh As String = ""
    Private bazsazi As Boolean = False
    Private noe_screen As Integer = 0
    Private music_shomareh As Integer = 0
    Private ReadOnly music_list(100) As String
    Private touch_ok As Boolean = False
    Private win_size_Width As Double
    Private win_size_Height As Double
    Private start_size As Boolean = True

    Private Sub me_show() ' baraye sakhtan in function bus per ma_joee Login

        Try
            menu_namayesh = True
            Try
                ' When the options table has no rows, the isnull query yields '1'. If the query or
                ' conversion throws, the catch also falls back to 1.
                noe_hesabdari = Convert.ToInt32(tak_Data("select isnull((select top(1) item FROM options),'1')"))


            Catch ex As Exception
                noe_hesabdari = 1
            End Try


            farsi_read()
            _main_form.Visibility = Visibility.Collapsed
            row0.MaxHeight = 0
            main_form = New MainViewPage
            add_handler()
            _main.Content = main_form

            data_entry()

            ' In this branch each control has its own Try, so a failure on the first still lets
            ' the second be hidden. In the Else branch one Try covers both.
            If noe_hesabdari = 1 Then
                Try
                    mazenehha.Visibility = Visibility.Collapsed

                Catch ex As Exception

                End Try
                Try
                    image_motalebat_tala.Visibility = Visibility.Collapsed

                Catch ex As Exception

                End Try

            Else
                Try
                    mazenehha.Visibility = Visibility.Visible
                    image_motalebat_tala.Visibility = Visibility.Visible
                Catch ex As Exception

                End Try
            End If

            _time1()
            main_Width = SystemParameters.PrimaryScreenWidth

            Try
                music_list_add()
            Catch ex As Exception
            End Try
            ' Any nonzero value hides the three tiles. Since a failed read falls back to 1, they
            ' stay visible only when options holds 0.
            If noe_hesabdari <> 0 Then
                Try


                    Tite1_03.Visibility = Visibility.Collapsed
                    Tite1_13.Visibility = Visibility.Collapsed
                    Tite1_41.Visibility = Visibility.Collapsed
                Catch ex As Exception

                End Try
            End If
            Try
                _font_famili = tak_Data("select top 1 font_famili from options")
                _font_size = read_Write_IniFile("main", "font", "18", False)
                ' An empty font name from options falls back to the font of Atuo3.
                If _font_famili = "" Then
                    FontFamily = Atuo3.FontFamily
                Else
                    FontFamily = New System.Windows.Media.FontFamily(_font_famili)
                End If
                FontSize = _font_size

            Catch ex As Exception
            End Try
            noe_namayesh = 0
            ' The start flag limits theme_Screen to the first run of me_show. Later menu events
            ' skip it.
            If start = True Then theme_Screen()
            start = False

            ' Users whose noe_user is above 4 lose the context menu.
            If noe_user > 4 Then
                ContextMenu_1.Visibility = Visibility.Collapsed
            End If


            ' The current size_safhe is passed as the default, so a missing ini key keeps it. For
            ' example, a value of 90 triggers the resize, while 100 or more skips it.
            size_safhe = read_Write_IniFile("main", "size_safhe", size_safhe, False)
            If size_safhe < 100 Then
                Taghir_size_safeh()

            End If
        Catch ex As Exception
        End Try
        Try
            ' Placed after the outer Try so the window appears even when setup threw part way.
            Show()

            Dim j1 As New clear_memory.clsMemory
            j1 = Nothing
        Catch ex As Exception

        End Try

    End Sub
End Class
