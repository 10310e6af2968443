Imports System.Data.SqlClient
Imports DevExpress.XtraReports.UI

''' <summary>
''' Pay slips of one work group (hoghogh): one slip per person and month, with the pay items named
''' in hoghogh_item_hoghogh, the other pay, the deductions and the net pay. mah 0 prints the year's
''' rows (_hoghogh_sal), a month number the rows of the month worked out last (_hoghogh2).
''' </summary>
Partial Public Class print_fish

    Public Sub New(kod_groh As Integer, mah As Integer)
        InitializeComponent()
        Dim jadval As String = If(mah > 0, "_hoghogh2", "_hoghogh_sal")
        Dim sel As String = "SELECT s.*, isnull(s.ril_ezafehkari,0)+isnull(s.ril_tatilkari,0) AS ril_ezafeh_kol, " &
            "isnull(s.sayer_kosorat,0)+isnull(s.bedehi,0) AS ril_bedehi, a.name, g.name_groh " &
            "FROM dbo." & jadval & " s LEFT OUTER JOIN dbo.ashkhas a ON s.id_ashkhas = a.id " &
            "LEFT OUTER JOIN dbo.hoghogh_groh g ON s.kod_groh = g.id_groh " &
            "WHERE s.kod_groh = @kod_groh" & If(mah > 0, " AND s.mah = @mah", "") &
            " ORDER BY s.id_ashkhas, s.mah"
        nam_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
        ' As on the payroll screen, the last row of the item definitions names the items; a
        ' blank name leaves its line empty.
        Dim item_ha() As XRLabel = {item1, item2, item3, item4, item5, item6, item7, item8, item9}
        For Each rel As DataRow In databasetable("select * from hoghogh_item_hoghogh").Rows
            For i As Integer = 0 To 8
                If rel.ItemArray.Length > i + 1 Then item_ha(i).Text = rel.ItemArray(i + 1).ToString
            Next
        Next
        DataSource = databasetable(sel, New SqlParameter("@kod_groh", kod_groh), New SqlParameter("@mah", mah))
        Using tool As New ReportPrintTool(Me)
            tool.ShowRibbonPreviewDialog()
        End Using
    End Sub

    ' A label of the slip: a caption (sotoon "") or a value bound to a column, right aligned.
    Private Shared Function lab(matn As String, sotoon As String, x As Single, y As Single, w As Single) As XRLabel
        Dim l As New XRLabel
        l.LocationFloat = New DevExpress.Utils.PointFloat(x, y)
        l.SizeF = New System.Drawing.SizeF(w, 22.0!)
        l.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        If sotoon = "" Then
            l.Text = matn
        Else
            l.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
            l.DataBindings.Add(New XRBinding("Text", Nothing, sotoon, If(sotoon.StartsWith("ril") Or sotoon.StartsWith("jam") Or sotoon = "vam" Or sotoon = "mosaedeh", "{0:N0}", "")))
        End If
        Return l
    End Function

    Private Sub InitializeComponent()
        TopMarginBand1 = New TopMarginBand With {.HeightF = 30.0!}
        BottomMarginBand1 = New BottomMarginBand With {.HeightF = 30.0!}
        Detail = New DetailBand With {.HeightF = 390.0!}
        XrPanel1 = New XRPanel With {.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!), .SizeF = New System.Drawing.SizeF(750.0!, 380.0!), .Borders = DevExpress.XtraPrinting.BorderSide.All}

        ' The head of the slip: company, group, person, month, days worked.
        nam_sherkat = lab("", "", 400.0!, 5.0!, 340.0!)
        nam_sherkat.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold)
        sherkat = lab("", "name_groh", 10.0!, 5.0!, 300.0!)
        XrLabel1 = lab("فیش حقوقی", "", 310.0!, 5.0!, 90.0!)
        XrLabel2 = lab("نام :", "", 680.0!, 35.0!, 60.0!) : XrLabel3 = lab("", "name", 480.0!, 35.0!, 200.0!)
        XrLabel4 = lab("کد :", "", 420.0!, 35.0!, 60.0!) : XrLabel5 = lab("", "id_ashkhas", 340.0!, 35.0!, 80.0!)
        XrLabel6 = lab("ماه :", "", 280.0!, 35.0!, 60.0!) : XrLabel7 = lab("", "mah", 220.0!, 35.0!, 60.0!)
        XrLabel8 = lab("روز کارکرد :", "", 110.0!, 35.0!, 110.0!) : XrLabel9 = lab("", "tedad_roz", 10.0!, 35.0!, 100.0!)

        ' The pay items (right half) and the other pay below them.
        XrPanel2 = New XRPanel With {.LocationFloat = New DevExpress.Utils.PointFloat(380.0!, 65.0!), .SizeF = New System.Drawing.SizeF(365.0!, 310.0!), .Borders = DevExpress.XtraPrinting.BorderSide.All}
        Dim item_ha() As XRLabel = {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Dim meghdar_ha() As XRLabel = {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        For i As Integer = 0 To 8
            item_ha(i) = lab("", "", 180.0!, 5.0! + i * 23.0!, 180.0!)
            meghdar_ha(i) = lab("", "ril_item" & (i + 1).ToString, 5.0!, 5.0! + i * 23.0!, 170.0!)
        Next
        item1 = item_ha(0) : item2 = item_ha(1) : item3 = item_ha(2) : item4 = item_ha(3) : item5 = item_ha(4)
        item6 = item_ha(5) : item7 = item_ha(6) : item8 = item_ha(7) : item9 = item_ha(8)
        XrLabel10 = meghdar_ha(0) : XrLabel11 = meghdar_ha(1) : XrLabel12 = meghdar_ha(2) : XrLabel13 = meghdar_ha(3) : XrLabel16 = meghdar_ha(4)
        XrLabel17 = meghdar_ha(5) : XrLabel18 = meghdar_ha(6) : XrLabel22 = meghdar_ha(7) : XrLabel23 = meghdar_ha(8)
        XrLabel24 = lab("اضافه کاری و تعطیل کاری", "", 180.0!, 215.0!, 180.0!) : XrLabel28 = lab("", "ril_ezafeh_kol", 5.0!, 215.0!, 170.0!)
        XrLabel29 = lab("ماموریت", "", 180.0!, 238.0!, 180.0!) : XrLabel30 = lab("", "ril_mamoriat", 5.0!, 238.0!, 170.0!)
        XrLabel31 = lab("شب کاری", "", 180.0!, 261.0!, 180.0!) : XrLabel32 = lab("", "ril_shabkari", 5.0!, 261.0!, 170.0!)
        XrLabel33 = lab("جمع حقوق و مزایا", "", 180.0!, 284.0!, 180.0!) : XrLabel34 = lab("", "jam_hoghogh", 5.0!, 284.0!, 170.0!)
        XrLabel33.Font = New System.Drawing.Font("B Nazanin", 11.0!, System.Drawing.FontStyle.Bold)
        XrPanel2.Controls.AddRange(New XRControl() {item1, item2, item3, item4, item5, item6, item7, item8, item9,
                                                     XrLabel10, XrLabel11, XrLabel12, XrLabel13, XrLabel16, XrLabel17, XrLabel18, XrLabel22, XrLabel23,
                                                     XrLabel24, XrLabel28, XrLabel29, XrLabel30, XrLabel31, XrLabel32, XrLabel33, XrLabel34})

        ' The deductions (left half) and the net pay.
        XrPanel3 = New XRPanel With {.LocationFloat = New DevExpress.Utils.PointFloat(5.0!, 65.0!), .SizeF = New System.Drawing.SizeF(370.0!, 310.0!), .Borders = DevExpress.XtraPrinting.BorderSide.All}
        XrLabel35 = lab("بیمه سهم کارگر", "", 185.0!, 5.0!, 180.0!) : XrLabel36 = lab("", "ril_bimeh_kargar", 5.0!, 5.0!, 175.0!)
        XrLabel37 = lab("مالیات", "", 185.0!, 28.0!, 180.0!) : XrLabel38 = lab("", "ril_maliat", 5.0!, 28.0!, 175.0!)
        XrLabel41 = lab("قسط وام", "", 185.0!, 51.0!, 180.0!) : XrLabel45 = lab("", "vam", 5.0!, 51.0!, 175.0!)
        XrLabel46 = lab("مساعده", "", 185.0!, 74.0!, 180.0!) : XrLabel47 = lab("", "mosaedeh", 5.0!, 74.0!, 175.0!)
        XrLabel49 = lab("کسر کار", "", 185.0!, 97.0!, 180.0!) : XrLabel50 = lab("", "ril_kasri_kar", 5.0!, 97.0!, 175.0!)
        XrLabel51 = lab("سایر کسور و بدهی", "", 185.0!, 120.0!, 180.0!) : XrLabel54 = lab("", "ril_bedehi", 5.0!, 120.0!, 175.0!)
        XrLabel55 = lab("جمع کسور", "", 185.0!, 143.0!, 180.0!) : XrLabel56 = lab("", "jam_kosorat", 5.0!, 143.0!, 175.0!)
        XrLabel57 = lab("خالص پرداختی", "", 185.0!, 284.0!, 180.0!) : XrLabel58 = lab("", "jam_pardakht", 5.0!, 284.0!, 175.0!)
        XrLabel57.Font = New System.Drawing.Font("B Nazanin", 11.0!, System.Drawing.FontStyle.Bold)
        XrLabel58.Font = XrLabel57.Font
        XrPanel3.Controls.AddRange(New XRControl() {XrLabel35, XrLabel36, XrLabel37, XrLabel38, XrLabel41, XrLabel45, XrLabel46, XrLabel47,
                                                     XrLabel49, XrLabel50, XrLabel51, XrLabel54, XrLabel55, XrLabel56, XrLabel57, XrLabel58})

        XrPanel1.Controls.AddRange(New XRControl() {nam_sherkat, sherkat, XrLabel1, XrLabel2, XrLabel3, XrLabel4, XrLabel5, XrLabel6, XrLabel7, XrLabel8, XrLabel9, XrPanel2, XrPanel3})
        Detail.Controls.Add(XrPanel1)
        Bands.AddRange(New Band() {TopMarginBand1, Detail, BottomMarginBand1})
        Font = New System.Drawing.Font("B Nazanin", 10.0!)
        Margins = New System.Drawing.Printing.Margins(40, 40, 30, 30)
        PaperKind = System.Drawing.Printing.PaperKind.A4
        RightToLeft = System.Windows.Forms.RightToLeft.Yes
        RightToLeftLayout = True
        Version = "13.1"
    End Sub

End Class
