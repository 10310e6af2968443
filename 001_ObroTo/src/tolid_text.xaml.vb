' A WPF control that displays several text values and briefly flags changes to some of them. When
' ril, frosh_rafteh or payan_doreh is set to a value that differs from the text shown, the control
' marks it and starts a three-second DispatcherTimer. For frosh_rafteh and payan_doreh the mark is
' red text; for ril it is a new colour string in lab_color1. The timer's single tick restores blue
' text and reloads the label from read_Write_IniFile. Loaded wires the timer and Unloaded stops
' it.
Imports System.Windows
Imports System.Windows.Threading
Public Class tolid_text
    ReadOnly timer As New DispatcherTimer
    ''' <summary>
    ''' Stays False until Loaded runs, so ril values assigned before then update the text without
    ''' being flagged.
    ''' </summary>
    Dim start_a As Boolean
    ReadOnly rabg_abi As New Media.SolidColorBrush
    ReadOnly rabg_red As New Media.SolidColorBrush

    Private Sub tolid_text_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        rabg_abi.Color = Media.Colors.Blue
        rabg_red.Color = Media.Colors.Red
        ' The tick handler and interval are set here, not in the constructor, so they take effect
        ' only once the control is loaded.
        AddHandler timer.Tick, AddressOf Timer_Tick
        timer.Interval = New TimeSpan(0, 0, 3)
        start_a = True
    End Sub

    ''' <summary>
    ''' Stops the timer after one tick, so each round of changes is reset only once.
    ''' </summary>
    Private Sub Timer_Tick()
        Me.lab_color1.Content = read_Write_IniFile("main_frosh", "color", "#FF0080FF", False)
        text_frosh_rafteh.Foreground = rabg_abi
        text_payan_doreh.Foreground = rabg_abi
        timer.Stop()
    End Sub

    Public Property ril() As String
        Get
            Return _ril
        End Get


        Set(ByVal value As String)

            _ril = value
            If start_a Then
                ' Comparing with the displayed text means assigning the same value again starts no
                ' highlight.
                If _ril <> text_ril.Text Then
                    lab_color1.Content = "#FFDC0EA4"
                    timer.Start()
                End If
            End If
            text_ril.Text = _ril


        End Set
    End Property
    Private _ril As String


    Public Property frosh_rafteh() As String
        Get
            Return _frosh_rafteh
        End Get


        Set(ByVal value As String)
            _frosh_rafteh = value
            If _frosh_rafteh <> text_frosh_rafteh.Text Then
                text_frosh_rafteh.Foreground = rabg_red
                timer.Start()
            End If
            text_frosh_rafteh.Text = _frosh_rafteh


        End Set
    End Property
    Private _frosh_rafteh As String

    Public Property payan_doreh() As String
        Get
            Return _payan_doreh
        End Get


        Set(ByVal value As String)
            _payan_doreh = value
            If _payan_doreh <> text_payan_doreh.Text Then
                text_payan_doreh.Foreground = rabg_red
                timer.Start()
            End If
            text_payan_doreh.Text = _payan_doreh


        End Set
    End Property
    Private _payan_doreh As String

    Public Property jam_ril() As String
        Get
            Return _jam_ril
        End Get


        Set(ByVal value As String)
            _jam_ril = value
            text_jam_ril.Text = _jam_ril
        End Set
    End Property
    Private _jam_ril As String

    Public Property nam() As String
        Get
            Return _nam
        End Get


        Set(ByVal value As String)
            _nam = value
            text_name.Text = _nam
        End Set
    End Property
    Private _nam As String
    ''' <summary>
    ''' Only stored; no element shows it.
    ''' </summary>
    Public Property kod() As String
        Get
            Return _kod
        End Get


        Set(ByVal value As String)
            _kod = value

        End Set
    End Property
    Private _kod As String
    Public Sub New()

        InitializeComponent()
        Me.lab_color1.Content = read_Write_IniFile("main_frosh", "color", "#FF0080FF", False)
    End Sub

    Private Sub tolid_text_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        timer.Stop()
    End Sub
End Class
