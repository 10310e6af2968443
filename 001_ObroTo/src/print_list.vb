Imports System.Data.SqlClient

''' <summary>
''' Payroll list of one work group (hoghogh): each person's pay, deductions and net pay of the year
''' from _hoghogh_sal, with the group's totals.
''' </summary>
Public Class print_list

    Public Sub New(kod_groh As Integer)
        InitializeComponent()
        Dim sel As String = "SELECT ROW_NUMBER() OVER (ORDER BY s.id_ashkhas, s.mah) AS radif, s.id_ashkhas, a.name, s.mah, s.tedad_roz, " &
            "s.jam_hoghogh, s.jam_kosorat, s.jam_pardakht " &
            "FROM dbo._hoghogh_sal s LEFT OUTER JOIN dbo.ashkhas a ON s.id_ashkhas = a.id " &
            "WHERE s.kod_groh = @kod_groh ORDER BY s.id_ashkhas, s.mah"
        name_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
        name_groh.Text = tak_Data("select top(1) name_groh from hoghogh_groh where id_groh = @kod_groh", New SqlParameter("@kod_groh", kod_groh))
        por_kardan(databasetable(sel, New SqlParameter("@kod_groh", kod_groh)))
        Using tool As New DevExpress.XtraReports.UI.ReportPrintTool(Me)
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            tool.ShowRibbonPreviewDialog()
        End Using
    End Sub

    ' Takes the rows as the data source and writes the group's totals under them.
    Public Sub por_kardan(dt As DataTable)
        DataSource = dt
        jam_hoghogh_kol.Text = String.Format("{0:N0}", jam_sotoon(dt, "jam_hoghogh"))
        jam_kosorat_kol.Text = String.Format("{0:N0}", jam_sotoon(dt, "jam_kosorat"))
        jam_pardakht_kol.Text = String.Format("{0:N0}", jam_sotoon(dt, "jam_pardakht"))
    End Sub

End Class
