' Keeps a check box's state as a lamp index, 1 when checked and 2 otherwise, shown in a text box
' and as one of two label captions. Clicks on the box or label and changes through ischecked all
' run the same update steps, and StackScale enlarges the whole control.
Imports System.Windows
Imports System.Windows.Input

Public Class cheksabt
    Public _lamp_index As Integer
    Public _ischecked As Boolean





    Private Sub checbax1_Click(sender As Object, e As RoutedEventArgs) Handles checbax1.Click
        If checbax1.IsChecked = True Then
            _lamp_index = 1
        Else
            _lamp_index = 2
        End If
        Me._ischecked = checbax1.IsChecked
        textbox1.Text = _lamp_index.ToString



        If _lamp_index = 1 Then
            label_sabt.Content = "ثبت  شده"
        Else
            label_sabt.Content = "ثبت نشده"
        End If

    End Sub

    Private Sub checbax1_Checked(sender As Object, e As RoutedEventArgs) Handles checbax1.Unchecked, checbax1.Checked
        ' Checked and Unchecked can fire while the XAML is still loading, before textbox1 and
        ' label_sabt exist, so updates wait until initialization is done.
        If Not Me.IsInitialized Then
            Exit Sub
        End If
        If checbax1.IsChecked = True Then
            _lamp_index = 1
        Else
            _lamp_index = 2
        End If
        Me._ischecked = checbax1.IsChecked
        textbox1.Text = _lamp_index.ToString



        If _lamp_index = 1 Then
            label_sabt.Content = "ثبت  شده"
        Else
            label_sabt.Content = "ثبت نشده"
        End If

    End Sub

    Property lamp_index As Integer
        Get
            Return _lamp_index
        End Get
        Set(ByVal value As Integer)
            ' Only stores the index; the check box, text box and label keep their current state.
            _lamp_index = value
        End Set
    End Property


    Public Property ischecked As Boolean
        Get
            Return _ischecked
        End Get
        Set(ByVal value As Boolean)
            _ischecked = value
            ' Setting the box raises Checked or Unchecked, whose handler refreshes the index, text
            ' box and label.
            checbax1.IsChecked = _ischecked
        End Set
    End Property

    ''' <summary>
    ''' Scales the whole control (pardakht_form sets 1.3); 1 is the normal size.
    ''' </summary>
    Public Property StackScale As Double
        Get
            Return _stack_scale
        End Get
        Set(ByVal value As Double)
            _stack_scale = value
            Me.LayoutTransform = New ScaleTransform(value, value)
        End Set
    End Property
    Private _stack_scale As Double = 1

    Private Sub label_sabt_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_sabt.MouseDown
        checbax1.IsChecked = Not checbax1.IsChecked

        ' Runs the click update directly; that handler ignores its arguments, so passing Nothing
        ' is enough.
        checbax1_Click(nothing, nothing)
    End Sub
End Class
