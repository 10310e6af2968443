' Dialog that records a stock correction for one item in one warehouse, either as an
' opening-balance purchase or as an addition or deduction document for today. The caller sets
' kodkala and then kodanbar; a non-empty warehouse code opens the window modally, and on load it
' fetches the item's name, current stock and latest purchase unit price. The stock and quantity
' editors stay in step as quantity = new stock − current stock, guarded by the cheng flag. An
' on-screen keypad types into whichever editor last took focus. Posting happens when the window
' unloads, choosing sanad_avaldoreh, sanad_ezafat or sanad_kosorat from the checkboxes and the
' sign of the quantity, then raising okEvent.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Editors
Public Class avaldoreh_ezafat_kosorat
    Private _kodkala As String
    ''' <summary>
    ''' Only stores the code; it must be set before kodanbar, because setting kodanbar opens the
    ''' dialog and the Loaded handler reads both values.
    ''' </summary>
    Public Property kodkala As String
        Get
            Return _kodkala
        End Get
        Set(value As String)
            _kodkala = value
            If _kodkala = "" Then
                Return
            End If
        End Set
    End Property
    Private _kodanbar As String
    Public Property kodanbar As String
        Get
            Return _kodanbar
        End Get
        Set(value As String)
            _kodanbar = value
            If _kodanbar = "" Then
                Return
            Else
                ' Opens the window modally, so a non-empty warehouse code is what starts the whole
                ' edit; an empty one is just stored.
                ShowDialog()
            End If
        End Set
    End Property
    Private Sub ghimat_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
        ' Users whose noe_user level is above 1 are refused and the window is closed at once.
        If noe_user > 1 Then
            payam_msgbox("دسترسی برای شما تعریف نشده است ")
            Me.Close()
        End If

        ' Restores the document type last saved by chek_aval_Click: 1 checks opening balance, 2
        ' checks additions/deductions; any other value leaves both unchecked, which the Unloaded
        ' check rejects.
        Dim ch = read_Write_IniFile("kharid", "aval_ezafat", "0", False)

        If ch = "1" Then chek_aval.IsChecked = True
        If ch = "2" Then chek_ezafat.IsChecked = True

        ' The changing event of tedad feeds the stock editor, and the focus and changing events
        ' tell the keypad which inner editor to type into.
        AddHandler tedad.text_asli.EditValueChanging, AddressOf tedad_EditValueChanging
        AddHandler tedad.text_asli.GotFocus, AddressOf tedad_GotFocus
        AddHandler tedad_farei.text_asli.EditValueChanging, AddressOf tedad_farei_GotFocus

        label_name.Content = tak_Data(" select name from kala  where full_kod=N'" & Replace(kodkala, "'", "''") & "'")
        ' Current stock of the item in this warehouse for the fiscal year; it is the base for
        ' converting between a counted stock and a quantity difference.
        mojodi_asli = num(tak_Data(" select dbo.mojodi_kala('" & Replace(kodkala, "'", "''") & "','" & Replace(kodanbar, "'", "''") & "','" & sal_mali & "')").ToString)
        ' The suggested unit price is total value divided by quantity of the newest purchase row
        ' in the fiscal year; nullif turns a zero quantity into null, so the result falls back to
        ' 0 instead of failing.
        ril.EditValue = tak_Data("select top 1 convert(money,isnull(arzesh_kol /nullif(tedad,0),0)) from kharid where bayegani ='" & sal_mali & "' and  kod_kala= '" & Replace(kodkala, "'", "''") & "' order by tarikh DESC ")

        tedad.kod_kala = kodkala
        If vahed_andazeh_giri_dovom = True Then tedad_farei.kod_kala = tedad.kod_kala
        ' cheng is raised so the programmatic stock assignment does not recompute tedad, and it is
        ' cleared afterwards in case no change event fired because the value was unchanged.
        cheng = True
        mojodi.EditValue = mojodi_asli
        mojodi.Focus()
        mojodi.SelectAll()
        cheng = False
    End Sub

    Private Sub ghimat_Unloaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Unloaded
        ' Every way of closing the window ends here, so this is where posting happens. The two
        ' validation exits below return without raising okEvent; all other paths raise it, even
        ' when an exception is swallowed.
        Try
            If ril.EditValue.ToString < "0" Then payam_msgbox("قیمت واحد  مشخص نمی باشد") : Exit Sub
            If chek_ezafat.IsChecked = chek_aval.IsChecked Then payam_msgbox("نوع سند انتخاب نشده است") : Exit Sub
            If chek_aval.IsChecked = True Then noe_aval = True Else noe_aval = False

            ' An opening balance accepts only a positive quantity with a positive price.
            If noe_aval And tedad.EditValue > 0 And ril.EditValue > 0 Then
                sanad_avaldoreh()
                Call ok_Event()
                Exit Sub
            End If

            If Not noe_aval And Not tedad.EditValue = 0 And ril.EditValue > 0 Then

                ' A negative difference becomes a deduction. Example: current stock 10, counted 7
                ' gives tedad -3; both quantities are flipped to positive so sanad_kosorat records
                ' a deduction of 3.
                If tedad.EditValue < 0 Then
                    tedad.EditValue = -tedad.EditValue
                    tedad_farei.EditValue = -tedad_farei.EditValue
                    sanad_kosorat()
                    Call ok_Event()
                    Exit Sub
                ElseIf tedad.EditValue > 0 Then
                    sanad_ezafat()
                End If
            End If
        Catch ex As Exception

        End Try

        Call ok_Event()

    End Sub
    ''' <summary>
    ''' True when the opening-balance checkbox is selected; set in the Unloaded handler just before
    ''' the document is chosen.
    ''' </summary>
    Dim noe_aval As Boolean = True

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Raised when the dialog finishes, whether or not anything was posted.
    ''' </summary>
    Public Event okEvent()
    Public Sub ok_Event()
        RaiseEvent okEvent()
    End Sub
    ''' <summary>
    ''' Stock before editing, loaded once in the Loaded handler.
    ''' </summary>
    Dim mojodi_asli As Double
    Private Sub butt_aval_Click(sender As Object, e As Windows.RoutedEventArgs) Handles butt_aval.Click
        ' Closing triggers the Unloaded handler, which performs the actual posting.
        If tedad.EditValue < 0 And chek_aval.IsChecked = True Then payam_msgbox("کسر کالا در اول دوره امکان ندارد . کسورات و اضافات را انتخاب کنید") : Exit Sub
        Call ok_Event()
        Me.Close()
    End Sub
    Dim KeyboardId As String
    ''' <summary>
    ''' Keys from the on-screen keypad go to the editor named by KeyboardId: the tedad and
    ''' tedad_farei ids map to their inner text boxes, and any other id is looked up by name. C
    ''' clears the box, and selected text is replaced rather than appended to.
    ''' </summary>
    Private Sub customToolTip_UserKeyPressed(sender As Object, e As mashin_h.KeyboardEventArgs) Handles customToolTip.UserKeyPressed

        If KeyboardId = "" Then Exit Sub

        Dim targetBox As TextEdit
        If KeyboardId = "tedad" Then
            targetBox = tedad.text_asli
        ElseIf KeyboardId = "tedad_farei" Then
            targetBox = tedad_farei.text_asli
        Else
            targetBox = Me.FindName(KeyboardId)
        End If

        If e.KeyboardKeyPressed = "C" Then targetBox.Text = "" : Exit Sub
        If targetBox.SelectionLength > 0 Then targetBox.Text = ""
        targetBox.Text += e.KeyboardKeyPressed

    End Sub
    ''' <summary>
    ''' Virtual-key code of Tab, sent by the Enter handler to move focus.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' True while the confirm button has focus, so that Enter there is not turned into Tab.
    ''' </summary>
    Private butaval As Boolean
    Private Sub GetTextboxIdOnFocus_GotFocus(sender As Object, e As RoutedEventArgs) Handles ril.GotFocus, mojodi.GotFocus
        KeyboardId = TryCast(sender, TextEdit).Name

        butaval = False
    End Sub
    Private Sub tedad_GotFocus(sender As Object, e As RoutedEventArgs)
        KeyboardId = "tedad"
        butaval = False
    End Sub


    Private Sub tedad_farei_GotFocus(sender As Object, e As RoutedEventArgs)
        KeyboardId = "tedad_farei"

        butaval = False

    End Sub

    ''' <summary>
    ''' Enter inside the quantity group becomes a synthetic Tab press and release (flag 2 marks
    ''' key-up), so focus moves to the next editor. AcceptsTab is cleared so the stock editor passes
    ''' Tab on instead of keeping it.
    ''' </summary>
    Private Sub group_fi_tedad_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles group_fi_tedad.PreviewKeyDown
        If e.Key = Key.Enter Then
            If butaval = True Then Exit Sub
            mojodi.AcceptsTab = False
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub


    ''' <summary>
    ''' Moving the mouse over the group keeps the quantity and price text selected, so the next
    ''' typed or keypad input replaces it.
    ''' </summary>
    Private Sub popup_eslah_PreviewMouseMove(sender As Object, e As MouseEventArgs) Handles group_fi_tedad.PreviewMouseMove
        tedad.text_asli.SelectionStart = 0
        tedad.text_asli.SelectionLength = tedad.text_asli.Text.Length + 3
        ril.SelectionStart = 0
        ril.SelectionLength = ril.Text.Length + 3
    End Sub


    ''' <summary>
    ''' Re-entrancy guard shared by the stock and quantity handlers: the side making a programmatic
    ''' change sets it, and the handler fired by that change clears it and exits instead of writing
    ''' back.
    ''' </summary>
    Dim cheng As Boolean
    Private Sub mojodi_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles mojodi.EditValueChanged
        If cheng = True Then
            cheng = False
            Exit Sub
        End If
        Try
            cheng = True
            ' Example: current stock 10 and the user enters 14, so tedad becomes 4; a failed
            ' conversion is ignored.
            tedad.EditValue = mojodi.EditValue - mojodi_asli
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tedad_EditValueChanging(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs)
        If cheng = True Then
            cheng = False
            Exit Sub
        End If
        Try
            cheng = True
            ' Uses the incoming value because EditValue is not updated yet while changing; a
            ' quantity of -3 with stock 10 shows 7.
            mojodi.EditValue = num(Convert.ToString(e.NewValue)) + mojodi_asli
        Catch ex As Exception

        End Try
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        ' Zero price and quantity make every posting condition in the Unloaded handler fail, so
        ' leaving this way records nothing.
        ril.EditValue = 0
        tedad.EditValue = 0
        Call ok_Event()
        Me.Close()
    End Sub
    Private Sub chek_aval_Checked(sender As Object, e As Windows.RoutedEventArgs) Handles chek_aval.Checked, chek_ezafat.Checked
        ' The button caption shows where the entry will be posted.
        If chek_aval.IsChecked = True Then
            butt_aval.Content = "منظور به اول دوره"
        Else
            butt_aval.Content = "منظور به اضافات و کسورات"
        End If
    End Sub
    ''' <summary>
    ''' Posts the quantity as an opening-balance purchase dated shoroe_sal through buoght_insert,
    ''' with kod_factor_yar 6 and mojodi_aval_doreh True. Returns False with a message when
    ''' permission is missing, the insert reports failure, or the insert throws.
    ''' </summary>
    Public Function sanad_avaldoreh() As Boolean
        If dasrasi_user.dasrasi_sabt_save("خرید", tarikh_roz) = False Then payam_msgbox("این امکان برای شما تعریف نشده") : Return False

        Dim dastresi As Integer = 3
        Dim id_user_sabt As String = Convert.ToString(id_user)
        Dim id_user_eslah As String = ""
        Dim id_user_hazf As String = ""
        Dim id_user_tayid As String = ""
        Dim tarikh_tayid As String = ""
        Dim tartib As Integer = dastresi
        Dim kod_factor_yar As Integer = 6
        ' CInt throws on a non-numeric warehouse code; that happens outside the Try below and
        ' reaches the Unloaded handler, which swallows it.
        Dim kod_anbar As Integer = CInt(kodanbar)
        Dim kod_kala As String = kodkala
        Dim kod_detail As String = ""
        Dim factor_yar_kod_kol As String = ""
        Dim bayegani As String = "1"
        Dim tarikh As String = shoroe_sal
        Dim kam As Boolean = False
        If dastresi > 1 Then kam = True
        Dim kod_user As String = "999"
        Dim arzesh_nakhales As Double = 0
        Dim mablagh_factor As Double
        Dim takhfif As Double
        Dim arzesh_kol As Double
        Dim tedad_farei As Double
        Dim tedad_hajmi As Double
        Dim tedad_vazni As Double
        Dim arzesh_afzoodeh As String
        Dim gheymat_vahed As Double
        If True Then
            mablagh_factor = tedad.EditValue
            takhfif = 0
            arzesh_kol = 0
            tedad_farei = Me.tedad_farei.EditValue
            tedad_hajmi = 0
            tedad_vazni = 0
        End If
        arzesh_afzoodeh = 0
        ' Despite its name, gheymat_vahed carries the rounded quantity × unit price, e.g. 5 × 1200
        ' = 6000, which is the row total.
        gheymat_vahed = round_adad(tedad.EditValue * ril.EditValue)
        Dim arzesh As String = "0"
        Dim tarkibi As Integer = 0
        Dim mojodi_aval_doreh As Boolean = True
        Try
            Dim ok = buoght_insert(tartib, tarikh, bayegani, kod_factor_yar, kod_user, "", id_user, 0, "01", kod_detail, mojodi_aval_doreh, 0, id_user_eslah, id_user_tayid, id_user_hazf, "", tarikh_tayid, kod_anbar, kod_kala, factor_yar_kod_kol,
            takhfif, mablagh_factor, arzesh_nakhales, arzesh_kol, tedad_farei, tedad_hajmi, tedad_vazni, gheymat_vahed, arzesh_afzoodeh, arzesh, tarkibi, kam, "0")
            If ok = False Then payam_msgbox("ثبت اول دوره انجام نشد") : Return False
        Catch ex As Exception
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است") : Return False
        End Try
        Return True
    End Function
    Public Function sanad_ezafat() As Boolean


        If dasrasi_user.dasrasi_sabt_save("خرید", tarikh_roz_sal) = False Then payam_msgbox("این امکان  برای شما تعریف نشده") : Return False

        Dim dastresi As Integer = 3
        Dim id_user_sabt As String = Convert.ToString(id_user)
        Dim id_user_eslah As String = Convert.ToString(id_user)
        Dim id_user_hazf As String = Convert.ToString(id_user)
        Dim id_user_tayid As String = Convert.ToString(id_user)
        Dim tarikh_tayid As String = ""
        Dim tartib As Integer = dastresi
        Dim kod_factor_yar As Integer = 3
        Dim kod_anbar As Integer = CInt(kodanbar)
        Dim kod_kala As String = kodkala
        Dim kod_detail As String = ""
        ' Additions on the same day share one document: the number of today's production-type
        ' purchase is reused if one exists, otherwise the year's highest such number plus 1, or 1
        ' when there is none.
        Dim factor_yar_kod_kol As String = " select shomareh_factor from  kharid  where bayegani ='" & sal_mali & "'  and   mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)   and tarikh ='" & tarikh_roz_sal() & "'"
        factor_yar_kod_kol = tak_Data(factor_yar_kod_kol)
        If factor_yar_kod_kol = "" Then factor_yar_kod_kol = Convert.ToInt32(tak_Data(" select isnull(( select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "'  and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)  order by shomareh_factor desc ),0) ")) + 1
        Dim bayegani As String = tarikh_roz_sal()
        Dim kam As Boolean = False
        If dastresi > 1 Then kam = True
        Dim kod_user As String = ""
        Dim arzesh_nakhales As Double = 0
        Dim mablagh_factor As Double = tedad.EditValue
        Dim takhfif As Double = 0
        Dim arzesh_kol As Double = 0
        If arzesh_nakhales = 0 Then arzesh_kol = takhfif
        Dim tedad_farei As Double = Me.tedad_farei.EditValue
        Dim tedad_hajmi As Double = 0
        Dim tedad_vazni As Double = 0
        Dim arzesh_afzoodeh As String = 0
        Dim gheymat_vahed As Double = round_adad(tedad.EditValue * ril.EditValue)
        Dim arzesh As String = "0"
        Dim tarkibi As Integer = 0
        Dim mojodi_aval_doreh As Boolean = False

        ' kod_user and kod_factor_yar are overwritten here, so the earlier value 3 for
        ' kod_factor_yar never reaches tolid_insert.
        kod_user = "3"

        kod_factor_yar = 60

        Dim ok As Boolean
        Try
            ok = tolid_insert(tartib, bayegani, factor_yar_kod_kol, kod_factor_yar, kod_user, "", id_user, 0, "01", kod_detail, mojodi_aval_doreh, 0, id_user_eslah, id_user_tayid, id_user_hazf, "", tarikh_tayid, kod_anbar, kod_kala, "", takhfif, mablagh_factor, arzesh_nakhales,
          arzesh_kol, tedad_farei, tedad_hajmi, tedad_vazni, gheymat_vahed, arzesh_afzoodeh, arzesh, tarkibi, kam)
        Catch ex As Exception
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است") : Return False
        End Try
        If ok Then
            Return True
        Else
            payam_msgbox("ثبت اضافات انجام نشد") : Return False
        End If
    End Function

    ''' <summary>
    ''' Posts the positive quantity as a consumption document with kod_factor_yar 25 and type 7
    ''' through mavad_masrafi_insert, which takes every argument as text.
    ''' </summary>
    Public Function sanad_kosorat() As Boolean


        If dasrasi_user.dasrasi_sabt_save("خرید", tarikh_roz_sal) = False Then payam_msgbox("این امکان  برای شما تعریف نشده") : Return False
        Try
            Dim noe As Integer = 7
            Dim shomare_sanad As String = 7
            Dim id_user_sabt As String = Convert.ToString(id_user)
            Dim id_user_eslah As String = Convert.ToString(id_user)
            Dim id_user_hazf As String = Convert.ToString(id_user)
            Dim id_user_tayid As String = Convert.ToString(id_user)
            Dim tarikh_tayid As String = ""
            Dim kod_factor_yar As Integer = 25
            Dim kod_anbar As Integer = CInt(kodanbar)
            Dim kod_kala As String = kodkala
            Dim kod_detail As String = ""
            Dim sharh As String = "کسورات کالا"
            Dim shomareh_factor As String = tak_Data(" select frosh_shomareh_factor from  frosh  where bayegani ='" & sal_mali & "'  and  noe_frosh=7  and tarikh_frosh ='" & tarikh_roz_sal() & "'")
            ' Same numbering rule as additions, against frosh rows with noe_frosh 7: today's
            ' number if one exists, otherwise the year's maximum plus 1.
            If shomareh_factor = "" Then shomareh_factor = Convert.ToInt32(tak_Data(" select isnull(( select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  noe_frosh=7   order by frosh_shomareh_factor desc ),0) ")) + 1
            Dim tarikh As String = tarikh_roz_sal()
            Dim kam As Boolean = False
            If noe > 1 Then kam = True
            Dim kod_user As String = ""
            Dim arzesh_nakhales As Double = 0
            Dim mablagh_factor As Double = tedad.EditValue
            Dim takhfif As Double = 0
            Dim tedad_yar As Double = 0
            Dim tedad_farei As Double = Me.tedad_farei.EditValue
            Dim tedad_hajmi As Double = 0
            ' As in the other documents, this holds the rounded quantity × unit price.
            Dim gheymat_vahed As Double = round_adad(tedad.EditValue * ril.EditValue)
            Dim arzesh_afzoodeh As String = 0
            Dim arzesh As String = "0"
            Dim tarkibi As Integer = 0
            Dim ok As Boolean
            Try
                ok = mavad_masrafi_insert(shomare_sanad, tarikh, kod_factor_yar.ToString(), shomareh_factor, "", "0", "0", id_user_eslah, id_user_tayid, id_user_hazf, "", tarikh_tayid, kod_anbar.ToString(), kod_kala, sharh,
                         takhfif.ToString(), mablagh_factor.ToString(), arzesh_nakhales.ToString(), tedad_yar.ToString(), tedad_farei.ToString(), tedad_hajmi.ToString(), "0", gheymat_vahed.ToString(), "0", kam.ToString(), "0", "25")
            Catch ex As Exception
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است") : Return False
            End Try

            If ok Then

                ' The automatic accounting entries of types 2 and 88 of today's consumption invoice
                ' are deleted only after a successful insert.
                takdata_execute_table.sqlExecute("delete hesab_asnad_auto where bayegani='" & sal_mali & "' and  tarikh_factor ='" & tarikh_roz_sal() & "'  and shomareh_factor=" & num(shomareh_factor) & "  and (noe IN (2, 88)) ")
                Return True
            End If
            payam_msgbox("ثبت کسورات انجام نشد") : Return False
        Catch ex As Exception
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است") : Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Saves the choice under kharid/aval_ezafat so the next load preselects the same document
    ''' type.
    ''' </summary>
    Private Sub chek_aval_Click(sender As Object, e As RoutedEventArgs) Handles chek_aval.Click, chek_ezafat.Click
        If chek_aval.IsChecked = True Then read_Write_IniFile("kharid", "aval_ezafat", "1", True)
        If chek_ezafat.IsChecked = True Then read_Write_IniFile("kharid", "aval_ezafat", "2", True)
    End Sub
    ''' <summary>
    ''' Marks the confirm button as focused so the group's Enter handler leaves Enter alone.
    ''' </summary>
    Private Sub butt_aval_GotFocus(sender As Object, e As RoutedEventArgs) Handles butt_aval.GotFocus
        butaval = True
    End Sub
End Class
