' Hosts the help viewer inside a WPF window. The caller sets name_form before the window loads.
' Loaded then passes it to a new help1 placed in win_form_host, so changing name_form afterwards
' has no effect. Escape or a click on the image_exit image closes the window.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports sharik_sql.modules

Public Class Win_help

  Property my_size As Decimal

  Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Uid = "گالری"

  End Sub

  Public Property name_form As String
  ''' <summary>
  ''' Also makes the shared _main_form visible before the help content is built.
  ''' </summary>
  Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
    _main_form.Visibility = Windows.Visibility.Visible
    theme_Screen()
    win_form_host.Child = New ObroTo.help1(name_form)
    win_form_host.Focus()
  End Sub
  Private Sub MainWindow_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
    If e.Key = Key.Escape Then Me.Close()
  End Sub
#Region "Screen Theme"
  Dim noe_screen As Integer = 0
  Private Sub theme_Screen()
    ' noe_screen is forced to 1 here, so the check below leaves it at 1 and the sizing branch
    ' always runs.
    noe_screen = 1
    If noe_screen = 4 Then noe_screen = 1
    Dim top As Double = (SystemParameters.PrimaryScreenWidth - 1600.0)
    Dim left As Double = (SystemParameters.PrimaryScreenHeight - 900.0)
    Dim zoomX As Double = SystemParameters.PrimaryScreenWidth / 1600
    Dim zoomY As Double = SystemParameters.PrimaryScreenHeight / 900
    Dim test As Double = SystemParameters.PrimaryScreenWidth
    Dim sysrect As Windows.Rect = SystemParameters.WorkArea
    Dim width As Double = sysrect.Width
    Dim screenBounds As System.Drawing.Rectangle = System.Windows.Forms.SystemInformation.VirtualScreen
    Dim wwd As Integer = screenBounds.Width
    If noe_screen = 1 Then
      ' Thickness takes left, top, right, bottom, so the two differences become the right and
      ' bottom margins. On a 1920x1080 screen that gives right 320 and bottom 180, and the label
      ' becomes 1.2 by 1.2.
      label__size.Margin = New Windows.Thickness(0, 0, top, left)
      label__size.Width = zoomX
      label__size.Height = zoomY
    End If
  End Sub
#End Region

  Private Sub Win_help_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles Me.PreviewMouseDown
    Try
      ' CType throws for sources that are not an Image. The empty Catch swallows that, so clicks
      ' elsewhere do nothing.
      If (CType(e.OriginalSource, Image).Name.ToString = "image_exit") Then
        Me.Close()
      End If
    Catch ex As Exception

    End Try
  End Sub

  Private Sub MainWindow_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded

  End Sub
End Class
