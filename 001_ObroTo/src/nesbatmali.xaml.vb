' Fills eight gauge controls, nesbat1 to nesbat8, with ratios for the current sal_mali when the
' control loads. Loading reads one account id, fills the "traznameh" query template, runs it, and
' sums its amount column into buckets keyed by the row's first column. The buckets, plus a
' separate sarmaye total, become each gauge's needle value, scale range, three bands
' (khat_ghermez, khat_zard, khat_sabz) and its texts. Double-clicking anywhere on the control
' steps the shared model field and gives every gauge the same visual model. Clicking image_ask
' captures the primary screen and offers to save it as a JPEG.
Imports System.Windows
Imports System.Drawing
Imports DevExpress.Xpf.Gauges

Public Class nesbatmali
    ''' <summary>
    ''' Starts at 0, so the first double-click shows model 1; after that it cycles 1 to 6.
    ''' </summary>
    Dim model As Integer
    Private Sub nesbatmali_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The Catch is empty, so an exception in any query, conversion or gauge assignment
        ' silently stops the remaining steps and leaves the later gauges and texts as they were.
        ' Division by zero on Double values does not throw here; it yields Infinity or NaN on the
        ' gauge.
        Try

            lab_bala.Content = "نسبت های مالی در تاریخ  : " & "  " & tarikh_roz_sal()
            lab_bala2.ToolTip = "موس دبل کلیک  جهت تغییر  گرافیک نمودار ها"
            lab_bala2.Content = name_sherkat
            Dim node As String = ""
            ' Takes the id of one hesab_moi row with sanad_auto = 441; there is no ORDER BY, so if
            ' several rows match, the server decides which one comes back.
            Dim kodHesab_vafe_Jari As String = takdata_execute_table.tak_Data("SELECT top(1) [id]  FROM hesab_moi  where sanad_auto =441")
            node = file_dll_read("traznameh")
            node = Replace(node, "kod_sod_zian_jari", kodHesab_vafe_Jari)
            ' "sal_mali_old" must be replaced before "sal_mali", because the shorter placeholder
            ' is a prefix of the longer one. With sal_mali = 1402 this order gives 1401; the
            ' reverse order would turn "sal_mali_old" into "1402_old".
            node = Replace(node, "sal_mali_old", (sal_mali - 1).ToString)
            node = Replace(node, "sal_mali", sal_mali.ToString)
            Dim dt_sood_zian_traz As DataTable = takdata_execute_table.databasetable(node)
            ' Select with no filter returns every row of the table.
            Dim list_data As List(Of DataRow) = dt_sood_zian_traz.Select.ToList

            ' Credit minus debit for the year, over accounts whose moi_id starts with 4; the year
            ' is concatenated straight into the SQL text.
            Dim sarmaye As Double = takdata_execute_table.tak_Data("select sum(isnull(credit,0)-isnull(debit,0)) from hesab_asnad_auto where bayegani='" & sal_mali & "' and  left(moi_id,1)=4")
            Dim d_sood_vizheh_Amaliat, d_sood_Amaliat, d_sood_farayande_Amaliat, d_Fo_Kol, enteghali_be_zian, d_zian_khales As Double
            ' Column 0 chooses the bucket (codes 1 to 5), column 2 is the amount, and for code 5
            ' the text in column 1 splits the rows between enteghali_be_zian and d_zian_khales.
            ' Rows with any other code are ignored. VB's And evaluates both sides, so the column 1
            ' comparison runs for every row.
            For Each row_traz In list_data
                If row_traz.ItemArray(0) = 1 Then d_sood_vizheh_Amaliat += StoredProcedures.num(row_traz.ItemArray(2))
                If row_traz.ItemArray(0) = 2 Then d_Fo_Kol += StoredProcedures.num(row_traz.ItemArray(2))
                If row_traz.ItemArray(0) = 3 Then d_sood_farayande_Amaliat += StoredProcedures.num(row_traz.ItemArray(2))
                If row_traz.ItemArray(0) = 4 Then d_sood_Amaliat += StoredProcedures.num(row_traz.ItemArray(2))
                If row_traz.ItemArray(0) = 5 And row_traz.ItemArray(1) = "سرمایه" Then enteghali_be_zian += StoredProcedures.num(row_traz.ItemArray(2))
                If row_traz.ItemArray(0) = 5 And row_traz.ItemArray(1) <> "سرمایه" Then d_zian_khales += StoredProcedures.num(row_traz.ItemArray(2))
            Next
            d_sood_vizheh_Amaliat = StoredProcedures.num(d_sood_vizheh_Amaliat)
            d_Fo_Kol = StoredProcedures.num(d_Fo_Kol)
            ' Buckets 3, 4 and 5 are negated so that credit-side sums come out positive, while
            ' buckets 1, 2 and sarmaye keep their summed sign. For example, code 4 rows totalling
            ' -250 give d_sood_Amaliat = 250.
            d_sood_farayande_Amaliat = StoredProcedures.num(-d_sood_farayande_Amaliat)
            d_sood_Amaliat = StoredProcedures.num(-d_sood_Amaliat)
            enteghali_be_zian = StoredProcedures.num(-enteghali_be_zian)
            d_zian_khales = StoredProcedures.num(-d_zian_khales)
            sarmaye = StoredProcedures.num(sarmaye)
            ' The sum of buckets 1 and 2 is the common denominator for gauges 1, 2, 3, 6 and 8.
            ' Example: bucket 1 = 600, bucket 2 = 400 and a raw bucket 3 of -300, which becomes
            ' 300, give (600 - 300) / 1000 * 100 = 30.
            nesbat1.andazeh.Value = (d_sood_vizheh_Amaliat - d_sood_farayande_Amaliat) / (d_sood_vizheh_Amaliat + d_Fo_Kol) * 100
            nesbat1.saat.StartValue = 0
            nesbat1.saat.EndValue = 100
            Dim start1_ghermez As Integer = 5
            Dim star1_zard As Integer = 10
            Dim start1_sabz As Integer = 100


            ' The three bands are contiguous (0–5, 5–10, 10–100) and together cover the whole
            ' 0–100 scale.
            nesbat1.khat_ghermez.StartValue = New RangeValue(0, RangeValueType.Absolute)
            nesbat1.khat_ghermez.EndValue = New RangeValue(start1_ghermez, RangeValueType.Absolute)
            nesbat1.khat_zard.StartValue = New RangeValue(start1_ghermez, RangeValueType.Absolute)
            nesbat1.khat_zard.EndValue = New RangeValue(star1_zard, RangeValueType.Absolute)
            nesbat1.khat_sabz.StartValue = New RangeValue(star1_zard, RangeValueType.Absolute)
            nesbat1.khat_sabz.EndValue = New RangeValue(start1_sabz, RangeValueType.Absolute)
            ' andazeh1 and andazeh2 copy the main value, so all three indicators on a gauge point
            ' at the same number.
            nesbat1.andazeh1.Value = nesbat1.andazeh.Value
            nesbat1.andazeh2.Value = nesbat1.andazeh.Value


            nesbat2.andazeh.Value = sarmaye / (d_sood_vizheh_Amaliat + d_Fo_Kol) * 100
            nesbat2.saat.StartValue = 0
            ' The scale runs to 500 but the bands stop at 100, and khat_ghermez spans 0 to 0,
            ' which makes it empty.
            nesbat2.saat.EndValue = 500
            Dim start1_ghermez2 As Integer = 0
            Dim star1_zard2 As Integer = 10
            Dim start1_sabz2 As Integer = 100




            nesbat2.khat_ghermez.StartValue = New RangeValue(0, RangeValueType.Absolute)
            nesbat2.khat_ghermez.EndValue = New RangeValue(start1_ghermez2, RangeValueType.Absolute)
            nesbat2.khat_zard.StartValue = New RangeValue(start1_ghermez2, RangeValueType.Absolute)
            nesbat2.khat_zard.EndValue = New RangeValue(star1_zard2, RangeValueType.Absolute)
            nesbat2.khat_sabz.StartValue = New RangeValue(star1_zard2, RangeValueType.Absolute)
            nesbat2.khat_sabz.EndValue = New RangeValue(start1_sabz2, RangeValueType.Absolute)

            nesbat2.andazeh1.Value = nesbat2.andazeh.Value
            nesbat2.andazeh2.Value = nesbat2.andazeh.Value

            nesbat3.andazeh.Value = (d_sood_farayande_Amaliat + d_sood_Amaliat) / (d_sood_vizheh_Amaliat + d_Fo_Kol) * 100
            nesbat3.saat.StartValue = 0
            nesbat3.saat.EndValue = 100
            ' The bands run the other way here: khat_sabz covers low values (0–50) and
            ' khat_ghermez covers high ones (70–100).
            nesbat3.khat_ghermez.StartValue = New RangeValue(70, RangeValueType.Absolute)
            nesbat3.khat_ghermez.EndValue = New RangeValue(100, RangeValueType.Absolute)
            nesbat3.khat_zard.StartValue = New RangeValue(50, RangeValueType.Absolute)
            nesbat3.khat_zard.EndValue = New RangeValue(70, RangeValueType.Absolute)
            nesbat3.khat_sabz.StartValue = New RangeValue(0, RangeValueType.Absolute)
            nesbat3.khat_sabz.EndValue = New RangeValue(50, RangeValueType.Absolute)
            nesbat3.andazeh1.Value = nesbat3.andazeh.Value
            nesbat3.andazeh2.Value = nesbat3.andazeh.Value

            ' The denominator is sarmaye rather than the bucket 1 + 2 sum. The scale is -10 to 50,
            ' khat_zard has zero width, and khat_sabz runs past the scale's end.
            nesbat4.andazeh.Value = (d_zian_khales / sarmaye * 100)
            nesbat4.saat.StartValue = -10
            nesbat4.saat.EndValue = 50

            nesbat4.khat_ghermez.StartValue = New RangeValue(0, RangeValueType.Absolute)
            nesbat4.khat_ghermez.EndValue = New RangeValue(20, RangeValueType.Absolute)

            nesbat4.khat_zard.StartValue = New RangeValue(0, RangeValueType.Absolute)
            nesbat4.khat_zard.EndValue = New RangeValue(0, RangeValueType.Absolute)
            nesbat4.khat_sabz.StartValue = New RangeValue(20, RangeValueType.Absolute)
            nesbat4.khat_sabz.EndValue = New RangeValue(100, RangeValueType.Absolute)
            nesbat4.andazeh1.Value = nesbat4.andazeh.Value
            nesbat4.andazeh2.Value = nesbat4.andazeh.Value

            ' Not multiplied by 100, so this is a plain ratio. Example: sarmaye 500,
            ' d_sood_Amaliat 200 and enteghali_be_zian 50 give 500 / 250 = 2.
            nesbat5.andazeh.Value = sarmaye / (d_sood_Amaliat + enteghali_be_zian)
            nesbat5.saat.StartValue = 0
            nesbat5.saat.EndValue = 50
            nesbat5.andazeh1.Value = nesbat5.andazeh.Value
            nesbat5.andazeh2.Value = nesbat5.andazeh.Value

            nesbat5.khat_ghermez.StartValue = New RangeValue(0, RangeValueType.Absolute)
            nesbat5.khat_ghermez.EndValue = New RangeValue(0, RangeValueType.Absolute)

            nesbat5.khat_zard.StartValue = New RangeValue(0, RangeValueType.Absolute)
            nesbat5.khat_zard.EndValue = New RangeValue(10, RangeValueType.Absolute)
            nesbat5.khat_sabz.StartValue = New RangeValue(10, RangeValueType.Absolute)
            nesbat5.khat_sabz.EndValue = New RangeValue(100, RangeValueType.Absolute)


            nesbat6.andazeh.Value = d_zian_khales / (d_sood_vizheh_Amaliat + d_Fo_Kol) * 100
            nesbat6.saat.StartValue = 0
            nesbat6.saat.EndValue = 50
            nesbat6.andazeh1.Value = nesbat6.andazeh.Value
            nesbat6.andazeh2.Value = nesbat6.andazeh.Value

            nesbat6.khat_ghermez.StartValue = New RangeValue(0, RangeValueType.Absolute)
            nesbat6.khat_ghermez.EndValue = New RangeValue(10, RangeValueType.Absolute)
            nesbat6.khat_zard.StartValue = New RangeValue(10, RangeValueType.Absolute)
            nesbat6.khat_zard.EndValue = New RangeValue(20, RangeValueType.Absolute)
            nesbat6.khat_sabz.StartValue = New RangeValue(20, RangeValueType.Absolute)
            nesbat6.khat_sabz.EndValue = New RangeValue(100, RangeValueType.Absolute)



            ' Also a plain ratio, on a 0–10 scale. If enteghali_be_zian is 0, the result is
            ' Infinity or NaN.
            nesbat7.andazeh.Value = d_zian_khales / enteghali_be_zian
            nesbat7.saat.StartValue = 0
            nesbat7.saat.EndValue = 10
            nesbat7.andazeh1.Value = nesbat7.andazeh.Value
            nesbat7.andazeh2.Value = nesbat7.andazeh.Value

            nesbat7.khat_ghermez.StartValue = New RangeValue(0, RangeValueType.Absolute)
            nesbat7.khat_ghermez.EndValue = New RangeValue(5, RangeValueType.Absolute)

            nesbat7.khat_zard.StartValue = New RangeValue(5, RangeValueType.Absolute)
            nesbat7.khat_zard.EndValue = New RangeValue(10, RangeValueType.Absolute)
            nesbat7.khat_sabz.StartValue = New RangeValue(10, RangeValueType.Absolute)
            nesbat7.khat_sabz.EndValue = New RangeValue(100, RangeValueType.Absolute)


            nesbat8.andazeh.Value = (d_zian_khales + enteghali_be_zian) / (d_sood_vizheh_Amaliat + d_Fo_Kol) * 100
            nesbat8.saat.StartValue = 0
            nesbat8.saat.EndValue = 100
            nesbat8.andazeh1.Value = nesbat8.andazeh.Value
            nesbat8.andazeh2.Value = nesbat8.andazeh.Value
            nesbat8.khat_ghermez.StartValue = New RangeValue(0, RangeValueType.Absolute)
            nesbat8.khat_ghermez.EndValue = New RangeValue(30, RangeValueType.Absolute)
            nesbat8.khat_zard.StartValue = New RangeValue(30, RangeValueType.Absolute)
            nesbat8.khat_zard.EndValue = New RangeValue(60, RangeValueType.Absolute)
            nesbat8.khat_sabz.StartValue = New RangeValue(60, RangeValueType.Absolute)
            nesbat8.khat_sabz.EndValue = New RangeValue(100, RangeValueType.Absolute)
            ' The numbers in the titles do not follow the control names: nesbat4 shows "5",
            ' nesbat5 shows "6", nesbat6 shows "7" and nesbat7 shows "4".
            nesbat1.titr_bala.Text = "1 - سرمایه به دارائی (دارائی جاری - بدهی جاری تقسیم بر کل دارائی ها)"
            nesbat2.titr_bala.Text = "2 -گردش دارائیها (فروش تقسیم بر کل دارائی ها) "
            nesbat3.titr_bala.Text = "3 - نسبت بدهی (کل بدهی ها تقسیم بر کل دارائی ها)"
            nesbat4.titr_bala.Text = "5 - حاشیه سود (سود تقسیم بر فروش)"
            nesbat5.titr_bala.Text = "6 - گردش سرمایه گذاری (فروش تقسیم بر بدهی بلند مدت +حقوق صاحبان سهام )"
            nesbat6.titr_bala.Text = " 7 - بازده دارائی (سود خالص تقسیم بر کل دارائی ها) (ROA)"
            nesbat7.titr_bala.Text = "4 - بازده حقوق صاحبان سهام (سود خالص تقسیم بر سرمایه) (ROE)"
            nesbat8.titr_bala.Text = "8 - نسبت مالکانه (حقوق صاحبان سهام تقسیم بر کل دارائی)"

            nesbat1.titr_paein.Text = "هر چه این نسبت بالاتر باشد توان نقدینگی شرکت بهتر است"
            nesbat2.titr_paein.Text = "این نسبت هر چه بالاتر باشد بیانگر توانائی بیشتر واحد در استفاده دارائی های تحت اختیار است"
            nesbat3.titr_paein.Text = "کاهش این نسبت ریسک مالی (عدم پرداخت بدهی ها و ورشکستی ) شرکت را کاهش می دهد"
            nesbat4.titr_paein.Text = "این نسبت بیان می کند به ازای هر یک ریال فروش چند درصد سود کسب شده است "
            nesbat5.titr_paein.Text = "این نسبت بیان می کند به ازای هر یک ریال  سرمایه گذاری چقدر فروش انجام شده"
            nesbat6.titr_paein.Text = "این نسبت هر جه بالاتر باشد یعنی از دارائیهای شرکت  سود بیشتری به دست آوردیم "
            nesbat7.titr_paein.Text = "این نسبت میزان سودآوری سهامداران را نشان می دهد . میزان سود در مقابل هر یک ریال سرمایه"
            nesbat8.titr_paein.Text = "این نسبت نشان دهنده این است که بطور کلی چند درصد دارائی ها متعلق به صاحبان سهام است "

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' winn is a local variable, so this class keeps no reference to the Win_Nemoneh after the
    ''' constructor returns. Any link between the window and this control comes from the
    ''' user_control assignment.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Me.Uid = "سود و زیان"
        Dim winn As New Win_Nemoneh
        winn.user_control = Me
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' As a Preview event, this fires before child elements see the double-click, so
    ''' double-clicking inside any gauge also switches models. Only nesbat1 picks from its six
    ''' stored models; the other seven copy nesbat1's model so that all eight stay in step. Example:
    ''' when model is 6, the next double-click makes it 7, which resets it to 1.
    ''' </summary>
    Private Sub nesbatmali_PreviewMouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles Me.PreviewMouseDoubleClick
        model += 1
        If model > 6 Then
            model = 1
        End If
        If model = 1 Then nesbat1.model.Model = nesbat1.model1.Model
        If model = 2 Then nesbat1.model.Model = nesbat1.model2.Model
        If model = 3 Then nesbat1.model.Model = nesbat1.model3.Model
        If model = 4 Then nesbat1.model.Model = nesbat1.model4.Model
        If model = 5 Then nesbat1.model.Model = nesbat1.model5.Model
        If model = 6 Then nesbat1.model.Model = nesbat1.model6.Model
        nesbat2.model.Model = nesbat1.model.Model
        nesbat3.model.Model = nesbat1.model.Model
        nesbat4.model.Model = nesbat1.model.Model
        nesbat5.model.Model = nesbat1.model.Model
        nesbat6.model.Model = nesbat1.model.Model
        nesbat7.model.Model = nesbat1.model.Model
        nesbat8.model.Model = nesbat1.model.Model
    End Sub

    Private Sub image_ask_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ask.MouseDown
        Dim picbox As New Windows.Forms.PictureBox
        ' Only the primary monitor is captured; the bounds' X and Y are used as the source origin
        ' and (0,0) as the destination, so the bitmap exactly matches the screen size.
        Dim bounds As System.Drawing.Rectangle = Windows.Forms.Screen.PrimaryScreen.Bounds
        Dim screenshot As Bitmap
        screenshot = New Bitmap(bounds.Width, bounds.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim getShot As Graphics = Graphics.FromImage(screenshot)
        getShot.CopyFromScreen(bounds.X, bounds.Y, 0, 0, bounds.Size, CopyPixelOperation.SourceCopy)
        ' The Graphics object is released before the image is handed to the PictureBox, which
        ' serves only as a holder for the Save call.
        getShot.Dispose()
        picbox.Image = screenshot
        Dim dlg As New Windows.Forms.SaveFileDialog()
        dlg.Title = "Save File"
        ' The dialog opens with "*.jpg" as the file name, so the user must type a name; cancelling
        ' skips the save.
        dlg.FileName = "*.jpg"
        dlg.Filter = "Jpeg |*.jpg"
        ' The Try has only a Finally, so a failing Save still disposes the bitmap, the PictureBox
        ' and the dialog, and then the exception propagates out of the handler.
        Try
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then picbox.Image.Save(dlg.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            ' The Image is detached before the bitmap is disposed, so the PictureBox no longer
            ' refers to a disposed bitmap when it is itself disposed.
            picbox.Image = Nothing
            screenshot.Dispose()
            picbox.Dispose()
            dlg.Dispose()
        End Try

    End Sub
End Class
