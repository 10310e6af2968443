' Shows one titled tab: setting titr also sets text_1, and the radio button's state switches the
' circle's shadow and the colour name in lab_color1.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Effects

Public Class frosh_restoran_item_tab
    Inherits UserControl
    Private _titr
    Public Property titr As String
        Get
            Return _titr
        End Get
        Set(value As String)
            _titr = value
            text_1.Text = _titr

        End Set
    End Property
    Private Sub radio_1_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles radio_1.Checked

        highlightCircle.Effect = Nothing
        lab_color1.Content = "DarkGreen"
    End Sub

    Private Sub radio_1_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles radio_1.Unchecked

        ' Unchecking restores the shadow and the colour read from main_frosh/color in the ini
        ' file, defaulting to #FF0080FF, as the constructor does.
        highlightCircle.Effect = New DropShadowEffect

        lab_color1.Content = read_Write_IniFile("main_frosh", "color", "#FF0080FF", False)
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        lab_color1.Content = read_Write_IniFile("main_frosh", "color", "#FF0080FF", False)
    End Sub
End Class
