' Stand-in for WPFToolkit (Microsoft.Windows.Controls.DatePicker): the toolkit's date picker, here
' WPF's own System.Windows.Controls.DatePicker under the toolkit's name, so that SelectedDate,
' Text, SelectedDateChanged and the theme's template all come from WPF.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.microsoft.com/wpf/2008/toolkit", "Microsoft.Windows.Controls")>
<Assembly: XmlnsDefinition("http://schemas.microsoft.com/winfx/2006/xaml/presentation/toolkit", "Microsoft.Windows.Controls")>

Namespace Global.Microsoft.Windows.Controls

    ''' <summary>
    ''' The toolkit's DatePicker. It keeps WPF's default style, because the DefaultStyleKey set by
    ''' the base class is inherited unchanged.
    ''' </summary>
    Public Class DatePicker
        Inherits System.Windows.Controls.DatePicker
    End Class

End Namespace
