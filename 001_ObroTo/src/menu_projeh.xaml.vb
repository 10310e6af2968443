''' <summary>
''' Acts as a menu page whose tile clicks swap the page's own Content for another screen, and put
''' the menu back when that screen's exit image is pressed. Before each swap the current Content is
''' saved in my_Content, and namayesh_menu_asli restores it, so saving has to happen before Content
''' is replaced. Several tiles and the Loaded handler run the same dbo.hesab_moi query, and a
''' non-empty result picks the alternate path. In Tite_5 and Tite_6 that path resets four update
''' flags, runs sabt_asnad_kharid_frosh_daryaft_pardakht and shows form_asnad. At load it hides
''' model_old, otherwise model_new.
''' </summary>
Public Class menu_projeh
    ''' <summary>
    ''' Untyped, so it holds any object; each tile click that swaps screens overwrites it, keeping
    ''' only the latest saved content.
    ''' </summary>
    Dim my_Content
    Private Sub Tite_1_Click(sender As Object, e As System.EventArgs) Handles Tite_1.Click
        ' Saved before Content is replaced so namayesh_menu_asli can return to the menu.
        my_Content = Content

        Dim wnd As New tafzili_form
        ' Tite_1 and Tite_2 open the same form and differ only in noe_tafzil, 0 here and 7 there.
        wnd.noe_tafzil = 0

        ' Pressing the new screen's exit image returns to the menu.
        AddHandler wnd.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Content = wnd
    End Sub

    Private Sub Tite_2_Click(sender As Object, e As System.EventArgs) Handles Tite_2.Click
        my_Content = Content

        Dim wnd As New tafzili_form
        wnd.noe_tafzil = 7

        AddHandler wnd.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Content = wnd
    End Sub

    Private Sub Tite_3_Click(sender As Object, e As System.EventArgs) Handles Tite_3.Click
        my_Content = Content

        Dim wnd As New form_kharid
        AddHandler wnd.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Content = wnd
    End Sub

    Private Sub Tite_4_Click(sender As Object, e As System.EventArgs) Handles Tite_4.Click

        ' Unlike most tiles, this one neither saves nor replaces Content; the control is handed to
        ' a Win_Nemoneh instance.
        Dim user_control As New masraf_tolid
        user_control.noe_form = 3

        shomareh_factor_frosh = ""

        Dim c As New Win_Nemoneh
        c.user_control = user_control
    End Sub

    Private Sub Tite_5_Click(sender As Object, e As System.EventArgs) Handles Tite_5.Click
        my_Content = Content
        ' The posting path is taken only when the query returns a non-empty value; the same
        ' condition decides the layout in menu_projeh_Loaded.
        If tak_Data("SELECT top(1) id  FROM  dbo.hesab_moi  WHERE left(id,4)=1117 and moi_title like '%' +N'پروژه'+'%'") > "" Then
            Dim wait As New WaitWind
            ' The four flags are set to False before sabt_asnad_kharid_frosh_daryaft_pardakht
            ' runs, the same order used in Tite_6.
            update_frosh_ok = False
            update_kharid_ok = False
            update_daryaft_ok = False
            update_pardakht_ok = False
            sabt_asnad_kharid_frosh_daryaft_pardakht()
            Dim wnd As New form_asnad
            AddHandler wnd.image_exit.MouseDown, AddressOf namayesh_menu_asli
            Content = wnd
        Else
            Dim wnd As New daryaft_sayer
            wnd.noe = 0
            ' In this branch the menu also comes back when tab5 of daryaft_sayer receives focus.
            AddHandler wnd.tab5.GotFocus, AddressOf namayesh_menu_asli
            AddHandler wnd.image_exit.MouseDown, AddressOf namayesh_menu_asli
            Content = wnd
        End If


    End Sub

    Private Sub Tite_6_Click(sender As Object, e As System.EventArgs) Handles Tite_6.Click


        If tak_Data("SELECT top(1) id  FROM  dbo.hesab_moi  WHERE left(id,4)=1117 and moi_title like '%' +N'پروژه'+'%'") > "" Then
            ' my_Content is saved only in this branch because the else branch leaves Content
            ' unchanged.
            my_Content = Content
            Dim wait As New WaitWind
            update_frosh_ok = False
            update_kharid_ok = False
            update_daryaft_ok = False
            update_pardakht_ok = False
            sabt_asnad_kharid_frosh_daryaft_pardakht()
            Dim wnd As New form_asnad
            AddHandler wnd.image_exit.MouseDown, AddressOf namayesh_menu_asli
            Content = wnd
        Else
            update_frosh_ok = False
            update_kharid_ok = False
            update_daryaft_ok = False
            update_pardakht_ok = False
            sabt_asnad_kharid_frosh_daryaft_pardakht()
            Dim user_control As New form_tolid
            user_control.noe_form = 3
            Dim c As New Win_Nemoneh
            c.user_control = user_control
        End If

    End Sub

    Private Sub Tite_7_Click(sender As Object, e As System.EventArgs) Handles Tite_7.Click
        ' Unlike Tite_5 and Tite_6, this tile calls the posting routine without first resetting
        ' the four update flags.
        sabt_asnad_kharid_frosh_daryaft_pardakht()

        Dim user_control As New gozaresh_projeh
    End Sub

    Private Sub Tite_8_Click(sender As Object, e As System.EventArgs) Handles Tite_8.Click
        my_Content = Content
        Dim wnd As New kontrol_projeh

        AddHandler wnd.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Content = wnd
    End Sub

    Private Sub Tite_9_Click(sender As Object, e As System.EventArgs) Handles Tite_9.Click
        my_Content = Content

        Dim wait As New WaitWind
        Dim wnd As New pardakht_form

        AddHandler wnd.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Content = wnd
    End Sub
    ''' <summary>
    ''' Having no parameters lets this one handler serve both MouseDown and GotFocus, through Visual
    ''' Basic's relaxed delegate conversion.
    ''' </summary>
    Private Sub namayesh_menu_asli()
        Content = Nothing

        Content = my_Content
    End Sub

    Private Sub menu_projeh_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        If tak_Data("SELECT top(1) id  FROM  dbo.hesab_moi  WHERE left(id,4)=1117 and moi_title like '%' +N'پروژه'+'%'") > "" Then
            ' The tooltip is set only when the query returns a value.
            Tite_5.ToolTip = "مثال : پروژه الف <هزینه پیمانکاری اجرای خاکبرداری< نام پیمانکار"
            model_old.Visibility = Windows.Visibility.Collapsed
        Else
            model_new.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub
End Class
