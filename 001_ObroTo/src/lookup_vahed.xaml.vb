Imports DevExpress.Xpf.Core
Partial Public Class lookup_vahed
    Private control As Control

    Private Sub lookUpEdit1_ProcessNewValue(ByVal sender As Windows.DependencyObject, ByVal e As DevExpress.Xpf.Editors.ProcessNewValueEventArgs)
        control = New ContentControl() With {.Template = CType(Me.Resources("add_new_record"), ControlTemplate)}
        control.Tag = e
        control.DataContext = New Product() With {.name = e.DisplayText}
        Dim editor As FrameworkElement = TryCast(sender, FrameworkElement)
        Dim closedDelegate As New DialogClosedDelegate(AddressOf CloseAddNewRecordHandler)
        FloatingContainer.ShowDialogContent(control, editor, Size.Empty, _
        New FloatingContainerParameters() With {.Title = "افزودن یک رکورد جدید", .AllowSizing = False, .ClosedDelegate = closedDelegate, .ContainerFocusable = False, .ShowModal = True})
        e.PostponedValidation = True
        e.Handled = True
    End Sub

    Private Sub CloseAddNewRecordHandler(ByVal close? As Boolean)
        If close = True Then
        End If
        control = Nothing
    End Sub


    Private Sub lookup_vahed_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded

        lookUpEdit1.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.vahed_meghdari")
    End Sub
End Class
