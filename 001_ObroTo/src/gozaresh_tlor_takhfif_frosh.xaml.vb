' A WPF report page that lists discount and raygan rows from either the frosh or the kharid table
' for the current sal_mali in a DevExpress grid. The Boolean noe_kharid_frosh picks the table: it
' starts False (frosh), and clicking the title flips it, relabels the title and party column, and
' reloads. Both queries alias their columns to the same names, so one set of grid columns and one
' double-click handler serve both modes. Double-clicking a row copies its invoice number and date
' into the mode's shared variables, and the Excel image hands the grid to model_print_grid.
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid

Class gozaresh_tlor_takhfif_frosh
    ''' <summary>
    ''' Created with the page; the constructor gives it this page as its user_control.
    ''' </summary>
    Private ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' False selects frosh and True selects kharid. It is read by data_grid, the double-click
    ''' handler and the title toggle, so all three always agree on the mode.
    ''' </summary>
    Private noe_kharid_frosh As Boolean

    Public Sub New()
        InitializeComponent()
        ' Uid also serves as the first text passed to printgrid on export.
        Me.Uid = "گزارش های جامع فروش"
        ww.user_control = Me
    End Sub

    Private Sub page_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        ' The first load runs here with the flag still False, so the page always opens on frosh
        ' rows.
        grid.Focus()
        data_grid()
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        If Not noe_kharid_frosh Then
            Try
                ' The column keys are the aliased names, which the kharid query also produces.
                ' With no current row the cast yields Nothing and indexing it throws; the empty
                ' Catch then leaves every variable and the box text unchanged.
                shomareh_factor_frosh = CType(grid.CurrentItem, DataRowView)("frosh_shomareh_factor").ToString
                tarikh_factor_frosh = CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString
                wind_nemoneh_box.Text = "فروش"
            Catch ex As Exception
            End Try
        Else
            Try
                shomareh_factor_kharid = CType(grid.CurrentItem, DataRowView)("frosh_shomareh_factor").ToString
                tarikh_factor_kharid = CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString
                wind_nemoneh_box.Text = "خرید"
            Catch ex As Exception
            End Try

        End If
    End Sub

    Private Sub noe_asnad_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles noe_asnad.MouseDown
        ' Each click flips the mode. The title, header and grid are then redone from the new
        ' value.
        noe_kharid_frosh = Not noe_kharid_frosh
        If Not noe_kharid_frosh Then
            noe_asnad.Text = "گزارش میزان  تخفیف و تلور کالا های فروش رفته طی دوره"
        Else
            noe_asnad.Text = "گزارش میزان  تخفیف و تلور کالا های خریداری طی دوره"
        End If
        If Not noe_kharid_frosh Then
            ' In kharid mode the name_kharidar column holds the kod_froshandeh party, which is why
            ' only the header text changes.
            fild_kharidar_froshandeh.Header = "خریدار"
        Else
            fild_kharidar_froshandeh.Header = "فروشنده"
        End If
        data_grid()
    End Sub

    Private Sub data_grid()
        If noe_kharid_frosh Then
            ' sal_mali has its single quotes doubled so it stays inside the N'...' literal. Rows
            ' need kod_bed_bes_va_raygan > 0 and a kala code not starting with 999. LEFT JOINs
            ' keep rows whose kala or ashkhas is missing, with NULL names. raygan_ril is fi times
            ' the raygan count. jam_raygan_takhfif is jam_ghabl_az_takhfif minus arzesh_kol, and
            ' darsad_kol is that gap over jam_ghabl_az_takhfif times 100. For example, 1000 and
            ' 800 give 200 and 20.
            grid.ItemsSource = takdata_execute_table.databasetable("SELECT dbo.kharid.tarikh as tarikh_frosh, dbo.kharid.shomareh_factor as frosh_shomareh_factor, dbo.ashkhas.name AS name_kharidar, " &
                                    " ashkhas_1.name AS name_froshandeh, dbo.kala.name AS name_kala, dbo.kharid.darsad_takhfif, dbo.kharid.tedad, " &
                                    "  dbo.kharid.kod_bed_bes_va_raygan AS raygan, dbo.fi_ghabl_az_takhfif(dbo.kharid.arzesh_kol, dbo.kharid.darsad_takhfif, dbo.kharid.kod_bed_bes_va_raygan, dbo.kharid.tedad) AS fi, " &
                                    " dbo.fi_ghabl_az_takhfif(dbo.kharid.arzesh_kol, dbo.kharid.darsad_takhfif, dbo.kharid.kod_bed_bes_va_raygan, dbo.kharid.tedad) " &
                                    "* dbo.kharid.kod_bed_bes_va_raygan AS raygan_ril, " &
                                    " dbo.jam_ghabl_az_takhfif(dbo.kharid.arzesh_kol, dbo.kharid.darsad_takhfif, dbo.kharid.kod_bed_bes_va_raygan, dbo.kharid.tedad) " &
                                    "- dbo.kharid.arzesh_kol AS jam_raygan_takhfif,  " &
                                    " (dbo.jam_ghabl_az_takhfif(dbo.kharid.arzesh_kol, dbo.kharid.darsad_takhfif, dbo.kharid.kod_bed_bes_va_raygan, dbo.kharid.tedad) " &
                                    "- dbo.kharid.arzesh_kol) / dbo.jam_ghabl_az_takhfif(dbo.kharid.arzesh_kol,   dbo.kharid.darsad_takhfif,  dbo.kharid.kod_bed_bes_va_raygan, dbo.kharid.tedad) * 100 AS darsad_kol " &
                                    " FROM  dbo.kharid LEFT OUTER JOIN   dbo.kala ON dbo.kharid.kod_kala = dbo.kala.full_kod  LEFT OUTER JOIN " &
                                    " dbo.ashkhas AS ashkhas_1 ON dbo.kharid.kod_sandoghdar = ashkhas_1.id LEFT OUTER JOIN " &
                                    " dbo.ashkhas ON dbo.kharid.kod_froshandeh  = dbo.ashkhas.id " &
                                    " WHERE (dbo.kharid.kod_bed_bes_va_raygan > 0) AND (LEFT(dbo.kharid.kod_kala, 3) <> N'999') AND (dbo.kharid.bayegani = N'" & Replace(CStr(sal_mali), "'", "''") & "')")
        Else
            ' Same columns and filters as the kharid query, plus excluding noe_frosh 7. ISNULL
            ' maps NULL to 0, so rows without a noe_frosh are kept.
            grid.ItemsSource = takdata_execute_table.databasetable("SELECT dbo.frosh.tarikh_frosh, dbo.frosh.frosh_shomareh_factor, dbo.ashkhas.name AS name_kharidar," &
                                             " ashkhas_1.name AS name_froshandeh, dbo.kala.name AS name_kala, dbo.frosh.darsad_takhfif, dbo.frosh.tedad, " &
                                             "  dbo.frosh.kod_bed_bes_va_raygan AS raygan, dbo.fi_ghabl_az_takhfif(dbo.frosh.arzesh_kol, dbo.frosh.darsad_takhfif, dbo.frosh.kod_bed_bes_va_raygan, " &
                                             "dbo.frosh.tedad) AS fi, " &
                                             " dbo.fi_ghabl_az_takhfif(dbo.frosh.arzesh_kol, dbo.frosh.darsad_takhfif, dbo.frosh.kod_bed_bes_va_raygan, dbo.frosh.tedad) " &
                                             "* dbo.frosh.kod_bed_bes_va_raygan AS raygan_ril, " &
                                             " dbo.jam_ghabl_az_takhfif(dbo.frosh.arzesh_kol, dbo.frosh.darsad_takhfif, dbo.frosh.kod_bed_bes_va_raygan, dbo.frosh.tedad) " &
                                             "- dbo.frosh.arzesh_kol AS jam_raygan_takhfif,  " &
                                             " (dbo.jam_ghabl_az_takhfif(dbo.frosh.arzesh_kol, dbo.frosh.darsad_takhfif, dbo.frosh.kod_bed_bes_va_raygan, dbo.frosh.tedad)" &
                                             " - dbo.frosh.arzesh_kol) / dbo.jam_ghabl_az_takhfif(dbo.frosh.arzesh_kol,   dbo.frosh.darsad_takhfif, " &
                                             "dbo.frosh.kod_bed_bes_va_raygan, dbo.frosh.tedad) * 100 AS darsad_kol " &
                                             " FROM  dbo.frosh LEFT OUTER JOIN " &
                                             "  dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN " &
                                             " dbo.ashkhas AS ashkhas_1 ON dbo.frosh.kod_sandoghdar = ashkhas_1.id LEFT OUTER JOIN " &
                                             " dbo.ashkhas ON dbo.frosh.kod_kharidar = dbo.ashkhas.id " &
                                             " WHERE (dbo.frosh.kod_bed_bes_va_raygan > 0) AND (LEFT(dbo.frosh.kod_kala, 3) <> N'999') AND (ISNULL(dbo.frosh.noe_frosh, 0) <> 7) AND " &
                                             "(dbo.frosh.bayegani = N'" & Replace(CStr(sal_mali), "'", "''") & "')")
        End If
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' The grid is exported with whatever rows the current mode last loaded.
        model_print_grid.printgrid(grid, Me.Uid, "صورت تخفیف خرید/فروش و تلور کالا")
    End Sub
End Class
