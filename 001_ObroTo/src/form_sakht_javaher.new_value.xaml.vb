' Forwards this control's user events to parameterless routines of the same partial class. The two
' mouse handlers both open the main menu, each ProcessNewValue handler passes work to the routine
' matching its own combo box, and the image click runs the whole-invoice save. No handler reads
' its sender or event arguments, so each routine must work from the controls' current state.
Imports DevExpress.Xpf.Editors
Imports System.Windows
Imports System.Windows.Input

Partial Public Class form_sakht_javaher
    Inherits System.Windows.Controls.UserControl

    Private Sub namayesh_menu_asli_MouseDown(sender As Object, e As MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub

    Private Sub image_namayesh_menu_Click(sender As Object, e As MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub

    ''' <summary>
    ''' ProcessNewValue is raised by the DevExpress combo box when typed text matches no list item;
    ''' e.Handled is left unchanged here.
    ''' </summary>
    Private Sub combobox_kala_NewValue(sender As DependencyObject, e As ProcessNewValueEventArgs) Handles combobox_kala.ProcessNewValue
        combobox_kala_ProcessNewValue()
    End Sub

    Private Sub combobox_kala1_NewValue(sender As DependencyObject, e As ProcessNewValueEventArgs) Handles combobox_kala1.ProcessNewValue
        combobox_kala1_ProcessNewValue()
    End Sub

    Private Sub combobox_kala2_NewValue(sender As DependencyObject, e As ProcessNewValueEventArgs) Handles combobox_kala2.ProcessNewValue
        combobox_kala2_ProcessNewValue()
    End Sub

    ''' <summary>
    ''' Bound to combo_ashkhas2 even though the method name drops the underscore.
    ''' </summary>
    Private Sub comboashkhas2_NewValue(sender As DependencyObject, e As ProcessNewValueEventArgs) Handles combo_ashkhas2.ProcessNewValue
        comboashkhas2_ProcessNewValue()
    End Sub

    Private Sub combobox_kala3_NewValue(sender As DependencyObject, e As ProcessNewValueEventArgs) Handles combobox_kala3.ProcessNewValue
        combobox_kala3_ProcessNewValue()
    End Sub

    Private Sub comboashkhas3_NewValue(sender As DependencyObject, e As ProcessNewValueEventArgs) Handles combo_ashkhas3.ProcessNewValue
        comboashkhas3_ProcessNewValue()
    End Sub

    ''' <summary>
    ''' No Handles clause, so this runs only where the event is attached to it by name.
    ''' </summary>
    Private Sub image_sabt_kol_Click(sender As Object, e As MouseButtonEventArgs)
        sabt_kol_factor()
    End Sub

End Class
