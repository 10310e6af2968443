' Shows an account statement for the party code in kod_ashkhas, using the shared noe_hesabdari
' value. On load it fills the grid from dbo.sorat_hesab, sums two balance columns from the same
' query, and shows each sum as a positive amount with a label chosen by its sign. Double-clicking
' a row copies that row's number and date into shared variables picked by its kind code, and sets
' wind_nemoneh_box.Text to a matching caption. kod_ashkhas must be set before the window loads,
' because Loaded reads it.
Imports System.Data
Imports System.Windows

Public Class frosh_sorat_hesab
    Private _kod_ashkhas As String = ""
    Property kod_ashkhas As String
        Get
            Return _kod_ashkhas
        End Get
        Set(value As String)
            _kod_ashkhas = value
        End Set
    End Property
    Private Sub frosh_sorat_hesab_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' When noe_hesabdari is 1, the f1 to f3 columns and the gold balance controls are hidden,
        ' while the rial balance stays visible.
        If noe_hesabdari = 1 Then
            Me.f1.Visible = False
            Me.f2.Visible = False
            Me.f3.Visible = False
            Me.lab_mandeh_tala.Visibility = Windows.Visibility.Collapsed
            Me.text_mandeh_tala.Visibility = Windows.Visibility.Collapsed
            Me.lab_soot.Visibility = Windows.Visibility.Collapsed
        End If

        ' Doubling single quotes keeps the code inside the SQL string literal, and the two sums
        ' below reuse the same query text.
        Me.grid.ItemsSource = databasetable("select * from dbo.sorat_hesab('" & Replace(kod_ashkhas, "'", "''") & "', " & noe_hesabdari & ")")
        ' For example, rows with bedehi_talaei-talab_talaei values of 5 and -8 sum to -3, so the
        ' else branch shows 3 under the second label.
        Dim mande_tala As Double = num(tak_Data("select sum(bedehi_talaei-talab_talaei) from dbo.sorat_hesab('" & Replace(kod_ashkhas, "'", "''") & "', " & noe_hesabdari & ")"))
        Dim mande_ril As Double = num(tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & Replace(kod_ashkhas, "'", "''") & "', " & noe_hesabdari & ")"))
        ' A zero balance takes the else branch and shows 0.
        If mande_tala > 0 Then
            lab_mandeh_tala.Content = "بدهی طلائی ایشان به ما"
            text_mandeh_tala.Text = String.Format("{0:N0}", mande_tala)
        Else
            lab_mandeh_tala.Content = "طلب طلائی  ایشان از ما"
            text_mandeh_tala.Text = String.Format("{0:N0}", -mande_tala)
        End If
        If mande_ril > 0 Then
            lab_mandeh_ril.Content = "بدهی ریالی ایشان به ما"
            text_mandeh_ril.Text = String.Format("{0:N0}", mande_ril)
        Else
            lab_mandeh_ril.Content = "طلب ریالی  ایشان از ما"
            text_mandeh_ril.Text = String.Format("{0:N0}", -mande_ril)
        End If
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        ' Any exception, such as a double-click with no selected row, is caught, so nothing
        ' changes.
        Try
            ' Columns are read by position (1 is the kind code, 2 the date, 3 the number), so a
            ' change in the function's column order breaks this mapping.
            Dim kod_sanad As Integer = CType(grid.SelectedItem, DataRowView).Row.ItemArray(1)
            Dim shomareh_sanad = CType(grid.SelectedItem, DataRowView).Row.ItemArray(3)
            Dim tarikh_sanad = CType(grid.SelectedItem, DataRowView).Row.ItemArray(2)
            ' The kind ranges do not overlap, so at most one branch runs; a code such as 13
            ' matches none and leaves every shared variable unchanged.
            If kod_sanad < 6 Or kod_sanad = 12 Then
                shomareh_sanad_hesabdari = shomareh_sanad.ToString
                tarikh_sanad_hesabdari = tarikh_sanad.ToString
                wind_nemoneh_box.Text = "اسناد حسابداری"
            End If
            If kod_sanad = 6 Or kod_sanad = 7 Then
                shomareh_factor_kharid = shomareh_sanad.ToString
                tarikh_factor_kharid = tarikh_sanad.ToString
                wind_nemoneh_box.Text = "خرید"
            End If
            If kod_sanad = 8 Or kod_sanad = 9 Then
                shomareh_factor_frosh = shomareh_sanad.ToString
                tarikh_factor_frosh = tarikh_sanad.ToString
                wind_nemoneh_box.Text = "فروش"
            End If
            If kod_sanad = 10 Then
                shomareh_factor_daryaft = shomareh_sanad.ToString
                tarikh_factor_daryaft = tarikh_sanad.ToString
                wind_nemoneh_box.Text = "دریافت ها"
            End If
            If kod_sanad = 11 Then
                shomareh_factor_pardakht = shomareh_sanad.ToString
                tarikh_factor_pardakht = tarikh_sanad.ToString
                wind_nemoneh_box.Text = "پرداخت ها"
            End If
        Catch ex As Exception

        End Try


    End Sub

End Class
