Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Sale prices from one purchase invoice: the lines of the invoice (purchase types 0-3) with
''' their purchase unit price; a margin (per line or for all) gives the new sale price, which is
''' saved, as the pricing screen form_kharid_fi saves it, to the item (kala.ril, darsad_sood) and
''' to the purchase line (pish_farz_1_frosh, darsad_sood). darsad_sood is kept as a fraction.
''' Opens modally from the constructor.
''' </summary>
Public Class form_kharid_fi_faktori
    ReadOnly _tarikh As String
    ReadOnly _shomareh As Integer
    Dim dt As DataTable
    Dim _Changing As Boolean

    Sub New(ByVal tarikh As String, ByVal shomareh As Integer)
        InitializeComponent()
        Me.Uid = "قیمت گذاری فروش"
        _tarikh = tarikh
        _shomareh = shomareh
        lab_faktor.Content = "فاکتور خرید شماره " & shomareh & " مورخ " & tarikh
        Me.ShowDialog()
    End Sub

    Private Sub form_kharid_fi_faktori_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        dt = databasetable(
            "SELECT k.id, k.kod_kala, a.name, k.tedad," &
            " CASE WHEN ISNULL(k.tedad, 0) <> 0 THEN ISNULL(k.arzesh_kol, 0) / k.tedad ELSE 0 END AS fi_kharid," &
            " ISNULL(a.ril, 0) AS ril_ghabli, ISNULL(k.darsad_sood, ISNULL(a.darsad_sood, 0)) * 100 AS darsad," &
            " COALESCE(NULLIF(k.pish_farz_1_frosh, 0), a.ril, 0) AS ril_frosh" &
            " FROM dbo.kharid k LEFT OUTER JOIN dbo.kala a ON a.full_kod = k.kod_kala" &
            " WHERE k.tarikh = @tarikh AND k.shomareh_factor = @shomareh" &
            " AND k.kod_noe_kharid IN (0, 1, 2, 3) AND ISNULL(k.mojodi_aval_doreh, 0) = 0 ORDER BY k.id",
            New SqlParameter("@tarikh", If(_tarikh, "")), New SqlParameter("@shomareh", CStr(_shomareh)))
        If dt.Rows.Count = 0 Then
            payam_msgbox("کالایی در این فاکتور ثبت نشده است")
            Close()
            Exit Sub
        End If
        grid.ItemsSource = dt
    End Sub

    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        ' A new margin gives the price; a new price gives the margin. The cell set here raises
        ' CellValueChanged in turn, which _Changing lets pass.
        If _Changing Then Exit Sub
        _Changing = True
        Try
            Dim fi_kharid As Double = num(grid.GetCellValue(e.RowHandle, "fi_kharid").ToString)
            If e.Column.FieldName = "darsad" Then
                grid.SetCellValue(e.RowHandle, "ril_frosh", round_adad(fi_kharid * (1 + num(e.Value.ToString) / 100)))
            ElseIf e.Column.FieldName = "ril_frosh" AndAlso fi_kharid <> 0 Then
                grid.SetCellValue(e.RowHandle, "darsad", Math.Round((num(e.Value.ToString) / fi_kharid - 1) * 100, 2))
            End If
        Catch ex As Exception
        End Try
        _Changing = False
    End Sub

    Private Sub butt_emal_Click(sender As Object, e As RoutedEventArgs) Handles butt_emal.Click
        Dim darsad As Double
        If Not Double.TryParse(text_darsad.Text, darsad) Then
            payam_msgbox("درصد سود بایستی عدد باشد")
            text_darsad.Focus()
            Exit Sub
        End If
        For Each r As DataRow In dt.Rows
            r("darsad") = darsad
            r("ril_frosh") = round_adad(num(r("fi_kharid").ToString) * (1 + darsad / 100))
        Next
    End Sub

    Private Sub butt_sabt_Click(sender As Object, e As RoutedEventArgs) Handles butt_sabt.Click
        If dasrasi_sabt_eslah(Me.Uid, _tarikh, Module_dadeha.id_user) = False Then
            msgbox1("امکان ثبت برای شما تعریف نشده", "", 1)
            Exit Sub
        End If
        For Each r As DataRow In dt.Rows
            Dim ril As Double = num(r("ril_frosh").ToString)
            If ril <= 0 Then Continue For
            Dim darsad_sood As Double = num(r("darsad").ToString) / 100
            sqlExecute("update kala set ril = @ril, darsad_sood = @darsad_sood where full_kod = @kod",
                       New SqlParameter("@ril", ril), New SqlParameter("@darsad_sood", darsad_sood), New SqlParameter("@kod", r("kod_kala").ToString))
            sqlExecute("update kharid set pish_farz_1_frosh = @ril, darsad_sood = @darsad_sood where id = @id",
                       New SqlParameter("@ril", ril), New SqlParameter("@darsad_sood", darsad_sood), New SqlParameter("@id", CLng(r("id"))))
        Next
        msgbox1("قیمت فروش کالاهای فاکتور ثبت شد", "", 0)
        Close()
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        Close()
    End Sub
End Class
