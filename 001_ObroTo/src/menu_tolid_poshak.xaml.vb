''' <summary>
''' Swaps this view between its tile menu and child controls. Tite_1, Tite_2, Tite_3 and Tite_4 each
''' save the current content in my_Content, hook namayesh_menu_asli to the child's exit image
''' MouseDown, then show the child in place of the menu. namayesh_menu_asli puts the saved content
''' back, so a save must come before any restore.
''' </summary>
Public Class menu_tolid_poshak
    ''' <summary>
    ''' Untyped field holding the content captured just before a child is shown; each swap
    ''' overwrites it.
    ''' </summary>
    Dim my_Content
    Private Sub Tite_1_Click(sender As Object, e As EventArgs) Handles Tite_1.Click
        my_Content = Me.Content
        Dim tan As New tafzili_form()
        AddHandler tan.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Me.Content = tan
    End Sub

    Private Sub Tite_2_Click(sender As Object, e As EventArgs) Handles Tite_2.Click
        my_Content = Me.Content
        Dim kala_tbl As New kala_table()
        AddHandler kala_tbl.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Me.Content = kala_tbl
    End Sub

    Private Sub Tite_6_Click(sender As Object, e As EventArgs) Handles Tite_6.Click
        Dim dabdil_toli As New tabdili_tolid()

    End Sub

    Private Sub Tite_3_Click(sender As Object, e As EventArgs) Handles Tite_3.Click
        my_Content = Me.Content
        Dim less_kharid1 As New form_kharid
        AddHandler less_kharid1.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Me.Content = less_kharid1
    End Sub

    Private Sub Tite_4_Click(sender As Object, e As EventArgs) Handles Tite_4.Click
        my_Content = Me.Content
        Dim daryaft_sayer_form As New daryaft_sayer With {.noe = 0}

        ' Focusing tab5 also returns to the menu, just like pressing the exit image.
        AddHandler daryaft_sayer_form.tab5.GotFocus, AddressOf namayesh_menu_asli
        AddHandler daryaft_sayer_form.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Me.Content = daryaft_sayer_form
    End Sub

    Private Sub Tite_8_Click(sender As Object, e As EventArgs) Handles Tite_8.Click
        Dim user_c As New tolid_gozaresh_poshak_form
        Dim win As New Win_Nemoneh With {.user_control = user_c}
    End Sub
    ''' <summary>
    ''' If no swap has saved content yet, my_Content is Nothing and the view is left empty.
    ''' </summary>
    Private Sub namayesh_menu_asli()
        Me.Content = Nothing
        Me.Content = my_Content
    End Sub

    Private Sub Tite_44_Click(sender As Object, e As EventArgs) Handles Tite_44.Click
        Dim uc As New masraf_tolid
        shomareh_factor_frosh = ""
        Dim win As New Win_Nemoneh With {.user_control = uc}
    End Sub
End Class
