Imports System.Data.SqlClient

''' <summary>
''' Profit-and-loss statement of the fiscal year (menu Tite_423): the balance of every income and expense
''' account (moein codes 4 to 8; 9 are the memo and gold-weight accounts) from the voucher lines, without
''' the closing voucher (noe 10, tafzil_1 27), with the income, the expenses and the net profit or loss.
''' </summary>
Public Class print_sood_zian

    Public Sub New()
        InitializeComponent()
        Dim sel As String = "SELECT h.moi_id, MAX(m.moi_title) AS moi_title, SUM(ISNULL(h.debit, 0)) AS bedehkar, SUM(ISNULL(h.credit, 0)) AS bestankar, " &
            "SUM(ISNULL(h.credit, 0) - ISNULL(h.debit, 0)) AS mablagh " &
            "FROM dbo.hesab_asnad_auto h LEFT OUTER JOIN dbo.hesab_moi m ON m.id = h.moi_id " &
            "WHERE CONVERT(nvarchar(10), h.bayegani) = @sal " &
            "AND LEFT(CONVERT(nvarchar(20), h.moi_id), 1) IN (N'4', N'5', N'6', N'7', N'8') " &
            "AND NOT (ISNULL(h.noe, 0) = 10 AND ISNULL(h.tafzil_1, 0) = 27) " &
            "GROUP BY h.moi_id HAVING SUM(ISNULL(h.credit, 0) - ISNULL(h.debit, 0)) <> 0 ORDER BY h.moi_id"
        name_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
        tarikh.Text = tarikh_roz
        por_kardan(databasetable(sel, New SqlParameter("@sal", CStr(sal_mali))))
        Using tool As New DevExpress.XtraReports.UI.ReportPrintTool(Me)
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            tool.ShowRibbonPreviewDialog()
        End Using
    End Sub

    ' Takes the rows as the data source; accounts left in credit are income, those in debit expenses.
    Public Sub por_kardan(dt As DataTable)
        DataSource = dt
        Dim daramad As Double = 0
        Dim hazineh As Double = 0
        For Each row As DataRow In dt.Rows
            Dim mablagh As Double = If(IsDBNull(row("mablagh")), 0, Convert.ToDouble(row("mablagh")))
            If mablagh > 0 Then daramad += mablagh Else hazineh -= mablagh
        Next
        jam_daramad.Text = String.Format("{0:N0}", daramad)
        jam_hazineh.Text = String.Format("{0:N0}", hazineh)
        If daramad >= hazineh Then
            sood_khales.Text = " سود خالص : " & String.Format("{0:N0}", daramad - hazineh)
        Else
            sood_khales.Text = " زیان خالص : " & String.Format("{0:N0}", hazineh - daramad)
        End If
    End Sub

End Class
