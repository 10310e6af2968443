Imports System.Windows.Controls
''' <summary>
''' The one WPF object among the process-wide values (kept apart from Module_dadeha so that the
''' plain values load without WPF): a screen writes a form's name into wind_nemoneh_box.Text and
''' Sharik_MainWindows, listening to SelectionChanged, opens that form.
''' </summary>
Module Module_wind_nemoneh
    ''' <summary>
    ''' This WPF TextBox is built when the module is first touched. That first access must therefore
    ''' happen on an STA thread, or the constructor throws.
    ''' </summary>
    Public wind_nemoneh_box As TextBox = New TextBox
End Module
