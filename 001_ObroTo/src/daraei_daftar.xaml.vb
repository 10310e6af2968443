' Loads a query text through file_dll_read, puts the fiscal year into it, shows the resulting rows
' in a grid and filters them to the current month. A double-click on a row copies that row's
' number and date into shared purchase, sales or accounting-document fields, chosen by its noe
' value, and then sets wind_nemoneh_box.Text. Amount columns are shown through format_ril, and the
' Excel image passes the grid to printgrid with a fixed title.
Imports ObroTo.takdata_execute_table

Class daraei_daftar
#Region "شروع"
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Uid = "سند حسابداری"
    End Sub

#End Region

    Private Sub daraei_daftar_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Dim s = file_dll_read("daraei_daftar") 'خواندن فایل ام اس کیوال
        ' Replace swaps every occurrence of the literal token sal_bayegani in the query text for
        ' sal_mali's string, so the query is always limited to the current fiscal year.
        s = Replace(s, "sal_bayegani", sal_mali.ToString)

        Try
            grid.ItemsSource = databasetable(s).DefaultView
            ' Characters 6 and 7 of tarikh_roz_sal(): for a yyyy/mm/dd-shaped value this is the
            ' two-digit month.
            Dim soni = Mid(tarikh_roz_sal(), 6, 2)
            ' The month is compared as text, so it must match mah exactly, including a leading
            ' zero. Clearing FilterString shows every month.
            grid.FilterString = "mah='" & soni & "'"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' CInt throws on a DBNull noe. The empty Catch below swallows that and any other
            ' error, so the double-click does nothing.
            Dim noe = CInt(CType(grid.CurrentItem, DataRowView)("noe"))
            Dim shomar = CType(grid.CurrentItem, DataRowView)("shomareh").ToString()
            Dim tar = sal_mali.ToString + "/" + CType(grid.CurrentItem, DataRowView)("tarikh").ToString

            ' noe 1 goes to purchase, 2 to sales and 3 to accounting documents. Any other value
            ' changes nothing. Each branch sets the number and date before Text, so code reacting
            ' to the Text change sees the new values.
            If noe = 1 Then

                shomareh_factor_kharid = shomar
                tarikh_factor_kharid = tar
                wind_nemoneh_box.Text = "خرید"
            End If
            If noe = 2 Then
                shomareh_factor_frosh = shomar
                tarikh_factor_frosh = tar
                wind_nemoneh_box.Text = "فروش"
            End If
            If noe = 3 Then
                shomareh_sanad_hesabdari = shomar
                tarikh_sanad_hesabdari = tar
                wind_nemoneh_box.Text = "اسناد حسابداری"
                Exit Sub
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText

        ' Only these six money columns are reformatted. Every other column keeps its default
        ' display text.
        If e.Column.FieldName = "kharid" Or e.Column.FieldName = "hazineh" Or e.Column.FieldName = "frosh" Or e.Column.FieldName = "daraei" Or e.Column.FieldName = "maliat_kharid" Or e.Column.FieldName = "maliat_frosh" Then

            e.DisplayText = format_ril(e.Value)

        End If
    End Sub


    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, " دفتر درآمد و هزینه - صاحبان مشاغل بند ب ماده 95 قانون مالیات های مستقیم ", "")
    End Sub

End Class
