' A WPF user control whose handlers turn scale rows into invoice lines, record or reverse payments
' against the current invoice, email a printed invoice image and send the unpaid balance to a card
' reader. The scale double-click reads one grid row, fills the item, quantity and price, saves the
' line with save_insert and links the scale row to the new frosh id. daryaftshod inserts daryaft
' rows through daryaft_insert, then calls sabt_daryaft, update_poz_ril and, under its conditions,
' chap_faktor, in that order. The handlers share the invoice number in shomareh, the date picker,
' the sabt and daryaft_shod checkboxes, and the module-level receipt number that
' tedad_ghabz_daryaft rotates.
Imports System.Windows.Controls
Imports System.IO.Ports
Imports System.Data
Imports MahApps_Test
Imports System.Data.SqlClient
Imports System.Management
Imports System.Data.OleDb
Imports System.Math
Imports System.Windows
Imports System.Printing
Imports System.Drawing.Printing
Imports sharik_sql.StoredProcedures
Imports TFMCheck.clsCheck
Imports DevExpress.Xpf.LayoutControl
Imports System.Windows.Input
Imports DevExpress.Xpf.Docking
Imports DevExpress.Xpf.NavBar
Imports System.Windows.Media
Imports DevExpress.Xpf.Bars


Partial Public Class frosh_restoran
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' ersal_be_poz reads this as the port argument for n_poz 2 and 4.
    ''' </summary>
    Private port_com As String
    ''' <summary>
    ''' ersal_be_poz passes this text with every card-reader send for n_poz 2, 3 and 4.
    ''' </summary>
    Private matn_payan_poz As String
    ''' <summary>
    ''' When True, the automatic print in daryaftshod sets user_noe_chap_frosh to 1 before calling
    ''' chap_faktor.
    ''' </summary>
    Private chap_fishi As Boolean
    ''' <summary>
    ''' Counts successful receipts that reuse shomareh_ghabz_daryaft. On the seventh call it resets
    ''' to 0 and clears the number, so six calls in a row share one number and the seventh fetches a
    ''' new one. daryaftshod restores it when a receipt fails before it is recorded.
    ''' </summary>
    Private tedad_ghabz_daryaft As Integer
    ''' <summary>
    ''' While True it blocks the automatic print in daryaftshod. Any pass that skips the print
    ''' clears it, so it suppresses at most one print check.
    ''' </summary>
    Dim tak_froshi As Boolean
    ''' <summary>
    ''' Selects the card-reader path in ersal_be_poz. 0 sends nothing, and 1 to 4 each use a
    ''' different sender.
    ''' </summary>
    Private n_poz As Integer

#Region "  barcode "

    ''' <summary>
    ''' A row whose id_frosh is already set only opens that invoice. Otherwise the row's code,
    ''' weight and price become the entry fields, the line is saved, and the scale row is linked to
    ''' the saved frosh row.
    ''' </summary>
    Private Sub trazo_moghayerat_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs)
        Dim fild_mablagh_daryafti As Double
        Dim fild_kod_daryafti As String
        Dim mablagh As Double
        Dim Grid As DevExpress.Xpf.Grid.GridControl
        Dim _idfrosh As Integer

        Dim fi_frosh_hakinghar As Double
        Dim tedadetarazo As Double

        ' A click on the id_frosh column ends the handler. An exception while reading the current
        ' column is ignored here, so the handler goes on.
        Try
            If CType(e.Source, ObroTo.trazo_moghayerat).grid.CurrentColumn.Name = "fild_id_frosh" Then Exit Sub
        Catch ex As Exception

        End Try
        Try
            Me.noe_barcode = 0

            ' A saved invoice (sabt checked) takes no new lines, so the handler stops before it
            ' reads the row.
            If Me.sabt.ischecked Then
                payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                Exit Sub
            End If

            If CType(e.Source, ObroTo.trazo_moghayerat).grid.CurrentColumn.Name = "fild_id_frosh" Then Exit Sub
            Grid = CType(e.Source, ObroTo.trazo_moghayerat).grid
            ' The comparison is on text. An empty id sorts below "0" and goes on to the add path,
            ' and an id such as "15" sorts above it and opens the invoice.
            If Grid.CurrentItem.Item("id_frosh").ToString > "0" Then
                ' The number and date are both set before faktor_moshakhas runs. The handler then
                ' exits without adding a line.
                shomareh_factor_frosh = tak_Data("select frosh_shomareh_factor from frosh where id=" & Grid.CurrentItem.Item("id_frosh").ToString)
                tarikh_factor_frosh = tak_Data("select tarikh_frosh from frosh where id=" & Grid.CurrentItem.Item("id_frosh").ToString)

                faktor_moshakhas()

                Exit Sub
            End If


            ' CDbl and CInt throw on empty or non-numeric cells. The outer Catch then shows the
            ' message, and no line is added.
            fild_kod_daryafti = Grid.CurrentItem.Item("code").ToString

            tedadetarazo = CDbl(Grid.CurrentItem.Item("vazn").ToString)

            fi_frosh_hakinghar = CDbl(Grid.CurrentItem.Item("ril").ToString)
            fild_mablagh_daryafti = CDbl(Grid.CurrentItem.Item("fi").ToString)
            _idfrosh = CInt(Grid.CurrentItem.Item("id").ToString)
            Me.noe_trazo = CInt(Grid.CurrentItem.Item("trazo").ToString)


            ' The match is on a substring of full_kod or barcode, with quotes doubled. Code 12
            ' therefore also matches 3120, and top(1) keeps only one of the matches.
            Me.combokala_barkod_Text = tak_Data("SELECT top(1) name FROM  dbo.kala_search() " _
            & " where  full_kod  like  N'%" & Replace(fild_kod_daryafti, "'", "''") & "%' or   " _
            & " barcode  like  N'%" & Replace(fild_kod_daryafti, "'", "''") & "%'   ")

            ' A weight above 9999999 stops the handler before tedad and fi change, although the
            ' item name has already been set.
            If tedadetarazo > 9999999 Then
                payam("تعداد را کنترل کنید", "", 1)
                Exit Sub
            End If

            Me.tedad.EditValue = tedadetarazo
            combokalatext = Me.combokala_barkod_Text

            mablagh = fi_frosh_hankar_va_sayer(Me.combokala_EditValue, Me.comboashkhas.value_combo)
            ' The difference is taken as a percentage of the scale price, and only when ril is
            ' above 0. With fi 1000 and a default of 600: 400 / 10 = 40, which is over 35, so a
            ' warning appears. The scale price is still used.
            If fi_frosh_hakinghar > 0 And ((fild_mablagh_daryafti - mablagh) / (fild_mablagh_daryafti / 100) > 35 Or (fild_mablagh_daryafti - mablagh) / (fild_mablagh_daryafti / 100) < -35) Then

                payam("مبلغ فروش ترازو با مبلغ پیش فرض بیش از 35 درصد مغایرت دارد", "", 1)

            End If
            Me.fi.EditValue = fild_mablagh_daryafti

            ' If the current invoice already has payment recorded, factorjadid runs before the
            ' line is saved.
            If Me.daryaft_shod.IsChecked Then factorjadid()

            Dim _shomar As Integer


            ' Must run after save_insert, and only when it saved. The newest frosh id for this
            ' fiscal year, date and invoice number is taken as the row just saved, and the scale
            ' row is linked to it so a second double-click opens it rather than adding it twice.
            If Me.save_insert() Then
                _shomar = tak_Data("select max(isnull(id,0)) from frosh where bayegani='" & Module_dadeha.sal_mali & "' and  tarikh_frosh ='" & Replace(Me.tarikh_persianDatePicker.text, "'", "''") & "' and frosh_shomareh_factor='" & Replace(Me.shomareh.Text, "'", "''") & "'")
                sqlExecute("update trazo set id_frosh=" & _shomar & " where  id =" & _idfrosh)
            End If


            ' The scale grid and the totals are refreshed, then the barcode box is cleared and
            ' focused for the next scan. e.Handled stays False, so the event keeps routing.
            CType(e.Source, ObroTo.trazo_moghayerat).update_grid()
            Me.update_poz_ril()

            e.Handled = False
            Me.text_barcode.Text = ""
            Me.text_barcode.Focus()
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The box is cleared, turned white and enlarged on focus, and turned pink on losing focus. The
    ''' colour shows whether scanner input will land in it.
    ''' </summary>
    Private Sub text_barcode_GotFocus(sender As Object, e As RoutedEventArgs) Handles text_barcode.GotFocus
        Me.text_barcode.Text = ""
        Dim myBrush As New SolidColorBrush
        myBrush.Color = Colors.White
        Me.text_barcode.Background = myBrush
        Me.text_barcode.FontSize = 20
    End Sub

    Private Sub text_barcode_LostFocus(sender As Object, e As RoutedEventArgs) Handles text_barcode.LostFocus
        Dim myBrush As New SolidColorBrush
        myBrush.Color = Colors.Pink
        Me.text_barcode.Background = myBrush

    End Sub

    ''' <summary>
    ''' When the record is not new, Enter sends a Tab key press and release through keybd_event
    ''' (flag 2 is key-up), which moves focus to the next field. Enter is not marked handled, and
    ''' exceptions are ignored.
    ''' </summary>
    Private Sub group_vorod_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles group_vorod.PreviewKeyDown

        Try
            If e.Key = Key.Enter Then
                If Not Me.new_record Then
                    keybd_event(&H9S, &H0S, 0L, 0L)
                    keybd_event(&H9S, &H0S, 2, 0L)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "chap fish  /image_imail"

    ''' <summary>
    ''' An email needs a selected grid row, and print type 6 is refused. The image comes from
    ''' get_strJPGFile and chap_faktor. Send_Email gets the customer value, a subject and body built
    ''' from the customer name and name_sherkat, and the image path.
    ''' </summary>
    Private Sub image_imail_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs)

        Dim _tarikh As String
        Dim _id As String

        Try
            Try
                _id = Me.grid.CurrentItem.Item("id").ToString

            Catch ex As Exception
                payam_msgbox("فاکتور مورد نظر را انتخاب کنید")

                Exit Sub
            End Try

            If user_noe_chap_frosh = 6 Then
                payam_msgbox("نوع چاپ مدل تک کالا سفارشی است ..برای ارسال ایمیل ، نوع چاپ را تغییر دهید")
                Exit Sub
            End If

            ' The archive folder and a subfolder named after the customer text sit under CurDir,
            ' so their location follows the process's current directory.
            If Not IO.Directory.Exists(CurDir() & "\بایگانی فاکتور") Then
                IO.Directory.CreateDirectory(CurDir() & "\بایگانی فاکتور")
            End If
            If Not IO.Directory.Exists(CurDir() & "\بایگانی فاکتور\" & Me.comboashkhas.Text) Then
                IO.Directory.CreateDirectory(CurDir() & "\بایگانی فاکتور\" & Me.comboashkhas.Text)
            End If
            _tarikh = Me.tarikh_persianDatePicker.text & "_" & Me.shomareh.Text & ".jpg"
            _tarikh = Replace(_tarikh, "/", "_")

            strJPGFile = get_strJPGFile()

            ' ersal_imail is True only around chap_faktor. It is reset on both success and
            ' failure, so later prints run with it False.
            ersal_imail = True

            chap_faktor()

            Send_Email(
                       Me.comboashkhas.value_combo,
                        " فاکتور خرید جناب : " & Me.comboashkhas.Text,
                        "با عرض سلام - فاکتور خرید شما  به پیوست تقدیم میگردد   با تشکر  : " & name_sherkat, strJPGFile)

            ersal_imail = False

        Catch ex As Exception
            ersal_imail = False
            payam_msgbox(ex.Message)
        End Try

    End Sub
#End Region

#Region "image_noe_chap"

    ''' <summary>
    ''' Only the caption text of wind_nemoneh_box is set.
    ''' </summary>
    Private Sub image_noe_chap_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        wind_nemoneh_box.Text = "مدل های چاپ فاکتور فروش"
    End Sub

#End Region

#Region "  save_insert   "

    ''' <summary>
    ''' Returns False and changes nothing when the invoice is saved. Otherwise it clears new_record,
    ''' runs afzodanihaye_kharid_frosh in mode 2 for the invoice number and the str_num form of the
    ''' date, refreshes the grid and returns True. For shomareh "105" the query reads "
    ''' afzodanihaye_kharid_frosh 2,105 ,'…' ". Procedure errors are ignored.
    ''' </summary>
    Public Function save_insert_afzayesh_kahesh() As Boolean
        If Me.sabt.ischecked Then Return False
        Me.new_record = False

        Dim s_queri As String
        Dim _date As String
        Dim _shomareh As String

        _shomareh = Me.shomareh.Text
        _date = str_num(Me.tarikh_persianDatePicker.text)

        Dim _shomareh_adad As Long
        ' Only ASCII digits, with an optional sign and surrounding spaces, parse under invariant
        ' culture. A non-numeric invoice number skips the procedure, yet the function still
        ' returns True.
        If Long.TryParse(_shomareh, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, _shomareh_adad) Then
            s_queri = " afzodanihaye_kharid_frosh 2," & _shomareh_adad.ToString(Globalization.CultureInfo.InvariantCulture) & " ,'" & Replace(_date, "'", "''") & "' "

            Try
                sqlExecute(s_queri)
            Catch ex As Exception
            End Try
        End If

        Me.grid_update()
        Return True

    End Function

    ''' <summary>
    ''' Same procedure call as save_insert_afzayesh_kahesh, but with no sabt check and no grid
    ''' refresh. It always returns True.
    ''' </summary>
    Public Function save_insert_afzayesh_kahesh_auto() As Boolean

        Me.new_record = False

        Dim s_queri As String
        Dim _date As String
        Dim _shomareh As String

        _shomareh = Me.shomareh.Text
        _date = str_num(Me.tarikh_persianDatePicker.text)

        Dim _shomareh_adad As Long
        If Long.TryParse(_shomareh, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, _shomareh_adad) Then
            s_queri = " afzodanihaye_kharid_frosh 2," & _shomareh_adad.ToString(Globalization.CultureInfo.InvariantCulture) & " ,'" & Replace(_date, "'", "''") & "' "

            Try
                sqlExecute(s_queri)
            Catch ex As Exception

            End Try
        End If

        Return True

    End Function

#End Region

#Region "  daryaft  "
    Private Sub button_daryaft_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_daryaft.Click
        daryaftshod()
        Me.text_barcode.Focus()

    End Sub

    Private Sub daryaftshod()
        ' The checkbox state and counter are saved before daryaft_shod is forced on. Only the
        ' Catch of the recording branch uses them, and only when nothing was recorded.
        Dim _halat_daryaft_shod As Object = Me.daryaft_shod.IsChecked
        Dim _tedad_ghabz_ghabli As Integer = tedad_ghabz_daryaft
        Dim _daryaft_sabt_shod As Boolean = False
        Me.daryaft_shod.IsChecked = True

        Dim tedad As Integer
        Dim tarikh_ghabz_daryaft As String

        ' This caption means payment is already recorded. The branch checks permission (noe_user
        ' above 2 is refused, then dasrasi_sabt_delete for the date and the current row's
        ' kod_sandoghdar) before offering a reversal.
        If Me.button_daryaft.Content = "برگشت دریافتی" Then
            If noe_user > 2 Then
                payam_msgbox("دسترسی برای شما تعریف نشده است ")
                Exit Sub
            End If

            Try
                If Not dasrasi_user.dasrasi_sabt_delete("دریافت", Me.tarikh_persianDatePicker.text, CStr(Me.grid.CurrentItem("kod_sandoghdar"))) Then
                    payam("امکان دریافت در این تاریخ برای شما تعریف نشده", "", 1)
                    Exit Sub
                End If
            Catch ex As Exception
                payam_msgbox(ex.Message)
                Exit Sub
            End Try


            ' All three lookups match daryaft rows by fiscal year, invoice date and invoice
            ' number. For invoice 105 on the picked date, they return its receipt number, receipt
            ' date and total amount.
            tedad = tak_Data("select isnull(shomareh_ghabz_daryaft,0) from daryaft where " _
                                 & " bayegani='" & sal_mali & "'" _
                                 & " and tarikh='" & Replace(Me.tarikh_persianDatePicker.text, "'", "''") & "'" _
                                 & " and shomareh_frosh ='" & Replace(Me.shomareh.Text, "'", "''") & "'")
            tarikh_ghabz_daryaft = tak_Data("select isnull(tarikh_ghabz_daryaft,'" & Replace(Me.tarikh_persianDatePicker.text, "'", "''") & "') from daryaft where " _
                                 & " bayegani='" & sal_mali & "'" _
                                 & " and tarikh='" & Replace(Me.tarikh_persianDatePicker.text, "'", "''") & "'" _
                                 & " and shomareh_frosh ='" & Replace(Me.shomareh.Text, "'", "''") & "'")
            ' These shared fields are set even when the user declines the reversal.
            shomareh_factor_daryaft = tedad
            tarikh_factor_daryaft = tarikh_ghabz_daryaft

            Dim mablagh_daryaft As Double

            mablagh_daryaft = tak_Data("select isnull(sum(ril),0) from daryaft where " _
                                 & " bayegani='" & sal_mali & "'" _
                                 & " and tarikh='" & Replace(Me.tarikh_persianDatePicker.text, "'", "''") & "'" _
                                 & " and shomareh_frosh ='" & Replace(Me.shomareh.Text, "'", "''") & "'")


            If (module_payamha.msgbox_hazf(" آیا مایلید دریافتهای مربوط به این فاکتور به شماره قبض دریافت " _
                                        & "    " & CType(tedad, String) & " به مبلغ " & format_number(mablagh_daryaft) & "  ریال برگشت شود ؟", 4, "برگشت دریافتها") = 6) Then

                Dim dt As List(Of DataRow)

                dt = databasetable("select id " _
                                    & " from daryaft where " _
                                    & " bayegani='" & sal_mali & "'" _
                                    & " and tarikh='" & Replace(Me.tarikh_persianDatePicker.text, "'", "''") & "'" _
                                    & " and shomareh_frosh ='" & Replace(Me.shomareh.Text, "'", "''") & "'").Select().ToList()

                ' update_asnad_daryaft runs in mode 3 once for each matching id, while the rows
                ' still exist. The bulk delete follows.
                For Each row As DataRow In dt
                    Dim strsql As String = "exec dbo.update_asnad_daryaft 3," & row.ItemArray(0).ToString & ",0"
                    sqlExecute(strsql)
                Next


                sqlExecute("delete from daryaft where " _
                                    & " bayegani='" & sal_mali & "'" _
                                    & " and tarikh='" & Replace(Me.tarikh_persianDatePicker.text, "'", "''") & "'" _
                                    & " and shomareh_frosh ='" & Replace(Me.shomareh.Text, "'", "''") & "'")

                ' The caption returns to the recording caption. Exit Sub is needed because,
                ' without it, the check below would match the new caption and record a fresh
                ' receipt at once.
                Me.combo_daryaft.IsEnabled = True
                Me.stac_daryaft.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"
                Me.button_daryaft.Content = "دریافت شد"
                payam_msgbox("دریافت ها ی این فاکتور برگشت داده شد")
                Me.update_poz_ril()
                Exit Sub
            End If

            ' If the reversal is declined, a second prompt can replace this control's content with
            ' daryaft_form. _Content keeps the current content, and the form opens only when
            ' dasrasi_user_form_loaded allows it.
            If module_payamha.msgbox_eslah(" آیا مایلید به بخش دریافتها جهت بازدید قبض دریافتی شماره      " & CType(tedad, String) & " مراجعه شود ؟ ", 4, "بخش دریافتها") = 6 Then

                _Content = Me.Content

                Dim formi As New daryaft_form
                If dasrasi_user.dasrasi_user_form_loaded(formi.Uid) = False Then Exit Sub
                AddHandler formi.image_exit.MouseDown, AddressOf exit_form
                Me.Content = formi

            End If

        End If

        ' This branch records a new payment. A reversal caption that reaches here after the
        ' prompts were declined does not match, so nothing is recorded.
        If Me.button_daryaft.Content = "دریافت شد" Or Me.button_daryaft.Content = "پرداخت نقدی" Then
            Try
                ' A zero remaining balance leaves nothing to record.
                If Me.mandeh_pardakht_nashodeh.EditValue = 0 Then Exit Sub
                If Not dasrasi_user.dasrasi_sabt_save("دریافت ها", Me.tarikh_persianDatePicker.text) Then
                    payam("امکان دریافت در این تاریخ برای شما تعریف نشده", "", 1)
                    Exit Sub
                End If
            Catch ex As Exception
            End Try

            Try
                With Me
                    Dim _tarikh_rooz As String
                    Dim _shomareh_factor_dar As String
                    Dim _name_ashkhas As String
                    Dim _mablagh As Double

                    _tarikh_rooz = .tarikh_persianDatePicker.text
                    _shomareh_factor_dar = .shomareh.Text
                    _name_ashkhas = .comboashkhas.value_combo
                    _mablagh = .mandeh_pardakht_nashodeh.EditValue

                    tedad_ghabz_daryaft += 1

                    If tedad_ghabz_daryaft = 7 Then
                        shomareh_ghabz_daryaft = ""
                        tedad_ghabz_daryaft = 0
                    End If

                    Try
                        ' A blank receipt number, or one whose ToString throws, is replaced by the
                        ' fiscal year's largest receipt number plus 1. If the largest is 41, the
                        ' next is 42.
                        If shomareh_ghabz_daryaft.ToString = "" Then
                            shomareh_ghabz_daryaft = tak_Data("select isnull(max(shomareh_ghabz_daryaft),0)+1 from daryaft where bayegani='" & sal_mali & "'")
                        End If
                    Catch ex As Exception
                        shomareh_ghabz_daryaft = tak_Data("select isnull(max(shomareh_ghabz_daryaft),0)+1 from daryaft where bayegani='" & sal_mali & "'")
                    End Try

                    Dim _tarikh_daryaft As String
                    _tarikh_daryaft = _tarikh_rooz

                    ' When the invoice date differs from tarikh_roz, the user is asked for the
                    ' receipt date, defaulting to the invoice date. A date that fails ok_tarikh
                    ' ends the call without recording.
                    If _tarikh_daryaft <> tarikh_roz Then
                        _tarikh_daryaft = inputbox_payam("تاریخ دریافت را مشخص کنید", "تاریخ دریافت", _tarikh_rooz)
                    End If

                    If Not ok_tarikh(_tarikh_daryaft) Then
                        payam_msgbox("تاریخ صحیح نمی باشد")
                        Exit Sub
                    End If
                    shomareh_factor_daryaft = shomareh_ghabz_daryaft

                    Dim _noe_doreh_daryaft As Integer
                    Dim _shomareh_doreh As String
                    Dim _shomareh_mashin As Integer
                    Dim _setr_kol As String
                    Dim _sandogh As String
                    Dim _bank As String
                    Dim _name_bank As String
                    Dim _shomareh_sanad As String
                    Dim _shabake As String
                    Dim _kod As String
                    Dim _mablagh_kol As Double
                    Dim _tozihat As String

                    ' Every field is reset, so the ones a branch leaves alone reach daryaft_insert
                    ' as empty or 0.
                    _mablagh_kol = 0
                    _noe_doreh_daryaft = 0
                    _shomareh_doreh = ""
                    _shomareh_mashin = 0
                    _setr_kol = ""
                    _sandogh = ""
                    _bank = ""
                    _shabake = ""
                    _kod = ""
                    _name_bank = ""
                    _tozihat = ""

                    ' A value_combo of 0 records cash, with the user id as _kod. A value above 0
                    ' records a bank deposit, with the bank code as _kod. A negative value inserts
                    ' nothing but still reaches sabt_daryaft. A non-numeric value throws, and the
                    ' outer Catch ends the receipt with a message.
                    If CDbl(.combo_daryaft.value_combo) = 0 Then
                        _noe_doreh_daryaft = 1
                        _shomareh_doreh = _tarikh_rooz
                        ' CInt throws on a non-numeric invoice number. The outer Catch then rolls
                        ' back the checkbox and counter.
                        _shomareh_mashin = CInt(_shomareh_factor_dar)
                        _setr_kol = "* دریافت وجه نقد بابت فاکتور فروش " & _shomareh_factor_dar & " تاریخ " & _tarikh_rooz & " توسط " & name_user
                        _sandogh = ""
                        _bank = ""
                        _shabake = _tarikh_rooz
                        _kod = Convert.ToString(id_user)
                        Try
                            _name_bank = Microsoft.VisualBasic.Left(_name_bank, 30)
                            Dim ok As Boolean = daryaft_insert(shomareh_ghabz_daryaft, _tarikh_daryaft, _name_ashkhas, _noe_doreh_daryaft, _shomareh_doreh, _shomareh_mashin, _setr_kol, "0", _mablagh, _mablagh_kol, _sandogh, _bank, _shabake, _name_bank, _kod, "", "0")
                            If Not ok Then Throw New Exception("دریافت ثبت نشد")
                        Catch ex As Exception
                            Throw
                        End Try
                        _mablagh_kol = 0
                    End If
                    If CDbl(.combo_daryaft.value_combo) > 0 Then
                        _noe_doreh_daryaft = 2
                        _shomareh_doreh = _tarikh_rooz
                        _shomareh_mashin = CInt(_shomareh_factor_dar)
                        _name_ashkhas = _name_ashkhas
                        _setr_kol = "* واریز وجه فاکتور فروش " & _shomareh_factor_dar & " به بانک " & .combo_daryaft.Text
                        _name_bank = .combo_daryaft.Text
                        _sandogh = ""
                        _bank = ""

                        _shabake = _tarikh_rooz
                        _kod = .combo_daryaft.value_combo

                        Try
                            ' Left keeps at most 30 characters, so a 40-character bank name is
                            ' stored as its first 30.
                            _name_bank = Microsoft.VisualBasic.Left(_name_bank, 30)
                            Dim ok As Boolean = daryaft_insert(shomareh_ghabz_daryaft, _tarikh_daryaft, _name_ashkhas, _noe_doreh_daryaft, _shomareh_doreh, _shomareh_mashin, _setr_kol, "0", _mablagh, _mablagh_kol, _sandogh, _bank, _shabake, _name_bank, _kod, "", "0")
                            If Not ok Then Throw New Exception("دریافت ثبت نشد")
                        Catch ex As Exception
                            Throw
                        End Try
                        _mablagh_kol = 0
                    End If

                    ' A failed daryaft_insert throws to the outer Catch, so this runs only after the
                    ' receipt is saved (or, for a negative value, with nothing inserted).
                    Me.sabt_daryaft(_tarikh_daryaft)
                    ' Marks the receipt as recorded, so a later exception does not roll back the
                    ' checkbox or counter.
                    _daryaft_sabt_shod = True

                    Me.update_poz_ril()

                    ' Printing is automatic only when chap_auto is set, the balance is now 0, no
                    ' receipt has been printed and tak_froshi is off. If chap_fishi is on and
                    ' noe_faaliat is 5, the later assignment wins and the print type is 31.
                    If Module_dadeha.chap_auto And Me.mandeh_pardakht_nashodeh.EditValue = 0 And Not print_fish_shodeh And Not tak_froshi Then

                        If chap_fishi = True Then

                            user_noe_chap_frosh = 1
                        End If
                        If noe_faaliat = 5 Then
                            user_noe_chap_frosh = 31
                        End If

                        chap_faktor()
                        Exit Sub
                    Else
                        tak_froshi = False
                    End If

                End With
            Catch ex As Exception
                ' The state is rolled back only when daryaft_insert or an earlier step failed. A
                ' failure after recording keeps the new state.
                If Not _daryaft_sabt_shod Then
                    Me.daryaft_shod.IsChecked = _halat_daryaft_shod
                    tedad_ghabz_daryaft = _tedad_ghabz_ghabli
                End If
                payam_msgbox(ex.Message)
            End Try


        End If
    End Sub

    ''' <summary>
    ''' Every daryaft row with this receipt date and number gets sabt 'False'. The invoice's sabt
    ''' checkbox is then set, which blocks further scale lines. The confirmation shows only when
    ''' chap_auto is off, and exceptions are ignored.
    ''' </summary>
    Private Sub sabt_daryaft(_tarikh As Object)
        Dim _shomareh As String = Me.shomareh.Text

        Try
            Dim s_queri As String = "update  daryaft  set sabt ='False' where  tarikh_ghabz_daryaft ='" & Replace(CStr(_tarikh), "'", "''") & "' and   shomareh_ghabz_daryaft = " & shomareh_ghabz_daryaft
            sqlExecute(s_queri)
            update_daryaft_ok = False
            Me.sabt.ischecked = True
            If Not Module_dadeha.chap_auto Then
                payam("دریافت طی قبض شماره " & shomareh_ghabz_daryaft & "در تاریخ  " & _tarikh & "  ثبت شد", "", 0)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "  ersal be poz  "

    ''' <summary>
    ''' An empty grid or n_poz 0 returns True without sending anything. Only paths 2 and 3 return
    ''' the sender's result, so they are the only ones that can return False. Paths 1 and 4 and any
    ''' other value return True.
    ''' </summary>
    Public Function ersal_be_poz() As Boolean
        If grid.VisibleRowCount = 0 Then Return True

        If n_poz = 0 Then Return True
        Dim natije As Boolean = False

        If n_poz = 1 Then

            ' Constructing poz_melat_send with the balance text and fixed arguments is the whole
            ' send for path 1, and the result is always True.
            Dim poz_melat_test As New poz_melat_send(mandeh_pardakht_nashodeh.Text, "", "1024", "127.0.0.1", "", "", "180000")
            Return True

        ElseIf n_poz = 2 Then

            payam("مبلغ  ( " & Module1.format_ril(CDbl(mandeh_pardakht_nashodeh.Text)) & " ) ریال به کارت خوان ارسال شد", "", 0)
            ' DoEvents lets pending window messages run, so the message appears before the send
            ' call blocks.
            System.Windows.Forms.Application.DoEvents()

            natije = poz_melat_service_tcpip.send_poz_melat_com(Me.mandeh_pardakht_nashodeh.EditValue, Me.shomareh.Text, matn_payan_poz, port_com)

            Return natije
        ElseIf n_poz = 3 Then

            payam("مبلغ  ( " & Module1.format_ril(CDbl(mandeh_pardakht_nashodeh.Text)) & " ) ریال به کارت خوان ارسال شد", "", 0)
            System.Windows.Forms.Application.DoEvents()

            natije = poz_melat_service_tcpip.send_poz_melat_tcpip(Me.mandeh_pardakht_nashodeh.EditValue, Me.shomareh.Text, matn_payan_poz)

            Return natije

        ElseIf n_poz = 4 Then
            Try
                Dim ghesmat As String = "ف ش " & Me.shomareh.Text & " / " & Me.comboashkhas.Text
                ' The description sent with the amount combines a fixed prefix, the invoice number
                ' and the customer text. Any exception here is ignored.
                pc_poz_model.parsian_poz(mandeh_pardakht_nashodeh.Text, port_com, matn_payan_poz, ghesmat)
                payam("", Module1.format_ril(CDbl(mandeh_pardakht_nashodeh.Text)) & " به کارت خوان مجددا ارسال شد", 0)

            Catch ex As Exception

            End Try

        End If

        Return True

    End Function

#End Region

End Class
