' Shows one person's account statement (gold and rial columns), picked in comboashkhas, as rows
' from the dbo.sorat_hesab table function. Navigation icons, the show button and Enter in the
' combo all lead to namayesh, which reloads the grid, the net balances and the captions. The print
' and e-mail handlers build DevExpress reports from the same function, starting at the date in
' tarikh_persianDatePicker. The year-switch handlers change the shared sal_mali, shoroe_sal,
' sal_payan and payan_sal values and write the year to acc_user. Unloading the page puts those
' values back to what they were before the first switch.
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Core.Native
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraReports.UI

Public Class sorat_hesab_tala


#Region "***** Variable *****"

    ''' <summary>
    ''' Set to True by the year-switch handlers. In namayesh it decides between moving to the last
    ''' row and resetting the date picker to the start of the year.
    ''' </summary>
    Private _taghir_sal As Boolean = False
    ''' <summary>
    ''' True only until the first Loaded handler finishes, so the automatic display from
    ''' name_hesab_daftar happens once and not each time Loaded fires again.
    ''' </summary>
    Private start As Boolean = True

    ''' <summary>
    ''' Virtual-key code for Tab, passed to keybd_event so that Enter acts like Tab.
    ''' </summary>
    Const VK_TAB As Byte = &H9UI

    ''' <summary>
    ''' Holds sal_mali as it was before the first year switch. Empty means no switch has happened,
    ''' and bargasht_salmali then restores nothing.
    ''' </summary>
    Private sal_asli As String = ""
    ''' <summary>
    ''' Empty until the first year switch; afterwards holds the year-end "mm/dd" from before it.
    ''' </summary>
    Private sal_payan_asli As String = ""
#End Region

    ''' <summary>
    ''' Fills combo_ask with every row of dbo.ashkhas. Its selection is later kept equal to
    ''' comboashkhas's value by namayesh.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Uid = "صورتحساب اشخاص"
        combo_ask.ItemsSource = databasetable(" select * from dbo.ashkhas").DefaultView

    End Sub

    Public Property taghir_sal() As Boolean
        Get
            Return _taghir_sal
        End Get
        Set(ByVal value As Boolean)
            _taghir_sal = value
        End Set
    End Property

#Region "***** Sub Form *****"
    ''' <summary>
    ''' Links the filter helper and the data navigator to this grid, then reopens the person named
    ''' in the shared name_hesab_daftar, if there is one.
    ''' </summary>
    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        _filter_grid.n_fild = "tarikh"
        _filter_grid.n_grid = grid
        ' InStr returns a position above 0 when the text is found, so any name containing that
        ' text is cleared and is not opened automatically.
        If InStr(name_hesab_daftar, "متفرقه") > 0 Then name_hesab_daftar = ""

        data_navigator1.grid_name = grid
        data_navigator1.view_name = view

        data_navigator1.tedad_radif = 12

        tarikh_persianDatePicker.Text = tarikh_roz

        comboashkhas.Focus()
        ' The person is shown only on the first load and only when a name was kept. Any error from
        ' namayesh is swallowed so the page still loads.
        If name_hesab_daftar <> "" And start = True Then
            comboashkhas.Text = ""
            comboashkhas.Text = name_hesab_daftar
            Try
                namayesh()

            Catch ex As Exception

            End Try

        Else
            comboashkhas.Text = ""
        End If
        start = False

    End Sub

    ''' <summary>
    ''' Dispatches on the Name of the clicked image and clears its Effect first. Each name is tested
    ''' separately, and a name matching none of the five does nothing.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        CType(e.Source, Image).Effect = Nothing
        If CType(e.Source, Image).Name.ToString() = "ghbli" Then
            faktor_ghabli()
        End If

        If CType(e.Source, Image).Name.ToString() = "badi" Then
            faktor_badi()
        End If

        If CType(e.Source, Image).Name.ToString() = "factor_jadid" Then
            factorjadid()
        End If

        If CType(e.Source, Image).Name.ToString() = "avalin_factor" Then
            avalin_faktor()
        End If

        If CType(e.Source, Image).Name.ToString() = "akharin_factor" Then
            akharin_faktor()
        End If

    End Sub

