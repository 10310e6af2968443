Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Defines a new item (kala) from an invoice combo. The window is modal and opens from the
''' constructor, so New returns after it closes; the new item's name is then in
''' Module_dadeha.public_name_kala (empty when nothing was defined).
''' </summary>
Class kala_new

    ''' <param name="msg">The message shown at the top, e.g. "this item is not defined".</param>
    ''' <param name="name">The text typed in the combo: a name, or a barcode when it is all digits.</param>
    ''' <param name="barcode">A barcode for the new item, when the caller has one.</param>
    Public Sub New(ByVal msg As String, ByVal name As String, Optional ByVal barcode As String = "")
        InitializeComponent()
        Me.Uid = "تعریف کالا"
        Module_dadeha.public_name_kala = ""
        lab_payam.Content = msg
        name = Trim(name)
        ' A scanner gives digits only: that text is the barcode and the name is typed here.
        If name > "" AndAlso IsNumeric(name) Then
            text_barcode.Text = name
        Else
            text_name.Text = name
        End If
        If Trim(barcode) > "" Then text_barcode.Text = Trim(barcode)
        Me.ShowDialog()
    End Sub

    Private Sub kala_new_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            ' Item groups are tafzil rows of type 6 (999 is the reserved one), categories type 8.
            combo_groh.ItemsSource = databasetable("select id, name from tafzil where tepe = 6 and id <> 999 order by id").DefaultView
            combo_dasteh.ItemsSource = databasetable("select id, name from tafzil where tepe = 8 order by id").DefaultView
            combo_vahed.ItemsSource = databasetable("select id, name from vahed_meghdari order by id").DefaultView
            If combo_groh.Items.Count > 0 Then combo_groh.SelectedIndex = 0
            If combo_dasteh.Items.Count > 0 Then combo_dasteh.SelectedIndex = 0
            If combo_vahed.Items.Count > 0 Then combo_vahed.SelectedIndex = 0
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
        text_name.Focus()
        text_name.SelectAll()
    End Sub

    Private Sub butt_ok_Click(sender As Object, e As RoutedEventArgs) Handles butt_ok.Click
        Dim name As String = Trim(text_name.Text)
        If name = "" Then
            payam_msgbox("نام کالا را وارد کنید")
            text_name.Focus()
            Exit Sub
        End If
        Dim ril As Double = 0
        If Trim(text_ril.Text) > "" Then
            If Not Double.TryParse(text_ril.Text, ril) Then
                payam_msgbox("قیمت فروش بایستی عدد باشد")
                text_ril.Focus()
                Exit Sub
            End If
        End If
        Dim barcode As String = Trim(text_barcode.Text)

        ' An item of that name already exists: it is taken as it is.
        If num(tak_Data("select count(id) from kala where name = @name", New SqlParameter("@name", name))) > 0 Then
            Module_dadeha.public_name_kala = name
            Close()
            Exit Sub
        End If
        If barcode > "" AndAlso num(tak_Data("select count(id) from kala where barcode = @barcode", New SqlParameter("@barcode", barcode))) > 0 Then
            payam_msgbox("این بارکد قبلا برای کالای دیگری تعریف شده است")
            text_barcode.Focus()
            Exit Sub
        End If

        Dim groh As Integer = 0
        Dim dasteh As Integer = 0
        Dim vahed As Integer = 0
        If combo_groh.SelectedValue IsNot Nothing Then groh = CInt(combo_groh.SelectedValue)
        If combo_dasteh.SelectedValue IsNot Nothing Then dasteh = CInt(combo_dasteh.SelectedValue)
        If combo_vahed.SelectedValue IsNot Nothing Then vahed = CInt(combo_vahed.SelectedValue)

        Try
            ' kala_id is the next number in the group and category (as kala_new_add numbers it),
            ' and full_kod is group (3 digits) + category (3) + kala_id (10).
            sqlExecute("insert into kala (groh_kala_id, dasteh_kala_id, kala_id, vahed_meghdari, name, barcode, ril, kala_active) values (" &
                       "@groh,@dasteh," &
                       "(select isnull((select max(convert(int, kala_id)) + 1 from kala where kala_id < 999999000 and groh_kala_id = @groh and dasteh_kala_id = @dasteh), 1))," &
                       "@vahed,@name,@barcode,@ril,1)",
                       New SqlParameter("@groh", groh), New SqlParameter("@dasteh", dasteh), New SqlParameter("@vahed", vahed),
                       New SqlParameter("@name", name), New SqlParameter("@barcode", barcode), New SqlParameter("@ril", ril))
            sqlExecute("update kala set full_kod = (CONVERT([nvarchar](16),(format(CONVERT([int],[groh_kala_id]),'000')+format(CONVERT([int],[dasteh_kala_id]),'000'))+format(CONVERT([int],[kala_id]),'0000000000'))) where isnull(full_kod,'') = ''")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
            Exit Sub
        End Try

        Module_dadeha.public_name_kala = name
        Close()
    End Sub

    Private Sub butt_cancel_Click(sender As Object, e As RoutedEventArgs) Handles butt_cancel.Click
        Close()
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        Close()
    End Sub
End Class
