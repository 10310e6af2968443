' Modal dialog that edits a number and a Persian-calendar date, and hands the result back through
' its shomareh and tarikh properties plus okEvent. The property setters push each value into its
' control, so the fields and the editors stay in step. Loaded snapshots the values for Cancel to
' restore. OK, Enter and Cancel each write the properties, raise okEvent and close; Unloaded then
' reads the controls again and raises okEvent a second time.
Imports System.Windows.Input

Class shomareh_tarikh_chang
    Public Event okEvent()

    Private _shomareh As Integer
    Private _tarikh As String
    Private shomareh_aval As Integer
    Private tarikh_aval As String
    ''' <summary>
    ''' Mode passed to the constructor; 5 hides the number row and edits only the date. The
    ''' parameterless constructor leaves it at 0.
    ''' </summary>
    Private ReadOnly _noe As Integer

    Public Property shomareh As Integer
        Get
            Return _shomareh
        End Get
        Set(ByVal value As Integer)
            _shomareh = value
            text_shomareh.EditValue = _shomareh
        End Set
    End Property

    Public Property tarikh As String
        Get
            Return _tarikh
        End Get
        Set(ByVal value As String)
            _tarikh = value
            tarikh_persianDatePicker.text = _tarikh
        End Set
    End Property


    Private Sub ghimat_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' The values shown on opening are the ones Cancel restores (set by the constructor or,
        ' with the parameterless one, by the caller before ShowDialog).
        shomareh_aval = shomareh
        tarikh_aval = tarikh
        Try
            text_shomareh.Focus()
            text_shomareh.SelectAll()
        Catch ex As Exception

        End Try

        If _noe = 5 Then
            stac_shomareh.Visibility = Windows.Visibility.Collapsed
            tarikh_persianDatePicker.Focus()
            label_name.Content = "تاریخ جدید را وارد کنید"
        End If
    End Sub

    Private Sub ghimat_Unloaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        ' Cancel has already pushed the original values into the controls through the setters, so
        ' reading the controls back here keeps the restored values rather than the edits.
        shomareh = text_shomareh.EditValue
        tarikh = tarikh_persianDatePicker.text

        ok_Event()
    End Sub


    Public Sub New(ByVal shomareh_a As Integer, ByVal tarikh_a As String, ByVal noe As Integer)
        ' This call is required by the designer.
        InitializeComponent()
        tarikh = tarikh_a
        shomareh = shomareh_a
        shomareh_aval = shomareh_a
        tarikh_aval = tarikh_a
        tarikh_persianDatePicker.text = tarikh_a
        _noe = noe
      
        ' ShowDialog runs inside the constructor, so when the number is positive New blocks until
        ' the dialog closes. With 0 or less, the caller must show the dialog itself.
        If shomareh > 0 Then
            Me.ShowDialog()

        Else


        End If

    End Sub


    ''' <summary>
    ''' For callers that set shomareh and tarikh themselves and then call ShowDialog.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub ok_Event()
        RaiseEvent okEvent()

    End Sub

    Private Sub butt_cancel_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles butt_cancel.Click

        shomareh = shomareh_aval
        tarikh = tarikh_aval
        ok_Event()
        Me.Close()

    End Sub

    Private Sub butt_ok_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles butt_ok.Click
        shomareh = text_shomareh.EditValue
        tarikh = tarikh_persianDatePicker.text

        ok_Event()
        Me.Close()

    End Sub

   
    Private Sub text_shomareh_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles text_shomareh.PreviewKeyDown
        If e.Key = Key.Enter Then
            ' Enter is accepted only with a positive number; otherwise the key is ignored and the
            ' dialog stays open.
            If text_shomareh.EditValue > 0 Then
                shomareh = text_shomareh.EditValue
                tarikh = tarikh_persianDatePicker.text
                ok_Event()
                Me.Close()
            Else


            End If
        Else


        End If
    End Sub

    Private Sub popup_eslah_PreviewMouseMove(sender As System.Object, e As System.Windows.Input.MouseEventArgs) Handles text_shomareh.PreviewMouseMove
        text_shomareh.SelectionStart = 0
        text_shomareh.SelectionLength = text_shomareh.Text.Length + 3
    End Sub
End Class