#Region "***** Click Icon *****"
    ''' <summary>
    ''' Moves to the previous person and redisplays. If the first decrement leaves the index
    ''' unchanged, it decrements once more. Example: from index 0 the index becomes -1, and the
    ''' check below clamps it back to 0. Any exception selects the first item, and namayesh runs in
    ''' every case.
    ''' </summary>
    Private Sub faktor_ghabli()
        Dim index_id As Integer

        Try
            index_id = comboashkhas.SelectedIndex
            comboashkhas.SelectedIndex -= 1
            If index_id = comboashkhas.SelectedIndex Then
                comboashkhas.SelectedIndex -= 1
            End If
            If comboashkhas.SelectedIndex < 0 Then
                comboashkhas.SelectedIndex = 0
            End If

        Catch ex As Exception
            comboashkhas.SelectedIndex = 0

        End Try
        namayesh()

    End Sub

    ''' <summary>
    ''' Mirror of faktor_ghabli, moving forward and clamping to the last index. Example: with 5
    ''' items, an index read back as 5 becomes 4. On an exception it falls back to index 0, not to
    ''' the last item.
    ''' </summary>
    Private Sub faktor_badi()

        Dim index_id As Integer

        Try

            index_id = comboashkhas.SelectedIndex
            comboashkhas.SelectedIndex += 1
            If index_id = comboashkhas.SelectedIndex Then
                comboashkhas.SelectedIndex += 1
            End If
            If comboashkhas.SelectedIndex > comboashkhas.Items.Count - 1 Then
                comboashkhas.SelectedIndex = comboashkhas.Items.Count - 1
            End If

        Catch ex As Exception
            comboashkhas.SelectedIndex = 0
        End Try

        namayesh()

    End Sub

    ''' <summary>
    ''' Selects the first person. An error, for example from an empty list, is ignored, and namayesh
    ''' still runs.
    ''' </summary>
    Private Sub avalin_faktor()
        Try
            comboashkhas.SelectedIndex = 0
        Catch ex As Exception

        End Try

        namayesh()

    End Sub

    ''' <summary>
    ''' Selects the last person. With an empty list, Count - 1 is -1.
    ''' </summary>
    Private Sub akharin_faktor()
        Try
            comboashkhas.SelectedIndex = comboashkhas.Items.Count - 1

        Catch ex As Exception

        End Try

        namayesh()
    End Sub

    Private Sub factorjadid()

    End Sub

