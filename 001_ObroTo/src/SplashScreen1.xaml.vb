Imports System.Reflection
Imports System.Windows

''' <summary>
''' About the program: its name and version (from the assembly), the company it is set up for
''' and the working fiscal year. The menu bar opens it with Show.
''' </summary>
Public Class SplashScreen1

    Sub New()
        InitializeComponent()
        Dim asm As AssemblyName = Assembly.GetExecutingAssembly().GetName()
        lab_barnameh.Content = asm.Name
        lab_noskheh.Content = "نسخه " & asm.Version.ToString
        lab_sherkat.Content = name_sherkat
        lab_salmali.Content = "سال مالی " & sal_mali
    End Sub

    Private Sub butt_ok_Click(sender As Object, e As RoutedEventArgs) Handles butt_ok.Click
        Close()
    End Sub
End Class
