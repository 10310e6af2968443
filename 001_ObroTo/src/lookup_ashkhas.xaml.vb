Imports DevExpress.Xpf.Core
Partial Public Class lookup_ashkhas

    Private control As Control

    ''' <summary>
    ''' Runs when the typed text matches no item. The modal dialog opens prefilled with that text,
    ''' and PostponedValidation plus Handled keep the editor from rejecting the text while the
    ''' dialog is open.
    ''' </summary>
    Private Sub lookUpEdit1_ProcessNewValue(ByVal sender As Windows.DependencyObject, ByVal e As DevExpress.Xpf.Editors.ProcessNewValueEventArgs)
        control = New ContentControl() With {.Template = CType(Me.Resources("add_new_record"), ControlTemplate)}
        control.Tag = e
        ' The dialog's TextEdit binds two-way to name, so anything typed there lands on this
        ' Product.
        control.DataContext = New Product() With {.name = e.DisplayText}
        Dim editor As FrameworkElement = TryCast(sender, FrameworkElement)
        Dim closedDelegate As New DialogClosedDelegate(AddressOf CloseAddNewRecordHandler)
        FloatingContainer.ShowDialogContent(control, editor, Size.Empty, _
        New FloatingContainerParameters() With {.Title = "افزودن یک رکورد جدید", .AllowSizing = False, .ClosedDelegate = closedDelegate, .ContainerFocusable = False, .ShowModal = True})
        e.PostponedValidation = True
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Only a True close saves the entry; False or Nothing skips the insert. The dialog content is
    ''' cleared in every case.
    ''' </summary>
    Private Sub CloseAddNewRecordHandler(ByVal close? As Boolean)
        If close = True Then
            ' Doubling each single quote keeps a name containing an apostrophe from ending the SQL
            ' string literal early.
            takdata_execute_table.sqlExecute("exec dbo.tafzil_insert -1,'" & (CType(control.DataContext, Product)).name.Replace("'", "''") & "', 0")

            ' The list is reloaded after the insert so the new row is present before it is
            ' selected by its text.
            lookUpEdit1.ItemsSource = takdata_execute_table.databasetable("select * from View_ashkhas ")
            lookUpEdit1.SelectedText = (CType(control.DataContext, Product)).name.ToString
        End If
        control = Nothing
    End Sub
    Sub New()

        ' این فراخوانی برای طراح لازم است.
        InitializeComponent()

        ' قسمتی که لازم است بعد از فراخوانی مقداردهی اول انجام شود.
        lookUpEdit1.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas").DefaultView
    End Sub
End Class
