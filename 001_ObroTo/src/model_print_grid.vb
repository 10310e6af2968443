' Turns the visible columns and rows of a DevExpress WPF grid into a printable report. printgrid
' takes up to fifteen visible, captioned columns and asks the database for an empty table whose
' columns are typed as money or text. It copies each non-group row's display text into that table,
' then sizes and places the numbered header, cell and footer controls of the print_grid report to
' match the grid's column widths. The report opens in a ribbon print preview whose paper size and
' orientation come from noe_print in the options table.
' printTool_PrintingSystem_PageSettingsChanged writes any page change made in the preview back to
' noe_print, so the next call starts from the user's last choice.
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid

Module model_print_grid
    ''' <summary>
    ''' text1 and text2 are copied as-is into the report's two text labels. Everything else on the
    ''' report comes from the grid's columns and rows and from module-level values. The report is
    ''' built fresh on each call.
    ''' </summary>
    Sub printgrid(ByVal grid As GridControl, ByVal text1 As String, ByVal text2 As String)

        ' The report exposes numbered control sets 0 to 14: hed is the header caption, fild is the
        ' data cell, and jam and jam_s share a footer position. One grid column maps to one set,
        ' so fifteen columns is the most it can show.
        Dim psa As New print_grid
        Dim query = "select "
        Dim k As Integer = 0
        ' ra holds 17 entries (indexes 0 to 16). Entry k stores the position in grid.Columns of
        ' the k-th qualifying column. Later loops read columns only through ra, so report slot k
        ' always refers to the same grid column.
        Dim ra(16) As Integer
        ' Columns are taken in grid.Columns order, not by their on-screen VisibleIndex. k1 is read
        ' but plays no part in choosing slots.
        For j As Integer = 0 To grid.Columns.Count - 1
            ' A column qualifies only when it is visible and its caption is non-empty. Hidden
            ' columns and columns without a caption get no slot and are not printed.
            If grid.Columns(j).Visible = True And grid.Columns(j).HeaderCaption.ToString <> "" Then
                '=============================== بدست اوردن ايندکس ستونهايی که نشان داده ميشوند
                Dim k1 As Integer = grid.Columns(j).VisibleIndex
                ra(k) = j
                ' The loop stops once the seventeenth qualifying column has been recorded, leaving
                ' k at 16. This keeps the writes within ra's 17 entries.
                If k = 16 Then
                    Exit For
                End If
                k = k + 1
            End If
        Next
        ' The count is capped at 15 because the report has slots 0 to 14 only. For example, with
        ' 20 qualifying columns the scan stops with k = 16 and the cap makes it 15, so ra(15) and
        ' ra(16) are never used.
        If k > 15 Then
            k = 15
        End If
        Dim help_index As Integer = 0
        ' Each pass adds one placeholder column, named fild plus m, to the query. It also decides
        ' whether slot m is treated as numeric (money) or as text.
        For m As Integer = 0 To k - 1
            help_index = ra(m)
            '=============================== ساخت رشته کوئری
            Dim thi_fild_name As Object = grid.GetCellValue(0, grid.Columns(help_index))
            Dim thi_head_name = grid.Columns(help_index).FieldName
            Dim thi_head_caption As Object = grid.Columns(help_index).HeaderCaption
            Dim thi_head_width As Double = grid.Columns(help_index).ActualHeaderWidth
            Dim thi_if_sumation As Boolean = text_add_ok(grid.Columns(help_index).TotalSummaryText)
            Dim if_nomiric As Boolean
            ' The numeric test matches on the type's short name only. Any Nullable(Of T) column
            ' has the name "Nullable`1", so a nullable column of any underlying type counts as
            ' numeric here, and so does Decimal.
            If grid.Columns(help_index).FieldType.Name = "Nullable`1" Or grid.Columns(help_index).FieldType.Name = "Decimal" Then
                if_nomiric = True
            Else
                if_nomiric = False
                ' A text binding is added to the jam_s control only for non-numeric slots 1 to 14;
                ' slot 0 never gets one. This choice rests only on FieldType and runs before the
                ' combo box and caption overrides below. So a numeric-typed column that those
                ' overrides later turn into text gets no binding.
                If m = 1 Then
                    psa.jam_s1.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 2 Then
                    psa.jam_s2.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 3 Then
                    psa.jam_s3.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 4 Then
                    psa.jam_s4.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 5 Then
                    psa.jam_s5.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 6 Then
                    psa.jam_s6.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 7 Then
                    psa.jam_s7.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 8 Then
                    psa.jam_s8.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 9 Then
                    psa.jam_s9.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 10 Then
                    psa.jam_s10.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 11 Then
                    psa.jam_s11.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 12 Then
                    psa.jam_s12.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 13 Then
                    psa.jam_s13.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                ElseIf m = 14 Then
                    psa.jam_s14.DataBindings.Add(New DevExpress.XtraReports.UI.XRBinding("Text", grid.DataContext, "yyyy", "xxxx"))
                End If
            End If
            ' CType throws when EditSettings is some other settings type, and .Name throws when it
            ' is Nothing. The empty Catch means such columns just keep the numeric decision made
            ' above. Only a combo box editor whose Name is non-empty forces text.
            Try
                If CType(grid.Columns(help_index).EditSettings, DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings).Name <> "" Then
                    if_nomiric = False
                End If
            Catch ex As Exception

            End Try
            ' This is an exact string comparison, spaces included. A column with exactly this
            ' caption is always printed as text, even when its type is numeric.
            If grid.Columns(help_index).HeaderCaption = " مانده  بدهکار ( بستانکار )" Then
                if_nomiric = False
            End If
            Dim thtext As String
            ' convert(money,0) makes the returned DataColumn decimal-typed, and '' makes it a
            ' string column. Which one is chosen decides how the row values stored later get
            ' converted.
            If if_nomiric Then
                thtext = " convert(money,0) as fild" & m & " "
            Else
                thtext = " '' as fild" & m & " "
            End If
            ' A comma goes between placeholders but not after the last one. For k = 2 the query
            ' becomes "select  convert(money,0) as fild0  ,  '' as fild1  where 1=2 ".
            If m < k - 1 Then : thtext = thtext & " , " : End If
            query = query & thtext
        Next
        ' The always-false condition means the database returns no rows. Only the schema comes
        ' back: k columns named fild0 onward with the chosen types.
        query = query & " where 1=2 "
        ' dt starts empty and is filled below from the grid. The database supplies nothing but its
        ' column layout.
        Dim dt As DataTable = takdata_execute_table.databasetable(query)
        ' The loop walks visible indexes in on-screen order. Each index is turned into a row
        ' handle because group and data rows share the same index range.
        For n As Integer = 0 To grid.VisibleRowCount - 1
            Dim rh As Integer = grid.GetRowHandleByVisibleIndex(n)
            ' Group header rows have no cell values to print, so they are skipped.
            If grid.IsGroupRowHandle(rh) Then Continue For
            Dim row1 As DataRow = dt.NewRow
            For z As Integer = 0 To k - 1
                Dim help_index2 = ra(z)
                ' Each report column z is read from the grid column recorded in ra(z). This keeps
                ' the values lined up with the slot order used to build the query.
                Try

                    ' The formatted display text is stored, not the raw value. For a money column
                    ' the DataRow has to convert that text to a decimal.
                    row1(z) = grid.GetCellDisplayText(rh, grid.Columns(help_index2)).ToString
                Catch ex As Exception
                    ' If reading or storing the display text throws, the cell gets 0 or ""
                    ' instead. That choice again uses FieldType alone, so a text column whose type
                    ' is numeric receives 0, which the string column holds as "0".
                    If grid.Columns(help_index2).FieldType.Name = "Nullable`1" Or grid.Columns(help_index2).FieldType.Name = "Decimal" Then
                        row1(z) = 0
                    Else
                        row1(z) = ""
                    End If
                End Try
            Next
            ' One report row is added per visible data row, in grid order. Group rows are skipped.
            dt.Rows.Add(row1)
        Next
        ' The date, company and user labels come from module-level values shared with the rest of
        ' the program, not from the grid.
        psa.tarikh_roz.Text = tarikh_roz
        psa.text1.Text = text1
        psa.text2.Text = text2
        psa.sherkat.Text = name_sherkat
        psa.name_user.Text = name_user
        '==================================================================
        Dim noecol As Integer = k
        Dim thlocation_left As Double = 0
        ' Every slot's row height is taken from slot 14's designer position before any control is
        ' moved. All header, cell and footer controls therefore share these three y values.
        Dim locationtop_hed As Double = psa.hed14.LocationFloat.Y
        Dim locationtop_fild As Double = psa.fild14.LocationFloat.Y
        Dim locationtop_jam As Double = psa.jam14.LocationFloat.Y
        Try
            ' Slots are placed from 14 down to 0. Each one starts where the last ended and then
            ' advances by its grid column's width, so the highest-numbered column sits leftmost
            ' and slot 0 ends up rightmost. Slots at or above noecol are left as designed.
            If noecol > 14 Then
                psa.hed14.Visible = True
                psa.fild14.Visible = True
                psa.jam14.Visible = True
                psa.jam_s14.Visible = True
                ' The header, cell and both footer controls get the same width, which keeps each
                ' column lined up from top to bottom. The width is the grid header's
                ' ActualHeaderWidth, so the report mirrors the on-screen column sizes.
                psa.hed14.WidthF = grid.Columns(ra(14)).ActualHeaderWidth
                psa.fild14.WidthF = grid.Columns(ra(14)).ActualHeaderWidth
                psa.jam14.WidthF = grid.Columns(ra(14)).ActualHeaderWidth
                psa.jam_s14.WidthF = grid.Columns(ra(14)).ActualHeaderWidth
                psa.hed14.Text = grid.Columns(ra(14)).HeaderCaption
                psa.hed14.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild14.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam14.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                ' jam and jam_s are placed at the same point, so they overlap in the footer row.
                psa.jam_s14.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                ' The next slot starts here. For example, with k = 3 and widths of 100, 80 and 60
                ' for ra(0), ra(1) and ra(2), slot 2 sits at x = 0, slot 1 at 60 and slot 0 at
                ' 140.
                thlocation_left = thlocation_left + grid.Columns(ra(14)).ActualHeaderWidth
            End If
            If noecol > 13 Then
                psa.hed13.Visible = True
                psa.fild13.Visible = True
                psa.jam13.Visible = True
                psa.jam_s13.Visible = True
                psa.hed13.WidthF = grid.Columns(ra(13)).ActualHeaderWidth
                psa.fild13.WidthF = grid.Columns(ra(13)).ActualHeaderWidth
                psa.jam13.WidthF = grid.Columns(ra(13)).ActualHeaderWidth
                psa.jam_s13.WidthF = grid.Columns(ra(13)).ActualHeaderWidth
                psa.hed13.Text = grid.Columns(ra(13)).HeaderCaption
                psa.hed13.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild13.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam13.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s13.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(13)).ActualHeaderWidth
            End If
            If noecol > 12 Then
                psa.hed12.Visible = True
                psa.fild12.Visible = True
                psa.jam12.Visible = True
                psa.jam_s12.Visible = True
                psa.hed12.WidthF = grid.Columns(ra(12)).ActualHeaderWidth
                psa.fild12.WidthF = grid.Columns(ra(12)).ActualHeaderWidth
                psa.jam12.WidthF = grid.Columns(ra(12)).ActualHeaderWidth
                psa.jam_s12.WidthF = grid.Columns(ra(12)).ActualHeaderWidth
                psa.hed12.Text = grid.Columns(ra(12)).HeaderCaption
                psa.hed12.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild12.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam12.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s12.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(12)).ActualHeaderWidth
            End If
            If noecol > 11 Then
                psa.hed11.Visible = True
                psa.fild11.Visible = True
                psa.jam11.Visible = True
                psa.jam_s11.Visible = True
                psa.hed11.WidthF = grid.Columns(ra(11)).ActualHeaderWidth
                psa.fild11.WidthF = grid.Columns(ra(11)).ActualHeaderWidth
                psa.jam11.WidthF = grid.Columns(ra(11)).ActualHeaderWidth
                psa.jam_s11.WidthF = grid.Columns(ra(11)).ActualHeaderWidth
                psa.hed11.Text = grid.Columns(ra(11)).HeaderCaption
                psa.hed11.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild11.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam11.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s11.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(11)).ActualHeaderWidth
            End If
            If noecol > 10 Then
                psa.hed10.Visible = True
                psa.fild10.Visible = True
                psa.jam10.Visible = True
                psa.jam_s10.Visible = True
                psa.hed10.WidthF = grid.Columns(ra(10)).ActualHeaderWidth
                psa.fild10.WidthF = grid.Columns(ra(10)).ActualHeaderWidth
                psa.jam10.WidthF = grid.Columns(ra(10)).ActualHeaderWidth
                psa.jam_s10.WidthF = grid.Columns(ra(10)).ActualHeaderWidth
                psa.hed10.Text = grid.Columns(ra(10)).HeaderCaption
                psa.hed10.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild10.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam10.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s10.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(10)).ActualHeaderWidth
            End If
            If noecol > 9 Then
                psa.hed9.Visible = True
                psa.fild9.Visible = True
                psa.jam9.Visible = True
                psa.jam_s9.Visible = True
                psa.hed9.WidthF = grid.Columns(ra(9)).ActualHeaderWidth
                psa.fild9.WidthF = grid.Columns(ra(9)).ActualHeaderWidth
                psa.jam9.WidthF = grid.Columns(ra(9)).ActualHeaderWidth
                psa.jam_s9.WidthF = grid.Columns(ra(9)).ActualHeaderWidth
                psa.hed9.Text = grid.Columns(ra(9)).HeaderCaption
                psa.hed9.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild9.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam9.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s9.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(9)).ActualHeaderWidth
            End If
            If noecol > 8 Then
                psa.hed8.Visible = True
                psa.fild8.Visible = True
                psa.jam8.Visible = True
                psa.jam_s8.Visible = True
                psa.hed8.WidthF = grid.Columns(ra(8)).ActualHeaderWidth
                psa.fild8.WidthF = grid.Columns(ra(8)).ActualHeaderWidth
                psa.jam8.WidthF = grid.Columns(ra(8)).ActualHeaderWidth
                psa.jam_s8.WidthF = grid.Columns(ra(8)).ActualHeaderWidth
                psa.hed8.Text = grid.Columns(ra(8)).HeaderCaption
                psa.hed8.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild8.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam8.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s8.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(8)).ActualHeaderWidth
            End If
            If noecol > 7 Then
                psa.hed7.Visible = True
                psa.fild7.Visible = True
                psa.jam7.Visible = True
                psa.jam_s7.Visible = True
                psa.hed7.WidthF = grid.Columns(ra(7)).ActualHeaderWidth
                psa.fild7.WidthF = grid.Columns(ra(7)).ActualHeaderWidth
                psa.jam7.WidthF = grid.Columns(ra(7)).ActualHeaderWidth
                psa.jam_s7.WidthF = grid.Columns(ra(7)).ActualHeaderWidth
                psa.hed7.Text = grid.Columns(ra(7)).HeaderCaption
                psa.hed7.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild7.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam7.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s7.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(7)).ActualHeaderWidth
            End If
            If noecol > 6 Then
                psa.hed6.Visible = True
                psa.fild6.Visible = True
                psa.jam6.Visible = True
                psa.jam_s6.Visible = True
                psa.hed6.WidthF = grid.Columns(ra(6)).ActualHeaderWidth
                psa.fild6.WidthF = grid.Columns(ra(6)).ActualHeaderWidth
                psa.jam6.WidthF = grid.Columns(ra(6)).ActualHeaderWidth
                psa.jam_s6.WidthF = grid.Columns(ra(6)).ActualHeaderWidth
                psa.hed6.Text = grid.Columns(ra(6)).HeaderCaption
                psa.hed6.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild6.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam6.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s6.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(6)).ActualHeaderWidth
            End If
            If noecol > 5 Then
                psa.hed5.Visible = True
                psa.fild5.Visible = True
                psa.jam5.Visible = True
                psa.jam_s5.Visible = True
                psa.hed5.WidthF = grid.Columns(ra(5)).ActualHeaderWidth
                psa.fild5.WidthF = grid.Columns(ra(5)).ActualHeaderWidth
                psa.jam5.WidthF = grid.Columns(ra(5)).ActualHeaderWidth
                psa.jam_s5.WidthF = grid.Columns(ra(5)).ActualHeaderWidth
                psa.hed5.Text = grid.Columns(ra(5)).HeaderCaption
                psa.hed5.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild5.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam5.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s5.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(5)).ActualHeaderWidth
            End If
            If noecol > 4 Then
                psa.hed4.Visible = True
                psa.fild4.Visible = True
                psa.jam4.Visible = True
                psa.jam_s4.Visible = True
                psa.hed4.WidthF = grid.Columns(ra(4)).ActualHeaderWidth
                psa.fild4.WidthF = grid.Columns(ra(4)).ActualHeaderWidth
                psa.jam4.WidthF = grid.Columns(ra(4)).ActualHeaderWidth
                psa.jam_s4.WidthF = grid.Columns(ra(4)).ActualHeaderWidth
                psa.hed4.Text = grid.Columns(ra(4)).HeaderCaption
                psa.hed4.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild4.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam4.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s4.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(4)).ActualHeaderWidth
            End If
            If noecol > 3 Then
                psa.hed3.Visible = True
                psa.fild3.Visible = True
                psa.jam3.Visible = True
                psa.jam_s3.Visible = True
                psa.hed3.WidthF = grid.Columns(ra(3)).ActualHeaderWidth
                psa.fild3.WidthF = grid.Columns(ra(3)).ActualHeaderWidth
                psa.jam3.WidthF = grid.Columns(ra(3)).ActualHeaderWidth
                psa.jam_s3.WidthF = grid.Columns(ra(3)).ActualHeaderWidth
                psa.hed3.Text = grid.Columns(ra(3)).HeaderCaption
                psa.hed3.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild3.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam3.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s3.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(3)).ActualHeaderWidth
            End If
            If noecol > 2 Then
                psa.hed2.Visible = True
                psa.fild2.Visible = True
                psa.jam2.Visible = True
                psa.jam_s2.Visible = True
                psa.hed2.WidthF = grid.Columns(ra(2)).ActualHeaderWidth
                psa.fild2.WidthF = grid.Columns(ra(2)).ActualHeaderWidth
                psa.jam2.WidthF = grid.Columns(ra(2)).ActualHeaderWidth
                psa.jam_s2.WidthF = grid.Columns(ra(2)).ActualHeaderWidth
                psa.hed2.Text = grid.Columns(ra(2)).HeaderCaption
                psa.hed2.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild2.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam2.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s2.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(2)).ActualHeaderWidth
            End If
            If noecol > 1 Then
                psa.hed1.Visible = True
                psa.fild1.Visible = True
                psa.jam1.Visible = True
                psa.jam_s1.Visible = True
                psa.hed1.WidthF = grid.Columns(ra(1)).ActualHeaderWidth
                psa.fild1.WidthF = grid.Columns(ra(1)).ActualHeaderWidth
                psa.jam1.WidthF = grid.Columns(ra(1)).ActualHeaderWidth
                psa.jam_s1.WidthF = grid.Columns(ra(1)).ActualHeaderWidth
                psa.hed1.Text = grid.Columns(ra(1)).HeaderCaption
                psa.hed1.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild1.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam1.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s1.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(1)).ActualHeaderWidth
            End If
            ' Slot 0, the first grid column, is placed last and therefore rightmost. After it,
            ' thlocation_left holds the total width of all printed columns, 240 in the example
            ' above.
            If noecol > 0 Then
                psa.hed0.Visible = True
                psa.fild0.Visible = True
                psa.jam0.Visible = True
                psa.jam_s0.Visible = True
                psa.hed0.WidthF = grid.Columns(ra(0)).ActualHeaderWidth
                psa.fild0.WidthF = grid.Columns(ra(0)).ActualHeaderWidth
                psa.jam0.WidthF = grid.Columns(ra(0)).ActualHeaderWidth
                psa.jam_s0.WidthF = grid.Columns(ra(0)).ActualHeaderWidth
                psa.hed0.Text = grid.Columns(ra(0)).HeaderCaption
                psa.hed0.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_hed)
                psa.fild0.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_fild)
                psa.jam0.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                psa.jam_s0.LocationFloat = New DevExpress.Utils.PointFloat(thlocation_left, locationtop_jam)
                thlocation_left = thlocation_left + grid.Columns(ra(0)).ActualHeaderWidth
            End If
        Catch ex As Exception
            ' One Try wraps every slot. An error in any slot skips all lower-numbered slots, shows
            ' the message, and still lets the report be bound and previewed.
            payam_msgbox(ex.Message)
        End Try

        '==================================================================
        psa.DataSource = dt

        Try
            ' Using disposes the print tool once the preview call returns, so the handler below is
            ' attached only for the life of this one preview.
            Using pt As New DevExpress.XtraReports.UI.ReportPrintTool(psa)
                ' This subscription runs before the paper setup below. Every later page change in
                ' the preview is stored through the handler.
                AddHandler pt.PrintingSystem.PageSettingsChanged, New EventHandler(AddressOf printTool_PrintingSystem_PageSettingsChanged)
                ' noe_print is read from the first options row, with 1 used when it is null. Codes
                ' 1 to 4 pick the paper below; any other value leaves the report's designed paper
                ' and orientation.
                Dim jhg As Integer = takdata_execute_table.tak_Data("select top(1) isnull(noe_print,1) from options")
                ' The codes here must match those written by
                ' printTool_PrintingSystem_PageSettingsChanged: 1 is A4 landscape, 2 is A4
                ' portrait, 3 is A5 landscape and 4 is A5 portrait.
                If jhg = 1 Then
                    psa.PaperKind = System.Drawing.Printing.PaperKind.A4
                    psa.Landscape = True
                End If
                If jhg = 2 Then
                    psa.PaperKind = System.Drawing.Printing.PaperKind.A4
                    psa.Landscape = False
                End If
                If jhg = 3 Then
                    psa.PaperKind = System.Drawing.Printing.PaperKind.A5
                    psa.Landscape = True
                End If
                If jhg = 4 Then
                    psa.PaperKind = System.Drawing.Printing.PaperKind.A5
                    psa.Landscape = False
                End If
                ' With up to fifteen grid-sized columns the total width can exceed the paper.
                ' Fitting to one page wide scales the document so no column spills onto a second
                ' page.
                pt.PrintingSystem.Document.AutoFitToPagesWidth = 1
                ' Previewing rather than printing directly lets the user change paper and
                ' orientation, which triggers the stored-setting handler.
                pt.ShowRibbonPreviewDialog()
            End Using
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The handler turns the preview's current paper size and orientation into the same 1 to 4 code
    ''' that printgrid reads. It saves that code to options so the choice carries over to the next
    ''' print.
    ''' </summary>
    Private Sub printTool_PrintingSystem_PageSettingsChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The starting value of 1 is always overwritten below, because the two Landscape tests
        ' cover both states. If the cast throws, the Catch skips the update.
        Dim jhg As Integer = 1
        Try
            ' Only A4 is checked. Any other paper, such as Letter, falls into the else branch and
            ' is saved as 3 or 4, so the next printgrid call opens it as A5.
            If DirectCast(sender, DevExpress.XtraPrinting.PrintingSystemBase).PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4 Then
                If DirectCast(sender, DevExpress.XtraPrinting.PrintingSystemBase).PageSettings.Landscape Then
                    jhg = 1
                End If
                If DirectCast(sender, DevExpress.XtraPrinting.PrintingSystemBase).PageSettings.Landscape = False Then
                    jhg = 2
                End If
            Else
                If DirectCast(sender, DevExpress.XtraPrinting.PrintingSystemBase).PageSettings.Landscape Then
                    jhg = 3
                End If
                If DirectCast(sender, DevExpress.XtraPrinting.PrintingSystemBase).PageSettings.Landscape = False Then
                    jhg = 4
                End If
            End If
            ' The statement has no WHERE clause, so every options row gets the new code. jhg is
            ' always an integer from 1 to 4, so only those digits go into the SQL text. Any error
            ' is swallowed so the preview keeps working.
            sqlExecute("update options set noe_print='" & jhg & "'")
        Catch ex As Exception

        End Try
    End Sub
End Module