#End Region


    ''' <summary>
    ''' Writes the grid view to a fixed file name in the process's current directory from CurDir, so
    ''' each export goes to the same path, then tells the user.
    ''' </summary>
    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        view.ExportToXls(CurDir() & "\sorat_hesab.xls")

        msgbox1("اطلاعات به فایل اکسل به نام صورت حساب و در فهرست جاری ذخیره شد", "پیام سیستم", 0)

    End Sub

    ''' <summary>
    ''' Handles PreviewKeyDown for the whole page. It turns Enter into a Tab press followed by a
    ''' key-up (flag 2), so focus moves to the next control. Enter in comboashkhas also reaches
    ''' comboashkhas_PreviewKeyDown, which runs namayesh.
    ''' </summary>
    Private Sub view_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles MyBase.PreviewKeyDown
        If e.Key = Input.Key.Return Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Central refresh. It resolves the person id, binds the grid, computes the gold and rial net
    ''' balances, sets the captions and the mobile label, then positions the grid or the date
    ''' picker.
    ''' </summary>
    Private Sub namayesh()
        Dim id_ashkhas_1 As Integer
        Dim bedehi_ril As Double
        Dim bedehi_talaei As Double


        ' With no value in the combo, the id is looked up by the kept name. If the name is empty,
        ' id_ashkhas_1 stays 0 and 0 is assigned.
        If comboashkhas.value_combo = Nothing Then
            If name_hesab_daftar > "" Then
                id_ashkhas_1 = tak_Data("select isnull(id,0) from ashkhas where name=N'" & Replace(name_hesab_daftar, "'", "''") & "' ")
            End If

            comboashkhas.value_combo = id_ashkhas_1
        End If

        ' Grid rows come from dbo.sorat_hesab, called with the person id and the shared
        ' noe_hesabdari.
        grid.ItemsSource = databasetable("select * from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")")

        combo_ask.SelectedValue = comboashkhas.value_combo

        ' Stores the shown name in the shared name_hesab_daftar, so page_Loaded can reopen the
        ' same person next time.
        name_hesab_daftar = comboashkhas.Text


        ' The net balance is the sum of debit minus credit over all the function's rows, with no
        ' date filter. Example: bedehi_talaei totals 10 and talab_talaei totals 15, giving -5.
        bedehi_talaei = StoredProcedures.num(tak_Data("select sum(bedehi_talaei-talab_talaei) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))

        bedehi_ril = StoredProcedures.num(tak_Data("select sum(bedehi_ril-talab_ril) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))

        ' A strictly positive value selects the first caption. Zero or a negative value selects
        ' the second. Both branches pass the signed value to the formatter unchanged, so the shown
        ' sign depends on that formatter.
        If bedehi_talaei > 0 Then
            lab_mandeh_tala.Content = "بدهی طلائی ایشان به ما"
            text_mandeh_tala.Text = format_number_oprator(bedehi_talaei)
        Else
            lab_mandeh_tala.Content = "طلب طلائی  ایشان از ما"
            text_mandeh_tala.Text = format_number_oprator(bedehi_talaei)
        End If
        If bedehi_ril > 0 Then
            lab_mandeh_ril.Content = "بدهی ریالی ایشان به ما"
            text_mandeh_ril.Text = format_number_ril_fix(bedehi_ril)
        Else
            lab_mandeh_ril.Content = "طلب ریالی  ایشان از ما"
            text_mandeh_ril.Text = format_number_ril_fix(bedehi_ril)
        End If
        ' Builds the mobile label text in SQL from the first ashkhas row with this id.
        mob_adress.Content = tak_Data("select top(1) 'همراه'+'( '+mobile_1  +' ) '  from ashkhas  where id='" & comboashkhas.value_combo & "'")

        ' Without a year switch, the last row is focused and selected. After a switch, the date
        ' picker is reset to shoroe_sal. The print queries filter on tarikh >= that date, so after
        ' a switch the printouts start at the first day of the chosen year.
        If _taghir_sal = False Then
            view.MoveLastRow()

            grid.SelectItem(view.FocusedRowHandle)

        Else
            tarikh_persianDatePicker.Text = shoroe_sal
        End If


    End Sub

    ''' <summary>
    ''' Opens the source document of the double-clicked row by filling shared globals. Columns are
    ''' read by position: 1 is the type, 2 the date, 3 the number.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick

        Dim id_noe_sanad As Integer
        Dim shomareh_sanad As Object
        Dim tarikh_sanad As Object

        Try

            id_noe_sanad = CType(grid.SelectedItem, System.Data.DataRowView).Row.ItemArray(1)
            shomareh_sanad = CType(grid.SelectedItem, System.Data.DataRowView).Row.ItemArray(3)
            tarikh_sanad = CType(grid.SelectedItem, System.Data.DataRowView).Row.ItemArray(2)
            ' Types below 6 or equal to 12 fill the accounting-voucher globals. 6 and 7 fill
            ' purchase, 8 and 9 sales, 10 receipts and 11 payments. Each branch also sets the Text
            ' of wind_nemoneh_box to a section title. Any other type changes nothing, and errors
            ' such as no selected row are swallowed.
            If id_noe_sanad < 6 Or id_noe_sanad = 12 Then

                shomareh_sanad_hesabdari = shomareh_sanad.ToString()
                tarikh_sanad_hesabdari = tarikh_sanad.ToString()

                wind_nemoneh_box.Text = "اسناد حسابداری"

            End If

            If id_noe_sanad = 6 Or id_noe_sanad = 7 Then
                shomareh_factor_kharid = shomareh_sanad.ToString()
                tarikh_factor_kharid = tarikh_sanad.ToString()
                wind_nemoneh_box.Text = "خرید"
            End If

            If id_noe_sanad = 8 Or id_noe_sanad = 9 Then
                shomareh_factor_frosh = shomareh_sanad.ToString()
                tarikh_factor_frosh = tarikh_sanad.ToString()
                wind_nemoneh_box.Text = "فروش"
            End If

            If id_noe_sanad = 10 Then
                shomareh_factor_daryaft = shomareh_sanad.ToString()
                tarikh_factor_daryaft = tarikh_sanad.ToString()
                wind_nemoneh_box.Text = "دریافت ها"

            End If

            If id_noe_sanad = 11 Then
                shomareh_factor_pardakht = shomareh_sanad.ToString()
                tarikh_factor_pardakht = tarikh_sanad.ToString()
                wind_nemoneh_box.Text = "پرداخت ها"
            End If

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "***** Print Report *****"
    ''' <summary>
    ''' Builds the print_hesab_tala report for the current person, fills its picture, data source
    ''' and totals, and shows a ribbon preview. The outer Try discards any failure.
    ''' </summary>
    Private Sub image_print_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_print.MouseDown

        Try

            Dim report As New print_hesab_tala

            Dim scod As String = ""

            Try
                scod = tak_Data("SELECT TOP 1 image_kod froM View_ashkhas  where id ='" & comboashkhas.value_combo & "'")
            Catch ex As Exception

            End Try
            ' An empty image_kod, or one holding only the folder, falls back to 0.png in that
            ' folder. The path is then prefixed with server_dir().
            If scod = "" Or scod = "\pic_People\" Then

                scod = "\pic_People\0.png"
            End If

            scod = server_dir() & scod
            ' Here a missing or unreadable picture only leaves the image empty. The e-mail handler
            ' does the same.
            Try
                ' Here a missing or unreadable picture only leaves the image empty. The e-mail
                ' handler does the same.
                report.XrPictureBox1.Image = New System.Drawing.Bitmap(scod)
            Catch ex As Exception

            End Try

            report.XrLabel4.Text = tarikh_roz


            ' The report data source is the rows on or after the date picker's date, ordered by
            ' radif. When mazaneh is above 0, the description gets that value appended, converted
            ' to int and then to char(10). Example: 12345.6 gives 12345, padded to 10 characters.
            report.DataSource = databasetable("select " & comboashkhas.value_combo & " as tafzil_1, '" & Replace(comboashkhas.Text, "'", "''") & "' as tafzil_1_name,  case when mazaneh>0 then  sharhsorat+' با مظنه ' +convert(char(10),convert(int,mazaneh))+' ریال ' else  sharhsorat end  as sharhsorat,shomareh as shomareh_sanad,* from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")   where tarikh>='" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "'  order by radif ")

            ' These totals use no date filter, so they cover the whole statement even when the
            ' printed rows start later.
            Dim ril_bed As Double = StoredProcedures.num(tak_Data("select sum(bedehi_ril) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))
            Dim ril_bes As Double = StoredProcedures.num(tak_Data("select sum(talab_ril) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))

            ' N0 formats with culture group separators and no decimals, rounding. Example:
            ' 1234567.8 gives 1,234,568 with comma grouping.
            report.XrLabel8.Text = String.Format("{0:N0}", ril_bed)
            report.XrLabel11.Text = String.Format("{0:N0}", ril_bes)

            Dim tala_bed As Double = StoredProcedures.num(tak_Data("select sum(bedehi_talaei) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))
            Dim tala_bes As Double = StoredProcedures.num(tak_Data("select sum(talab_talaei) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))

            report.XrLabel23.Text = String.Format("{0:N0}", tala_bed)
            report.XrLabel24.Text = String.Format("{0:N0}", tala_bes)

            ' The Using block disposes the print tool after the preview dialog returns. The bitmap
            ' is then disposed so the picture file it was loaded from is released.
            Using printtali = New ReportPrintTool(report)
                printtali.PrintingSystem.Document.AutoFitToPagesWidth = 1
                printtali.ShowRibbonPreviewDialog()
            End Using
            If report.XrPictureBox1.Image IsNot Nothing Then report.XrPictureBox1.Image.Dispose()


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Rial-only variant built on print_kart_sardkhaneh. It keeps only rows with some rial movement
    ''' (bedehi_ril + talab_ril &gt; 0). The Bitmap load here has no inner Try, so a missing picture
    ''' ends the whole print inside the outer catch.
    ''' </summary>
    Private Sub image_print_MouseDown_old(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        Try
            Dim report As New print_kart_sardkhaneh

            Dim scod As String = ""

            Try
                scod = tak_Data("SELECT TOP 1 image_kod froM View_ashkhas  where id ='" & comboashkhas.value_combo & "'")
            Catch ex As Exception

            End Try
            If scod = "" Or scod = "\pic_People\" Then

                scod = "\pic_People\0.png"
            End If

            scod = server_dir() & scod

            report.XrPictureBox1.Image = New System.Drawing.Bitmap(scod)

            report.XrLabel4.Text = tarikh_roz


            report.DataSource = databasetable("select " & comboashkhas.value_combo & " as tafzil_1, '" & Replace(comboashkhas.Text, "'", "''") & "' as tafzil_1_name, 'صورت حساب ریالی' as moi_title, sharhsorat as sharh,bedehi_ril as debit,talab_ril as credit,shomareh as shomareh_sanad,* from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")   where tarikh>='" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "'  and bedehi_ril+talab_ril>0   order by radif ")

            Dim ril_bed As Double = StoredProcedures.num(tak_Data("select sum(bedehi_ril) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))
            Dim ril_bes As Double = StoredProcedures.num(tak_Data("select sum(talab_ril) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))

            report.jam_vared.Text = String.Format("{0:N0}", ril_bed)
            report.jam_sader.Text = String.Format("{0:N0}", ril_bes)


            Using printtali = New ReportPrintTool(report)
                printtali.PrintingSystem.Document.AutoFitToPagesWidth = 1
                printtali.ShowRibbonPreviewDialog()
            End Using


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Gold-only report. It keeps rows with gold movement and maps the gold debit, credit and
    ''' mandeh_tala columns to the report's debit, credit and mandeh fields. The totals cover all
    ''' rows, without the date filter.
    ''' </summary>
    Private Sub image_print_talaei_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        Try

            Dim report As New print_hesab_mandeh_tala

            Dim scod As String = ""

            Try
                scod = tak_Data("SELECT TOP 1 image_kod froM View_ashkhas  where id ='" & comboashkhas.value_combo & "'")
            Catch ex As Exception

            End Try
            If scod = "" Or scod = "\pic_People\" Then

                scod = "\pic_People\0.png"
            End If

            scod = server_dir() & scod

            report.XrPictureBox1.Image = New System.Drawing.Bitmap(scod)

            report.XrLabel4.Text = tarikh_roz


            report.DataSource = databasetable("select " & comboashkhas.value_combo & " as tafzil_1, '" & Replace(comboashkhas.Text, "'", "''") & "' as tafzil_1_name, 'صورت حساب طلائی ' as moi_title,  case when mazaneh>0 then  sharhsorat+' با مظنه ' +convert(char(10),convert(int,mazaneh))+' ریال ' else  sharhsorat end as sharh,bedehi_talaei as debit,talab_talaei as credit,shomareh as shomareh_sanad,mandeh_tala as mandeh,* from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")   where tarikh>='" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "'  and bedehi_talaei+talab_talaei>0   order by radif ")

            Dim tala_bed As Double = StoredProcedures.num(tak_Data("select sum(bedehi_talaei) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))
            Dim tala_bes As Double = StoredProcedures.num(tak_Data("select sum(talab_talaei) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))

            report.XrLabel8.Text = String.Format("{0:N0}", tala_bed)
            report.XrLabel11.Text = String.Format("{0:N0}", tala_bes)

            Using printtali = New ReportPrintTool(report)
                printtali.PrintingSystem.Document.AutoFitToPagesWidth = 1
                printtali.ShowRibbonPreviewDialog()
            End Using


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Builds the same gold report as image_print_talaei_MouseDown. Instead of previewing it, the
    ''' report is exported to Excel at the temp_file() path, and that file is passed to Send_Email
    ''' with the person id, a subject naming the person and a body signed with name_sherkat.
    ''' </summary>
    Private Sub image_imail_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_imail.MouseDown

        Try

            'ارسال ایمیال

            Dim report As New print_hesab_mandeh_tala

            Dim scod As String = ""

            Try
                scod = tak_Data("SELECT TOP 1 image_kod froM View_ashkhas  where id ='" & comboashkhas.value_combo & "'")
            Catch ex As Exception

            End Try
            If scod = "" Or scod = "\pic_People\" Then

                scod = "\pic_People\0.png"
            End If

            scod = server_dir() & scod

            Try
                report.XrPictureBox1.Image = New System.Drawing.Bitmap(scod)
            Catch ex As Exception

            End Try

            report.XrLabel4.Text = tarikh_roz


            report.DataSource = databasetable("select " & comboashkhas.value_combo & " as tafzil_1, '" & Replace(comboashkhas.Text, "'", "''") & "' as tafzil_1_name, 'صورت حساب طلائی ' as moi_title,  case when mazaneh>0 then  sharhsorat+' با مظنه ' +convert(char(10),convert(int,mazaneh))+' ریال ' else  sharhsorat end as sharh,bedehi_talaei as debit,talab_talaei as credit,shomareh as shomareh_sanad,mandeh_tala as mandeh,* from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")   where tarikh>='" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "'  and bedehi_talaei+talab_talaei>0   order by radif ")

            Dim tala_bed As Double = StoredProcedures.num(tak_Data("select sum(bedehi_talaei) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))
            Dim tala_bes As Double = StoredProcedures.num(tak_Data("select sum(talab_talaei) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")"))

            report.XrLabel8.Text = String.Format("{0:N0}", tala_bed)
            report.XrLabel11.Text = String.Format("{0:N0}", tala_bes)


            Dim temp_path = temp_file()


            Using printtali = New ReportPrintTool(report)
                printtali.PrintingSystem.Document.AutoFitToPagesWidth = 1
                ' CreateDocument(False) builds the pages in the foreground, so the document is
                ' complete before ExportToXls writes it.
                printtali.Report.CreateDocument(False)
                printtali.PrintingSystem.ExportToXls(temp_path)
            End Using
            If report.XrPictureBox1.Image IsNot Nothing Then report.XrPictureBox1.Image.Dispose()

            Send_Email(comboashkhas.value_combo, " حساب  صورت جناب : " & comboashkhas.Text, "با عرض سلام - صورت حساب شما  به پیوست تقدیم میگردد   با تشکر  : " & name_sherkat, temp_path)

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Passes the current person id to the aghsati constructor. Nothing else is done with the
    ''' object here.
    ''' </summary>
    Private Sub button_aghsati_Click(sender As Object, e As RoutedEventArgs) Handles button_aghsati.Click
        Dim frm_aghsati As New aghsati(comboashkhas.value_combo)
    End Sub

    ''' <summary>
    ''' Passes the current person id and name to the ashkhas_sayer constructor.
    ''' </summary>
    Private Sub lab_hesab_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lab_hesab.MouseDown

        Dim ashkhas As New ashkhas_sayer(comboashkhas.value_combo, comboashkhas.Text)

    End Sub

    ''' <summary>
    ''' Same as button_aghsati_Click, but for aghsati_tala.
    ''' </summary>
    Private Sub button_aghsati_tala_Click(sender As Object, e As RoutedEventArgs) Handles button_aghsati_tala.Click

        Dim frm_aghsati As New aghsati_tala(comboashkhas.value_combo)

    End Sub
#End Region

#Region "***** Value Combo *****"
    Private Sub button_namayesh_Click(sender As Object, e As RoutedEventArgs) Handles button_namayesh.Click

        namayesh()
    End Sub

    ''' <summary>
    ''' Enter in the person combo redisplays the statement. The page-level handler still turns the
    ''' same Enter into a Tab.
    ''' </summary>
    Private Sub comboashkhas_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles comboashkhas.PreviewKeyDown

        If e.Key = Input.Key.Return Then
            namayesh()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Clicking the title toggles wrapping of grid_sharh between Wrap and NoWrap.
    ''' </summary>
    Private Sub grid_titl_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid_titl.PreviewMouseDown

        If grid_sharh.TextWrapping = TextWrapping.Wrap Then
            grid_sharh.TextWrapping = TextWrapping.NoWrap
        Else
            grid_sharh.TextWrapping = TextWrapping.Wrap
        End If


    End Sub

    ''' <summary>
    ''' The three gold columns are shown through format_number_ril and mandeh through
    ''' format_number_ril_fix. Other columns keep their default text.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText


        If e.Column.FieldName = "bedehi_talaei" Or e.Column.FieldName = "talab_talaei" Or e.Column.FieldName = "mandeh_tala" Then

            e.DisplayText = format_number_ril(e.Value)

        End If


        If e.Column.FieldName = "mandeh" Then
            e.DisplayText = format_number_ril_fix(e.Value)
        End If


    End Sub

    ''' <summary>
    ''' Copies the newly selected row's tarikh into the date picker, which the print queries use as
    ''' their start date. A null item or a missing value is ignored.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged

        Try
            tarikh_persianDatePicker.Text = CType(e.NewItem, System.Data.DataRowView)("tarikh")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens gozaresh_rozaneh for the current person's name inside a new Win_Nemoneh.
    ''' </summary>
    Private Sub image_salaneh_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_salaneh.MouseDown

        Try
            Dim uc As New gozaresh_rozaneh
            uc.name_ashkhas = comboashkhas.Text

            Dim wn As New Win_Nemoneh
            wn.user_control = uc
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Moves to the next year. The original year is saved once, before the first change, so that
    ''' bargasht_salmali can restore it. Example: sal_mali 1402 becomes 1403, then the
    ''' year-dependent values are recomputed and the statement is reloaded.
    ''' </summary>
    Private Sub salbadi_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles salbadi.MouseDown

        _taghir_sal = True

        If sal_asli = "" Then sal_asli = sal_mali

        sal_mali += 1
        taeinsalmali()
        namayesh()

    End Sub

    ''' <summary>
    ''' Same as salbadi_MouseDown, but moves back one year.
    ''' </summary>
    Private Sub salghbli_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles salghbli.MouseDown
        _taghir_sal = True

        If sal_asli = "" Then sal_asli = sal_mali

        sal_mali -= 1
        taeinsalmali()
        namayesh()
    End Sub

    ''' <summary>
    ''' Recomputes the shared year values for sal_mali and stores the year in acc_user for id_user.
    ''' </summary>
    Private Sub taeinsalmali()
        lab_sal.Content = "سال " + sal_mali.ToString()

        Dim order_sql_in_acc_user As String = "update acc_user set user_sal_change='" & sal_mali & "'    where  id ='" & id_user & "'"
        sqlExecute(order_sql_in_acc_user)

        shoroe_sal = sal_mali & "/" & sal_shoroe
        Dim date_pic = New Class_date
        ' sal_payan always restarts from the saved original before the adjustment, so switches do
        ' not build on earlier ones. Example: an original 12/30 becomes 12/29 for a year where
        ' Kabiseh returns 0, and is 12/30 again for a year where it returns 1.
        If sal_payan_asli = "" Then sal_payan_asli = sal_payan
        sal_payan = sal_payan_asli
        If date_pic.Kabiseh(sal_mali) = 0 And sal_payan = "12/30" Then

            sal_payan = "12/29"

        End If
        If date_pic.Kabiseh(sal_mali) = 1 And sal_payan = "12/29" Then sal_payan = "12/30"
        ' This is a text comparison of "mm/dd" strings. When the year starts after 01/01, its end
        ' falls in the next numbered year. Example: sal_shoroe 07/01 with sal_mali 1402 gives
        ' payan_sal 1403/ followed by sal_payan.
        If sal_shoroe > "01/01" Then
            payan_sal = sal_mali + 1 & "/" & sal_payan
        Else
            payan_sal = sal_mali & "/" & sal_payan
        End If
    End Sub

    ''' <summary>
    ''' Leaving the page undoes any year switch, so other pages see the original year again.
    ''' </summary>
    Private Sub sorat_hesab_tala_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        bargasht_salmali()
    End Sub

    ''' <summary>
    ''' Restores sal_mali, the acc_user row, shoroe_sal and sal_payan from the saved values. It then
    ''' applies the same Kabiseh adjustment and payan_sal rule as taeinsalmali. It returns early
    ''' when no switch happened.
    ''' </summary>
    Private Sub bargasht_salmali()

        If sal_asli = "" Then Return

        sal_mali = sal_asli

        Dim order_sql_in_acc_user As String = "update acc_user set user_sal_change='" & sal_mali & "'    where  id ='" & id_user & "'"
        sqlExecute(order_sql_in_acc_user)

        shoroe_sal = sal_mali & "/" & sal_shoroe

        Dim date_pic = New Class_date
        If sal_payan_asli <> "" Then sal_payan = sal_payan_asli
        If date_pic.Kabiseh(sal_mali) = 0 And sal_payan = "12/30" Then
            sal_payan = "12/29"
        End If
        If date_pic.Kabiseh(sal_mali) = 1 And sal_payan = "12/29" Then sal_payan = "12/30"
        If sal_shoroe > "01/01" Then
            payan_sal = sal_mali + 1 & "/" & sal_payan
        Else
            payan_sal = sal_mali & "/" & sal_payan
        End If

    End Sub
End Class
