' The form creates or removes a database login for a person chosen from the ashkhas rows whose noe
' is 3 or 4, and stores a user_noe value from sixteen radio buttons and an anbar row alongside it.
' Choosing a person in combo_karbar records its id in _kod_karbar and loads that person's stored
' acc_user values back into the controls. Checking a radio button writes its number into _noe, and
' the add and delete buttons pass these two fields to sql_user_add and sql_user_delete. The
' constructor shows the form modally. On unload, the form makes sure some acc_user row has
' user_noe 1.
Imports System
Imports System.Windows
Partial Public Class sql_user_add_form


    ''' <summary>
    ''' Holds 1 to 16, written only by the radio handlers, and stays 0 if no button has fired yet.
    ''' Each handler runs on both Checked and Unchecked, so the value is whichever handler fired
    ''' last.
    ''' </summary>
    Private _noe As Integer
    ''' <summary>
    ''' Id of the selected lookup row. Add and delete use it, and the markaz update matches it
    ''' against user_login.
    ''' </summary>
    Private _kod_karbar As Integer

    Public Sub New()
        InitializeComponent()

        ' isnull(sum(1),0) counts acc_user rows and yields 0 rather than NULL on an empty table,
        ' so num_Integer always gets a number.
        Dim sel As String = takdata_execute_table.tak_Data("SELECT isnull(sum(1),0)  FROM acc_user")

        ' With zero or one acc_user row, conent_to_data runs before the lists are loaded.
        If num_Integer(sel) < 2 Then
            conent_to_data()
        End If


        Dim command1 As String = "SELECT  id AS [کد کاربر], name AS [نام کاربر]  FROM dbo.ashkhas WHERE (noe = 3) or  (noe = 4)"
        combo_karbar.ItemsSource = takdata_execute_table.databasetable(command1).DefaultView

        ' Setting index 1 and then 0 guarantees at least one change, so SelectedIndexChanged runs
        ' and the form ends on the first person with that person's stored values shown.
        combo_karbar.SelectedIndex = 1
        combo_karbar.SelectedIndex = 0
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        ' ShowDialog blocks here, so New returns to its caller only after the form closes.
        Me.ShowDialog()

    End Sub

    Private Sub afzodan_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click

        ' A blank password is replaced with "1" before the login is created.
        If pass.Password.ToString = "" Then
            pass.Password = "1"
        End If
        sql_user_add(combo_karbar.Text, _kod_karbar, pass.Password, _noe)

        ' After the login is added, the chosen anbar value is stored as markaz on the acc_user row
        ' for this person. Single quotes are doubled so the value stays one SQL literal.
        takdata_execute_table.sqlExecute("update acc_user set markaz='" & combo_noe_anbar.SelectedValue.ToString.Replace("'", "''") & "' where user_login ='" & _kod_karbar & "'")

    End Sub

    Private Sub hazf_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles hazf.Click
        sql_user_delete(combo_karbar.Text, _kod_karbar)
    End Sub

    Private Sub combo_karbar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles combo_karbar.SelectedIndexChanged
        ' The lookup's EditValue is the selected row's id column, converted to Integer.
        _kod_karbar = Convert.ToInt32(CType(e.Source, DevExpress.Xpf.Grid.LookUp.LookUpEdit).EditValue)
        ' Shows the person's saved markaz. If there is none, it falls back to the largest tafzil
        ' id with tepe 7.
        combo_noe_anbar.SelectedValue = takdata_execute_table.tak_Data("select isnull((SELECT TOP 1 markaz  FROM acc_user  where user_login ='" & _kod_karbar & "'),(SELECT max(id)  FROM tafzil where tepe=7))")
        ' This local String shadows the Integer field. The field changes only through the radio
        ' handler that checking a button triggers. If there is no row or the value is outside 1 to
        ' 16, no button changes and both keep their earlier state.
        Dim _noe As String = takdata_execute_table.tak_Data("select user_noe  FROM acc_user  where id='" & _kod_karbar & "'")
        If _noe = "1" Then
            radio_button_1.IsChecked = True
        End If
        If _noe = "2" Then
            radio_button_2.IsChecked = True
        End If
        If _noe = "3" Then
            radio_button_3.IsChecked = True
        End If
        If _noe = "4" Then
            radio_button_4.IsChecked = True
        End If
        If _noe = "5" Then
            radio_button_5.IsChecked = True
        End If
        If _noe = "6" Then
            radio_button_6.IsChecked = True
        End If
        If _noe = "7" Then
            radio_button_7.IsChecked = True
        End If
        If _noe = "8" Then
            radio_button_8.IsChecked = True
        End If
        If _noe = "9" Then
            radio_button_9.IsChecked = True
        End If
        If _noe = "10" Then
            radio_button_10.IsChecked = True
        End If
        If _noe = "11" Then
            radio_button_11.IsChecked = True
        End If
        If _noe = "12" Then
            radio_button_12.IsChecked = True
        End If
        If _noe = "13" Then
            radio_button_13.IsChecked = True
        End If
        If _noe = "14" Then
            radio_button_14.IsChecked = True
        End If
        If _noe = "15" Then
            radio_button_15.IsChecked = True
        End If
        If _noe = "16" Then
            radio_button_16.IsChecked = True
        End If

    End Sub

    ''' <summary>
    ''' Each of these sixteen handlers writes its own button number, for example button 5 gives _noe
    ''' = 5.
    ''' </summary>
    Private Sub radio_button_1_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_1.Checked, radio_button_1.Unchecked
        _noe = 1
    End Sub

    Private Sub radio_button_2_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_2.Checked, radio_button_2.Unchecked
        _noe = 2
    End Sub

    Private Sub radio_button_3_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_3.Checked, radio_button_3.Unchecked
        _noe = 3
    End Sub

    Private Sub radio_button_4_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_4.Checked, radio_button_4.Unchecked
        _noe = 4
    End Sub

    Private Sub radio_button_5_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_5.Checked, radio_button_5.Unchecked
        _noe = 5
    End Sub

    Private Sub radio_button_6_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_6.Checked, radio_button_6.Unchecked
        _noe = 6
    End Sub

    Private Sub radio_button_7_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_7.Checked, radio_button_7.Unchecked
        _noe = 7
    End Sub

    Private Sub radio_button_8_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_8.Checked, radio_button_8.Unchecked
        _noe = 8
    End Sub

    Private Sub radio_button_9_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_9.Checked, radio_button_9.Unchecked
        _noe = 9
    End Sub

    Private Sub radio_button_10_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_10.Checked, radio_button_10.Unchecked
        _noe = 10
    End Sub

    Private Sub radio_button_11_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_11.Checked, radio_button_11.Unchecked
        _noe = 11
    End Sub

    Private Sub radio_button_12_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_12.Checked, radio_button_12.Unchecked
        _noe = 12
    End Sub

    Private Sub radio_button_13_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_13.Checked, radio_button_13.Unchecked
        _noe = 13
    End Sub

    Private Sub radio_button_14_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_14.Checked, radio_button_14.Unchecked
        _noe = 14
    End Sub

    Private Sub radio_button_15_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_15.Checked, radio_button_15.Unchecked
        _noe = 15
    End Sub

    Private Sub radio_button_16_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_button_16.Checked, radio_button_16.Unchecked
        _noe = 16
    End Sub

    Private Sub sql_user_add_form_Unloaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Unloaded
        ' Counts rows with user_noe 1, giving "0" instead of NULL when there are none.
        Dim sel As String = takdata_execute_table.tak_Data("select isnull((select sum(1)   FROM acc_user   where user_noe =1),0)")

        If sel = "0" Then
            ' The inner subquery repeats the zero check, so the update touches one row only while
            ' no user_noe 1 row exists. With no ORDER BY, that row is whichever one TOP(1)
            ' returns.
            takdata_execute_table.sqlExecute("   update acc_user set user_noe =1 where id in " & " ( select top(1)  id  from acc_user where   (select isnull((select sum(1)   FROM acc_user   where user_noe =1),0))=0)")
            ' Shows a message telling the user that a row was promoted to user_noe 1 and asking
            ' them to check it again.
            payam_msgbox("با توجه حذف مدیر سیستم , به صورت اتومات اولین کاربر به عنوان مدیر تعریف شد . لطفا مجددا بررسی بفرمائید ")
        End If
    End Sub
End Class
