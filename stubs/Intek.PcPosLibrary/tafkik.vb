' Stand-in for Intek's XAML control "tafkik" (xmlns http://schemas.intek.net/winfx/2006/xaml/presentation):
' a plain WPF Control; the one screen that shows it sets only its Margin.
Imports System.Windows.Controls
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.intek.net/winfx/2006/xaml/presentation", "Intek")>

Namespace Global.Intek

    Public Class tafkik
        Inherits Control
    End Class

End Namespace
