Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Cold-store services (noe_faaliat 3): a contract (sard_gharardad) per customer and fee per
''' kilogram and day, and the goods going in and out under it (sard_in_out: in_out 1 in, 0 out,
''' by weight, in a hall of sard_salon). The rent due is the sum over the weight in store, day
''' by day, up to the working date. The current contract is left in
''' Module_dadeha.sardkhaneh_gharardad and its hall in sardkhaneh_gharardad_salon.
''' </summary>
Public Class sardkhaneh

    Sub New()
        InitializeComponent()
        Me.Uid = "خدمات سردخانه ای"
    End Sub

    Private Sub sardkhaneh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        text_tarikh.Text = tarikh_roz_sal()
        Try
            combo_moshtari.ItemsSource = databasetable("SELECT id, name FROM ashkhas ORDER BY name").DefaultView
            combo_kala.ItemsSource = databasetable("SELECT full_kod AS id, name FROM kala ORDER BY name").DefaultView
            combo_salon.ItemsSource = databasetable("SELECT id, name_salon AS name FROM sard_salon ORDER BY id").DefaultView
            If combo_salon.Items.Count > 0 Then combo_salon.SelectedIndex = 0
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
        namayesh_gharardad()
    End Sub

    Private Sub namayesh_gharardad()
        Try
            grid.ItemsSource = databasetable(
                "SELECT g.id, g.tarikh, g.kod_moshtari, a.name AS name_moshtari, g.ril_kilo_roz, g.sharh," &
                " ISNULL(SUM(CASE WHEN i.in_out = 1 THEN i.vazn END), 0) AS vazn_vared," &
                " ISNULL(SUM(CASE WHEN i.in_out = 0 THEN i.vazn END), 0) AS vazn_sader," &
                " ISNULL(SUM(CASE WHEN i.in_out = 1 THEN i.vazn ELSE -i.vazn END), 0) AS mandeh" &
                " FROM dbo.sard_gharardad g LEFT OUTER JOIN dbo.ashkhas a ON CONVERT(nvarchar(20), a.id) = g.kod_moshtari" &
                " LEFT OUTER JOIN dbo.sard_in_out i ON i.id_gharardad = g.id" &
                " GROUP BY g.id, g.tarikh, g.kod_moshtari, a.name, g.ril_kilo_roz, g.sharh ORDER BY g.id DESC")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
        namayesh_in_out()
    End Sub

    Private Function id_gharardad() As Integer
        If grid.CurrentItem Is Nothing Then Return 0
        Return CInt(CType(grid.CurrentItem, DataRowView)("id"))
    End Function

    Private Sub namayesh_in_out()
        Dim id As Integer = id_gharardad()
        sardkhaneh_gharardad = id
        If id = 0 Then
            grid_in_out.ItemsSource = Nothing
            lab_kerayeh.Content = ""
            Exit Sub
        End If
        Try
            Dim dt As DataTable = databasetable(
                "SELECT i.id, i.tarikh, i.kod_kala, k.name AS name_kala, i.noe_box, s.name_salon," &
                " CASE WHEN i.in_out = 1 THEN i.vazn ELSE 0 END AS vazn_vared, CASE WHEN i.in_out = 0 THEN i.vazn ELSE 0 END AS vazn_sader, i.in_out, i.vazn, i.sharh" &
                " FROM dbo.sard_in_out i LEFT OUTER JOIN dbo.kala k ON k.full_kod = i.kod_kala LEFT OUTER JOIN dbo.sard_salon s ON s.id = i.noe_box" &
                " WHERE i.id_gharardad = @id ORDER BY i.tarikh, i.id", New SqlParameter("@id", id))
            grid_in_out.ItemsSource = dt
            ' Rent: each movement changes the weight in store from its date; the weight held
            ' between two dates is charged for the days between them, up to the working date.
            Dim ril_kilo As Double = num(CType(grid.CurrentItem, DataRowView)("ril_kilo_roz").ToString)
            Dim mojodi As Double = 0
            Dim kerayeh As Double = 0
            Dim tarikh_ghabl As String = ""
            For Each r As DataRow In dt.Rows
                Dim tarikh As String = r("tarikh").ToString
                If tarikh_ghabl > "" AndAlso tarikh > "" Then kerayeh += mojodi * ril_kilo * rozha(tarikh_ghabl, tarikh)
                If tarikh > "" Then tarikh_ghabl = tarikh
                mojodi += If(num(r("in_out").ToString) = 1, 1, -1) * num(r("vazn").ToString)
            Next
            If tarikh_ghabl > "" Then kerayeh += mojodi * ril_kilo * rozha(tarikh_ghabl, tarikh_roz_sal())
            lab_kerayeh.Content = "مانده وزن : " & Format(mojodi, "#,##0.###") & "    کرایه تا امروز : " & Format(kerayeh, "#,##0")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
    End Sub

    ''' <summary>Days from one Persian date to another (0 when the second is not later).</summary>
    Private Shared Function rozha(az As String, ta As String) As Double
        Try
            Dim d As Double = (ENGDATE(ta) - ENGDATE(az)).TotalDays
            Return If(d > 0, d, 0)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        namayesh_in_out()
    End Sub

    Private Sub button_gharardad_Click(sender As Object, e As RoutedEventArgs) Handles button_gharardad.Click
        If combo_moshtari.SelectedValue Is Nothing Then
            payam_msgbox("مشتری را انتخاب کنید")
            combo_moshtari.Focus()
            Exit Sub
        End If
        If kontrol_tarikh_salmali(text_tarikh.Text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            text_tarikh.Focus()
            Exit Sub
        End If
        Dim ril_kilo As Double = 0
        If Not Double.TryParse(text_ril_kilo.Text, ril_kilo) Then
            payam_msgbox("کرایه بایستی عدد باشد")
            text_ril_kilo.Focus()
            Exit Sub
        End If
        sqlExecute("INSERT INTO sard_gharardad (kod_moshtari, tarikh, ril_kilo_roz, sharh, bayegani) VALUES (@kod_moshtari, @tarikh, @ril_kilo_roz, @sharh, @sal)",
                   New SqlParameter("@kod_moshtari", combo_moshtari.SelectedValue.ToString), New SqlParameter("@tarikh", text_tarikh.Text),
                   New SqlParameter("@ril_kilo_roz", ril_kilo), New SqlParameter("@sharh", text_sharh.Text), New SqlParameter("@sal", CStr(sal_mali)))
        namayesh_gharardad()
    End Sub

    Private Sub sabt_in_out(in_out As Integer)
        Dim id As Integer = id_gharardad()
        If id = 0 Then
            payam_msgbox("ابتدا قرارداد را انتخاب کنید")
            Exit Sub
        End If
        If combo_kala.SelectedValue Is Nothing Then
            payam_msgbox("کالا را انتخاب کنید")
            combo_kala.Focus()
            Exit Sub
        End If
        Dim vazn As Double = 0
        If Not Double.TryParse(text_vazn.Text, vazn) OrElse vazn <= 0 Then
            payam_msgbox("وزن بایستی عدد بزرگتر از صفر باشد")
            text_vazn.Focus()
            Exit Sub
        End If
        If kontrol_tarikh_salmali(text_tarikh.Text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            text_tarikh.Focus()
            Exit Sub
        End If
        Dim salon As String = "0"
        If combo_salon.SelectedValue IsNot Nothing Then salon = combo_salon.SelectedValue.ToString
        sardkhaneh_gharardad_salon = salon
        sqlExecute("INSERT INTO sard_in_out (id_gharardad, tarikh, kod_kala, noe_box, in_out, vazn, sharh) VALUES (@id, @tarikh, @kod_kala, @noe_box, @in_out, @vazn, @sharh)",
                   New SqlParameter("@id", id), New SqlParameter("@tarikh", text_tarikh.Text), New SqlParameter("@kod_kala", combo_kala.SelectedValue.ToString),
                   New SqlParameter("@noe_box", CInt(num(salon))), New SqlParameter("@in_out", in_out), New SqlParameter("@vazn", vazn),
                   New SqlParameter("@sharh", text_sharh.Text))
        Dim satr As Integer = view.FocusedRowHandle
        namayesh_gharardad()
        view.FocusedRowHandle = satr
    End Sub

    Private Sub button_vorod_Click(sender As Object, e As RoutedEventArgs) Handles button_vorod.Click
        sabt_in_out(1)
    End Sub

    Private Sub button_khoroj_Click(sender As Object, e As RoutedEventArgs) Handles button_khoroj.Click
        sabt_in_out(0)
    End Sub

    Private Sub button_hazf_Click(sender As Object, e As RoutedEventArgs) Handles button_hazf.Click
        If grid_in_out.CurrentItem Is Nothing Then Exit Sub
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") <> MessageBoxResult.Yes Then Exit Sub
        sqlExecute("DELETE sard_in_out WHERE id = @id", New SqlParameter("@id", CLng(CType(grid_in_out.CurrentItem, DataRowView)("id"))))
        Dim satr As Integer = view.FocusedRowHandle
        namayesh_gharardad()
        view.FocusedRowHandle = satr
    End Sub

    Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
        namayesh_gharardad()
    End Sub
End Class
