Imports System.Windows

Public Class form_motalebat_tala
    Private start As Boolean = True
    Private _msgowner As String
    Public Property msg As String

    Public Property msgowner As String
        Get
            Return _msgowner
        End Get
        Set(value As String)
            _msgowner = value
        End Set
    End Property

    Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Uid = "صورتحساب اشخاص"
    End Sub

    ''' <summary>
    ''' Loaded can fire more than once, and each time it posts the automatic purchase, sales,
    ''' receipt and payment entries.
    ''' </summary>
    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
        ' start stays True if posting throws.
        start = False
    End Sub
End Class
