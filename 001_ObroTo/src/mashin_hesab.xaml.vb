    Partial Public Class mashin_hesab
        Sub New()
            InitializeComponent()
            ' ShowDialog runs inside the constructor, so New blocks until the user closes the
            ' calculator. The caller gets the instance back only after the window has closed. WPF
            ' does not let a closed window be shown again, so each use needs a new instance.
            Me.ShowDialog()
        End Sub


        ''' <summary>
        ''' Loaded is raised while ShowDialog is starting, after InitializeComponent has created
        ''' mashinhesab.
        ''' </summary>
        Private Sub mashin_hesab_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
            ' This moves keyboard focus into the calculator, so digits typed right away go to it
            ' and not to the window.
            mashinhesab.Focus()
        End Sub

    End Class
