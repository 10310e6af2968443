' A WPF report window whose buttons each create a report user control and hand it to a new
' Win_Nemoneh through its user_control property. Escape or a click on the exit image closes the
' window. The transfer handler runs a fixed sequence: check the options table, confirm, ask for a
' season, pick an mdb file, turn the season into a date range and fill a SQL script template, run
' that script on the mdb, then start a program beside it. The date-lock handler writes to options
' and also updates Module_dadeha.ghofl_tarikh.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Microsoft.Win32
Imports System
Imports System.Management

Partial Public Class main_gozaresh
    Inherits System.Windows.Window
    ''' <summary>
    ''' PreviewKeyDown tunnels from the window down to its children, so Escape closes the window
    ''' even when a child control such as a text box has focus.
    ''' </summary>
    Private Sub main_gozaresh_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        Me.Close()
    End Sub


    Private Sub daraei_frosh_Click_noooot(sender As Object, e As System.EventArgs)

        Dim user_c As New print_from_daraei_gozaresh_frosh

        Dim win As New Win_Nemoneh With {.VerticalAlignment = System.Windows.VerticalAlignment.Center,
                                     .HorizontalAlignment = System.Windows.HorizontalAlignment.Center}
        win.user_control = user_c

    End Sub

    Private Sub daraei_kharid_Click_nooot(sender As Object, e As System.EventArgs)

        Dim user_c As New print_from_daraei_gozaresh_kharid

        Dim win As New Win_Nemoneh With {.VerticalAlignment = System.Windows.VerticalAlignment.Center,
                                     .HorizontalAlignment = System.Windows.HorizontalAlignment.Center}
        win.user_control = user_c

    End Sub


    Private Sub daraei_enteghal_Click(sender As Object, e As System.EventArgs) Handles daraei_enteghal.Click

        Dim fasl_sal As Integer

        Try

            ' The first-row kod_meli and kod_eghtesadi values from options go to cotrol_daraei. A
            ' result other than the string "True" is passed to a warning prompt; otherwise a plain
            ' confirmation is shown. In both branches only a Yes answer continues. Any exception
            ' shows its message and aborts.
            Dim ghofl_tarikh As String = tak_Data(" select  top(1)  kod_meli from options")
            Dim codeghtesad As String = tak_Data(" select  top(1)  kod_eghtesadi from options")
            Dim yes_no As String = cotrol_daraei(1, ghofl_tarikh, codeghtesad)
            If yes_no <> "True" Then
                If msgbox_hazf("آیا مایلید ادامه بدهید؟  ", 4, yes_no) <> MessageBoxResult.Yes Then Exit Sub
            Else


                If msgbox_eslah("آیا مایلید اطلاعات خرید و فروش به صورت اتومات در فایل دارائی ذخیره شود ؟  ", 4, "انتقال اطلاعات خرید و فروش به فایل دارائی ") <> MessageBoxResult.Yes Then Exit Sub


            End If

        Catch ex As Exception
            payam_msgbox(ex.Message)
            Exit Sub
        End Try


        Try


            ' Cancel or non-numeric input makes Convert.ToInt32 throw, which ends the handler
            ' silently, as does any number outside 1 to 4.
            fasl_sal = Convert.ToInt32(InputBox("گزارش خرید برای کدام فصل سال", "فصل سال را با عدد مشخص کنید", 1))
            If fasl_sal < 1 Or fasl_sal > 4 Then Exit Sub
        Catch ex As Exception
            Exit Sub

        End Try


        Dim folder_file As String = Open_Files_mdb()


        ' The code treats the returned value "mdb" as meaning no file was chosen.
        If folder_file = "mdb" Then
            payam_msgbox("فایل انتخاب نشد . مجددا سعی کنید")
            Exit Sub
        End If


        Dim tarikh1 As String = ""
        Dim tarikh2 As String = ""

        ' Each season maps to a month/day span. For example, season 2 gives "04/01" to "06/31",
        ' and season 4 gives "10/01" to "12/30".
        If fasl_sal = 1 Then
            tarikh1 = "01/01"
            tarikh2 = "03/31"
        End If
        If fasl_sal = 2 Then
            tarikh1 = "04/01"
            tarikh2 = "06/31"
        End If
        If fasl_sal = 3 Then
            tarikh1 = "07/01"
            tarikh2 = "09/30"
        End If
        If fasl_sal = 4 Then
            tarikh1 = "10/01"
            tarikh2 = "12/30"
        End If

        ' The fiscal year is prefixed to both dates, so season 2 becomes sal_mali/04/01 through
        ' sal_mali/06/31.
        tarikh1 = sal_mali & "/" & tarikh1
        tarikh2 = sal_mali & "/" & tarikh2
        Dim w As New WaitWind
        Call chek_Decoding()


        ' The script is a template with literal placeholders. Replace substitutes every
        ' occurrence, so the word سال is also replaced by the year anywhere it appears in the
        ' script.
        Dim Doc_rename As String = My.Computer.FileSystem.ReadAllText(server_dir() & "\maliat_fasli.sql")

        Doc_rename = Replace(Doc_rename, "1393/01/01", tarikh1)
        Doc_rename = Replace(Doc_rename, "1393/12/29", tarikh2)
        Doc_rename = Replace(Doc_rename, "سال", sal_mali.ToString)

        ' Points the script's references to the fixed path at the mdb file the user picked.
        Doc_rename = Replace(Doc_rename, "c:\temp\TTMS.mdb", folder_file)


        Doc_rename = Replace(Doc_rename, "1393333", sal_mali.ToString)
        Doc_rename = Replace(Doc_rename, "333333", fasl_sal.ToString)
        Doc_rename = Replace(Doc_rename, "name_user", name_user.ToString)


        Try

            ejraie_sql_in_mdb_file(Doc_rename)
            Dim ss As String
            ' The program path is derived from the chosen file's path. It changes only if that
            ' path contains TTMS.mdb.
            ss = Replace(folder_file, "TTMS.mdb", "TTMS_New.exe")

            System.Diagnostics.Process.Start(ss)

        Catch ee As Exception
            payam_msgbox(ee.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Each of these four handlers first calls control_dadeh and does nothing when it returns
    ''' False.
    ''' </summary>
    Private Sub daraei_frosh_Click(sender As Object, e As System.EventArgs) Handles daraei_frosh.Click
        If control_dadeh() = False Then Exit Sub
        Dim user_c As New daraei_frosh_not_kod

        Dim win As New Win_Nemoneh
        win.user_control = user_c

    End Sub
    Private Sub daraei_kharid_Click(sender As Object, e As System.EventArgs) Handles daraei_kharid.Click
        If control_dadeh() = False Then Exit Sub
        Dim user_c As New daraei_kharid_not_kod

        Dim win As New Win_Nemoneh
        win.user_control = user_c

    End Sub
    Private Sub daraei_kharid_moaf_Click(sender As Object, e As System.EventArgs) Handles daraei_kharid_moaf.Click
        If control_dadeh() = False Then Exit Sub
        Dim user_c As New daraei_kharid_moaf_daraei

        Dim win As New Win_Nemoneh
        win.user_control = user_c

    End Sub
    Private Sub daraei_frosh_moaf_Click(sender As Object, e As System.EventArgs) Handles daraei_frosh_moaf.Click
        If control_dadeh() = False Then Exit Sub
        Dim user_c As New daraei_frosh_moaf_daraei

        Dim win As New Win_Nemoneh

        win.user_control = user_c
    End Sub

    ''' <summary>
    ''' The query returns 1 if the object _daraei_kharid_not_kod exists in dbo, otherwise 0. The
    ''' String-to-Integer comparison relies on VB's implicit conversion, so "1" counts as True.
    ''' </summary>
    Public Function control_dadeh() As Boolean
        Dim str1 As String = tak_Data("if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[_daraei_kharid_not_kod]') ) select 1 else select 0")

        If str1 = 1 Then
            control_dadeh = True
        Else
            control_dadeh = False


        End If


    End Function

    ''' <summary>
    ''' Unlike the handlers above, the daftar reports open without the control_dadeh check.
    ''' </summary>
    Private Sub daraeidaftar_Click(sender As Object, e As System.EventArgs) Handles daraeidaftar.Click

        Dim user_c As New daraei_daftar

        Dim win As New Win_Nemoneh
        win.user_control = user_c
    End Sub
    Private Sub daraeidaftar_a_Click(sender As Object, e As System.EventArgs) Handles daraeidaftar_a.Click

        Dim user_c As New daraei_daftar_a

        Dim win As New Win_Nemoneh
        win.user_control = user_c

    End Sub
    Private Sub daraeidaftar_fasli_Click(sender As Object, e As System.EventArgs) Handles daraeidaftar_fasli.Click
        Dim user_c As New daraei_daftar_fasli

        Dim win As New Win_Nemoneh
        win.user_control = user_c
    End Sub

    Private Sub daraei_ghofl_tarikh_Click(sender As Object, e As System.EventArgs) Handles daraei_ghofl_tarikh.Click
        ' Only users with noe_user of 1 or lower may set the lock date.
        If noe_user > 1 Then
            payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Exit Sub
        End If
        ' The prompt starts with the current in-memory lock date.
        Dim ghofl_tarikh As Object = inputbox_payam("تاریخ  را وارد کنید", "تعیین تاریخ به منظور جلوگیری از ثبت یا ویرایش اسناد ", Module_dadeha.ghofl_tarikh)
        ' Single quotes are doubled so the value stays inside the SQL literal. With no WHERE
        ' clause, every row of options gets the new date.
        sqlExecute("update options set ghofl_tarikh='" & Replace(CStr(ghofl_tarikh), "'", "''") & "'")
        ' The in-memory copy is updated after the database write, so later checks see the new date
        ' without rereading options.
        Module_dadeha.ghofl_tarikh = ghofl_tarikh
        payam_msgbox("تاریخ با موفقیت ثبت شد")

    End Sub

    Private Sub daraei_fasli_riz_Click(sender As Object, e As System.EventArgs) Handles daraei_fasli_riz.Click
        Dim user_c As New daraei_kharid_frosh_fasli

        Dim win As New Win_Nemoneh
        win.user_control = user_c
    End Sub

End Class
