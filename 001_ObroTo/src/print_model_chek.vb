' Lets a user place, size, relabel and restyle ten text labels over a cheque image, saves each
' layout by name in the report_chek table, and prints the labels alone at their set positions. The
' constructor takes the date, _dar_vajeh text and amount, fills the bank combo from tafzil, looks
' up a layout row by bank name and applies it through moshakhasat_cheh. titr_label writes the
' cheque values into the labels, on Load and again before printing. The box fields carry a layout
' between a table row and the labels in one fixed label order, for both loading and saving.
' Printing hides the background, renders the panel into myBmp, and PrintPage draws that bitmap.
Imports System.Drawing.Printing

Partial Public Class print_model_chek

    Dim start As Boolean
    ''' <summary>
    ''' Offset from the cursor's screen position to the pressed label's Left and Top. MouseDown
    ''' takes it so that MouseMove keeps the same grab point while dragging.
    ''' </summary>
    Dim Off As System.Drawing.Point
    ''' <summary>
    ''' The label pressed last. It is Nothing until a label has been pressed, and the resize, font
    ''' and text actions all act on it; until then the resize and font buttons do nothing.
    ''' </summary>
    Dim lab As System.Windows.Forms.Label

    ''' <summary>
    ''' Win32 SendMessage. Only PrintPanel calls it, sending WM_PRINT with a device context as
    ''' wParam and the EDrawingOptions flags as lParam.
    ''' </summary>
    Public Declare Auto Function SendMessage Lib "user32" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' When the constructor got a bank name, the labels are filled from the cheque values once the
    ''' form loads. The VB comparison against an empty string is true for any non-empty name.
    ''' </summary>
    Private Sub print_model_Load(sender As Object, e As EventArgs) Handles Me.Load
        start = True
        If _nam_bank > "" Then

          
              titr_label()
          

        End If
        button_print.Focus()


    End Sub

    ''' <summary>
    ''' Replaces the background with an image whose path is serverdir.server_dir() joined to the
    ''' name Open_Files_pic_chek returns. Four labels are first reset to their default captions. The
    ''' panel is resized to the bitmap so label coordinates match image pixels. Any failure, such as
    ''' a missing file, is swallowed; the old image stays, but the caption reset above has already
    ''' happened.
    ''' </summary>
    Private Sub Button_aks_Click(sender As Object, e As EventArgs) Handles Button_aks.Click
        Try

            Label_poshtiban_darad.Text = "این حساب پشتیبانی دارد"
            Label_faghed_khat_khordegi.Text = "این چک فاقد خط خوردگی است"
            Label_sayer1.Text = "سایر 1"
            Label_sayer2.Text = "سایر 2"

            name_image = serverdir.server_dir() & Open_Files_pic_chek()

            Dim bmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(name_image)
            Panel1.BackgroundImage = bmp
            Panel1.ClientSize = New System.Drawing.Size(bmp.Width, bmp.Height)
            Panel1.Height = bmp.Height
            Panel1.Width = bmp.Width

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' The four buttons nudge the last pressed label by one pixel: Button1 widens, Button2 narrows,
    ''' Button3 makes it taller and Button4 shorter.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        size_lab_Width(lab, 0)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        size_lab_Width(lab, 1)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        size_lab_Height(lab, 0)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        size_lab_Height(lab, 1)
    End Sub

    ''' <summary>
    ''' Does nothing until a label has been pressed. Mode 0 becomes a step of +1 and any other value
    ''' -1, which is added to the width; with mode 0 a 120-pixel label becomes 121.
    ''' </summary>
    Private Sub size_lab_Width(lab As System.Windows.Forms.Label, noe As Integer)
        If lab Is Nothing Then Exit Sub

        If noe = 0 Then
            noe = 1
        Else
            noe = -1
        End If
        lab.ClientSize = New System.Drawing.Size(lab.Width + noe, lab.Height)

    End Sub

    ''' <summary>
    ''' Same step rule as size_lab_Width, applied to the height only.
    ''' </summary>
    Private Sub size_lab_Height(lab As System.Windows.Forms.Label, noe As Integer)
        If lab Is Nothing Then Exit Sub

        If noe = 0 Then
            noe = 1
        Else
            noe = -1
        End If
        lab.ClientSize = New System.Drawing.Size(lab.Width, lab.Height + noe)

    End Sub

    ''' <summary>
    ''' Shared MouseDown for all ten labels; it records where inside the label the cursor grabbed
    ''' it. sender is used late-bound, so every handled control must expose Left and Top.
    ''' </summary>
    Private Sub obj1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
        Handles Label_ril_harf_toman.MouseDown, Label_ril.MouseDown, Label_ril_harf_ril.MouseDown, Label_dar_vajeh.MouseDown, Label_faghed_khat_khordegi.MouseDown, Label_poshtiban_darad.MouseDown, Label_tarikh_h.MouseDown, Label_tarikh_adad.MouseDown, Label_sayer2.MouseDown, Label_sayer1.MouseDown

        ' Example: a cursor at screen X 500 over a label at Left 120 gives Off.X 380.
        Off.X = MousePosition.X - sender.Left

        Off.Y = MousePosition.Y - sender.Top

    End Sub

    ''' <summary>
    ''' While the left button is held, moves the label so the grab point stays under the cursor.
    ''' With Off.X 380, a cursor at screen X 510 puts Left at 130, so the label moves exactly as far
    ''' as the mouse.
    ''' </summary>
    Private Sub obj1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
        Handles Label_ril_harf_toman.MouseMove, Label_ril.MouseMove, Label_ril_harf_ril.MouseMove, Label_dar_vajeh.MouseMove, Label_faghed_khat_khordegi.MouseMove, Label_poshtiban_darad.MouseMove, Label_tarikh_h.MouseMove, Label_tarikh_adad.MouseMove, Label_sayer2.MouseMove, Label_sayer1.MouseMove

        If e.Button = Windows.Forms.MouseButtons.Left Then

            sender.Left = MousePosition.X - Off.X

            sender.Top = MousePosition.Y - Off.Y

        End If

    End Sub

    ''' <summary>
    ''' Each label's own MouseDown makes it the target of the resize, font and rename actions. It
    ''' runs alongside the shared drag handler for the same event.
    ''' </summary>
    Private Sub Label_tarikh_adad_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh_adad.MouseDown
        lab = Label_tarikh_adad
    End Sub
    Private Sub Label_tarikh_h_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh_h.MouseDown
        lab = Label_tarikh_h
    End Sub
    Private Sub Label3_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_ril_harf_ril.MouseDown
        lab = Label_ril_harf_ril
    End Sub
    Private Sub Label4_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_dar_vajeh.MouseDown
        lab = Label_dar_vajeh
    End Sub
    Private Sub Label5_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_ril_harf_toman.MouseDown
        lab = Label_ril_harf_toman
    End Sub
    Private Sub Label6_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_ril.MouseDown
        lab = Label_ril
    End Sub

    Private Sub Label7_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_faghed_khat_khordegi.MouseDown
        lab = Label_faghed_khat_khordegi
    End Sub
    Private Sub Label8_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_poshtiban_darad.MouseDown
        lab = Label_poshtiban_darad
    End Sub
    Private Sub Label9_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_sayer1.MouseDown
        lab = Label_sayer1
    End Sub
    Private Sub Label10_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_sayer2.MouseDown
        lab = Label_sayer2
    End Sub

    ''' <summary>
    ''' A double click raises MouseDown first, so lab already holds the clicked label when
    ''' text_input runs.
    ''' </summary>
    Private Sub Label_tarikh_adad_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh_adad.MouseDoubleClick
        text_input(lab)

    End Sub

    Private Sub Label_tarikh_h_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh_h.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label3_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_ril_harf_ril.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label4_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_dar_vajeh.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label5_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_ril_harf_toman.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label6_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_ril.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label7_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_faghed_khat_khordegi.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label8_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_poshtiban_darad.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label9_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_sayer1.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label10_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_sayer2.MouseDoubleClick
        text_input(lab)
    End Sub

    ''' <summary>
    ''' Replaces the caption with what inputbox_payam returns, offering the current caption as the
    ''' default.
    ''' </summary>
    Private Sub text_input(lab As System.Windows.Forms.Label)


        lab.Text = inputbox_payam("تغییر تیتر ", "تیتر جدید را وارد کنید", lab.Text)
       

    End Sub

    ''' <summary>
    ''' Written into the active column of each saved layout.
    ''' </summary>
    Dim _active As Boolean
    ''' <summary>
    ''' Id of the report_chek layout row found for the combo's display text, not the combo's own
    ''' value. The save-as-default, delete and apply actions all use it.
    ''' </summary>
    Dim Combo_chek_SelectedValue As Integer

    ''' <summary>
    ''' Doubles every single quote so text can sit inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil. Nothing becomes an empty string.
    ''' </summary>
    Private Function sql_matn(ByVal matn As String) As String
        If matn Is Nothing Then Return ""
        Return matn.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Applies the chosen font to the last pressed label; cancelling the dialog leaves the font
    ''' unchanged.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button_font.Click
        If lab Is Nothing Then Exit Sub

        If FontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            lab.Font = FontDialog1.Font
        End If


    End Sub
    ''' <summary>
    ''' Finds the saved layout by the selected bank's display name among rows with noe_report_chek
    ''' 0. It applies the layout only when the id is above zero; any other result, or any error,
    ''' leaves the current layout on screen.
    ''' </summary>
    Private Sub Combo_chek_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Combo_chek.SelectedIndexChanged
        Try

            Combo_chek_SelectedValue = num(tak_Data("SELECT isnull(id,0)  FROM report_chek  where noe_report_chek=0 and name_report_chek=N'" & sql_matn(Combo_chek.Text) & "'"))
            Select Case Combo_chek_SelectedValue
                Case Is > 0
                    moshakhasat_cheh(Combo_chek_SelectedValue)
            End Select

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Staging fields for one layout. Box N maps to the Nth label in the fixed order tarikh_adad,
    ''' tarikh_h, ril_harf_ril, dar_vajeh, ril_harf_toman, ril, faghed_khat_khordegi,
    ''' poshtiban_darad, sayer1, sayer2. Each size string holds the five codes that tarkib_kod_2
    ''' writes.
    ''' </summary>
    Dim noe_report_chek As Integer
    Dim name_report_chek As String
    Dim name_image As String
    Dim image_size As String
    Dim box1_size As String
    Dim box2_size As String
    Dim box3_size As String
    Dim box4_size As String
    Dim box5_size As String
    Dim box6_size As String
    Dim box7_size As String
    Dim box8_size As String
    Dim box9_size As String
    Dim box10_size As String
    Dim box1_text As String
    Dim box2_text As String
    Dim box3_text As String
    Dim box4_text As String
    Dim box5_text As String
    Dim box6_text As String
    Dim box7_text As String
    Dim box8_text As String
    Dim box9_text As String
    Dim box10_text As String
    Dim box1_font As String
    Dim box2_font As String
    Dim box3_font As String
    Dim box4_font As String
    Dim box5_font As String
    Dim box6_font As String
    Dim box7_font As String
    Dim box8_font As String
    Dim box9_font As String
    Dim box10_font As String

    Private Sub Combo_chek_SelectedValueChanged(sender As Object, e As EventArgs) Handles Combo_chek.SelectedValueChanged
      
    End Sub

    ''' <summary>
    ''' Reads every report_chek row and copies the columns of the first row whose id matches into
    ''' the staging fields; if none matches, the fields keep their previous values. It then loads
    ''' the image and sets each label's text, size, position and font from the staged values.
    ''' </summary>
    Private Sub moshakhasat_cheh(ByVal Combo_chek_SelectedValue As Integer)
        Try
            Dim tableName As DataTable

            tableName = databasetable("select * from report_chek")
            Dim rows As List(Of DataRow) = tableName.Select().ToList()

            If rows.Count = 0 Then Exit Sub
            For Each row In rows

                ' CDbl on the id text means a non-numeric id throws, and the outer Catch silently
                ' ends the whole load.
                If CDbl(row("id").ToString) = Combo_chek_SelectedValue Then
                    noe_report_chek = (row("noe_report_chek").ToString)
                    name_report_chek = (row("name_report_chek").ToString)
                    name_image = (row("name_image").ToString)
                    image_size = (row("image_size").ToString)
                    box1_size = (row("box1_size").ToString)
                    box2_size = (row("box2_size").ToString)
                    box3_size = (row("box3_size").ToString)
                    box4_size = (row("box4_size").ToString)
                    box5_size = (row("box5_size").ToString)
                    box6_size = (row("box6_size").ToString)
                    box7_size = (row("box7_size").ToString)
                    box8_size = (row("box8_size").ToString)
                    box9_size = (row("box9_size").ToString)
                    box10_size = (row("box10_size").ToString)
                    box1_text = (row("box1_text").ToString)
                    box2_text = (row("box2_text").ToString)
                    box3_text = (row("box3_text").ToString)
                    box4_text = (row("box4_text").ToString)
                    box5_text = (row("box5_text").ToString)
                    box6_text = (row("box6_text").ToString)
                    box7_text = (row("box7_text").ToString)
                    box8_text = (row("box8_text").ToString)
                    box9_text = (row("box9_text").ToString)
                    box10_text = (row("box10_text").ToString)
                    ' Font names are trimmed so any padding stored in the column does not reach
                    ' the Font constructor.
                    box1_font = (LTrim(RTrim(row("box1_font").ToString)))
                    box2_font = (LTrim(RTrim(row("box2_font").ToString)))
                    box3_font = (LTrim(RTrim(row("box3_font").ToString)))
                    box4_font = (LTrim(RTrim(row("box4_font").ToString)))
                    box5_font = (LTrim(RTrim(row("box5_font").ToString)))
                    box6_font = (LTrim(RTrim(row("box6_font").ToString)))
                    box7_font = (LTrim(RTrim(row("box7_font").ToString)))
                    box8_font = (LTrim(RTrim(row("box8_font").ToString)))
                    box9_font = (LTrim(RTrim(row("box9_font").ToString)))
                    box10_font = (LTrim(RTrim(row("box10_font").ToString)))

                    _chang = True
                    Exit For
                End If

            Next

            

            ' The image is optional. A missing file keeps the current background, and a load error
            ' is shown but does not stop the label layout below.
            Try
                If IO.File.Exists(name_image) Then

                    Dim bmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(name_image)

                    Panel1.BackgroundImage = bmp
                    Panel1.ClientSize = New System.Drawing.Size(bmp.Width, bmp.Height)
                    Panel1.Height = bmp.Height
                    Panel1.Width = bmp.Width
                End If
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try


            Label_tarikh_adad.Text = box1_text
            Label_tarikh_h.Text = box2_text
            Label_ril_harf_ril.Text = box3_text
            Label_dar_vajeh.Text = box4_text
            Label_ril_harf_toman.Text = box5_text
            Label_ril.Text = box6_text
            Label_faghed_khat_khordegi.Text = box7_text
            Label_poshtiban_darad.Text = box8_text
            Label_sayer1.Text = box9_text
            Label_sayer2.Text = box10_text


            ' Selector 1 of tabtid_kod_be_adad gives the width, 2 the height, 3 X, 4 Y and 5 the
            ' font size. This matches the order in which tarkib_kod_2 concatenates them.
            Label_tarikh_adad.Width = (tabtid_kod_be_adad(box1_size, 1))
            Label_tarikh_h.Width = (tabtid_kod_be_adad(box2_size, 1))
            Label_ril_harf_ril.Width = (tabtid_kod_be_adad(box3_size, 1))
            Label_dar_vajeh.Width = (tabtid_kod_be_adad(box4_size, 1))
            Label_ril_harf_toman.Width = (tabtid_kod_be_adad(box5_size, 1))
            Label_ril.Width = (tabtid_kod_be_adad(box6_size, 1))
            Label_faghed_khat_khordegi.Width = (tabtid_kod_be_adad(box7_size, 1))
            Label_poshtiban_darad.Width = (tabtid_kod_be_adad(box8_size, 1))
            Label_sayer1.Width = (tabtid_kod_be_adad(box9_size, 1))
            Label_sayer2.Width = (tabtid_kod_be_adad(box10_size, 1))

            Label_tarikh_adad.Height = (tabtid_kod_be_adad(box1_size, 2))
            Label_tarikh_h.Height = (tabtid_kod_be_adad(box2_size, 2))
            Label_ril_harf_ril.Height = (tabtid_kod_be_adad(box3_size, 2))
            Label_dar_vajeh.Height = (tabtid_kod_be_adad(box4_size, 2))
            Label_ril_harf_toman.Height = (tabtid_kod_be_adad(box5_size, 2))
            Label_ril.Height = (tabtid_kod_be_adad(box6_size, 2))
            Label_faghed_khat_khordegi.Height = (tabtid_kod_be_adad(box7_size, 2))
            Label_poshtiban_darad.Height = (tabtid_kod_be_adad(box8_size, 2))
            Label_sayer1.Height = (tabtid_kod_be_adad(box9_size, 2))
            Label_sayer2.Height = (tabtid_kod_be_adad(box10_size, 2))

            Label_tarikh_adad.Size = New System.Drawing.Size(tabtid_kod_be_adad(box1_size, 1), tabtid_kod_be_adad(box1_size, 2))
            Label_tarikh_h.Size = New System.Drawing.Size(tabtid_kod_be_adad(box2_size, 1), tabtid_kod_be_adad(box2_size, 2))
            Label_ril_harf_ril.Size = New System.Drawing.Size(tabtid_kod_be_adad(box3_size, 1), tabtid_kod_be_adad(box3_size, 2))
            Label_dar_vajeh.Size = New System.Drawing.Size(tabtid_kod_be_adad(box4_size, 1), tabtid_kod_be_adad(box4_size, 2))
            Label_ril_harf_toman.Size = New System.Drawing.Size(tabtid_kod_be_adad(box5_size, 1), tabtid_kod_be_adad(box5_size, 2))
            Label_ril.Size = New System.Drawing.Size(tabtid_kod_be_adad(box6_size, 1), tabtid_kod_be_adad(box6_size, 2))
            Label_faghed_khat_khordegi.Size = New System.Drawing.Size(tabtid_kod_be_adad(box7_size, 1), tabtid_kod_be_adad(box7_size, 2))
            Label_poshtiban_darad.Size = New System.Drawing.Size(tabtid_kod_be_adad(box8_size, 1), tabtid_kod_be_adad(box8_size, 2))
            Label_sayer1.Size = New System.Drawing.Size(tabtid_kod_be_adad(box9_size, 1), tabtid_kod_be_adad(box9_size, 2))
            Label_sayer2.Size = New System.Drawing.Size(tabtid_kod_be_adad(box10_size, 1), tabtid_kod_be_adad(box10_size, 2))

            Label_tarikh_adad.Location = New System.Drawing.Point(tabtid_kod_be_adad(box1_size, 3), tabtid_kod_be_adad(box1_size, 4))
            Label_tarikh_h.Location = New System.Drawing.Point(tabtid_kod_be_adad(box2_size, 3), tabtid_kod_be_adad(box2_size, 4))
            Label_ril_harf_ril.Location = New System.Drawing.Point(tabtid_kod_be_adad(box3_size, 3), tabtid_kod_be_adad(box3_size, 4))
            Label_dar_vajeh.Location = New System.Drawing.Point(tabtid_kod_be_adad(box4_size, 3), tabtid_kod_be_adad(box4_size, 4))
            Label_ril_harf_toman.Location = New System.Drawing.Point(tabtid_kod_be_adad(box5_size, 3), tabtid_kod_be_adad(box5_size, 4))
            Label_ril.Location = New System.Drawing.Point(tabtid_kod_be_adad(box6_size, 3), tabtid_kod_be_adad(box6_size, 4))
            Label_faghed_khat_khordegi.Location = New System.Drawing.Point(tabtid_kod_be_adad(box7_size, 3), tabtid_kod_be_adad(box7_size, 4))
            Label_poshtiban_darad.Location = New System.Drawing.Point(tabtid_kod_be_adad(box8_size, 3), tabtid_kod_be_adad(box8_size, 4))
            Label_sayer1.Location = New System.Drawing.Point(tabtid_kod_be_adad(box9_size, 3), tabtid_kod_be_adad(box9_size, 4))
            Label_sayer2.Location = New System.Drawing.Point(tabtid_kod_be_adad(box10_size, 3), tabtid_kod_be_adad(box10_size, 4))


            ' The size is converted to Int32 before the Font is built. If a conversion or font
            ' creation throws, the outer Catch stops here and the later labels keep their previous
            ' font.
            Label_tarikh_adad.Font = New System.Drawing.Font(box1_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box1_size, 5)))
            Label_tarikh_h.Font = New System.Drawing.Font(box2_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box2_size, 5)))
            Label_ril_harf_ril.Font = New System.Drawing.Font(box3_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box3_size, 5)))
            Label_dar_vajeh.Font = New System.Drawing.Font(box4_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box4_size, 5)))
            Label_ril_harf_toman.Font = New System.Drawing.Font(box5_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box5_size, 5)))
            Label_ril.Font = New System.Drawing.Font(box6_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box6_size, 5)))
            Label_faghed_khat_khordegi.Font = New System.Drawing.Font(box7_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box7_size, 5)))
            Label_poshtiban_darad.Font = New System.Drawing.Font(box8_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box8_size, 5)))
            Label_sayer1.Font = New System.Drawing.Font(box9_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box9_size, 5)))
            Label_sayer2.Font = New System.Drawing.Font(box10_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box10_size, 5)))

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Copies each label's geometry, caption and font family into the staging fields, then replaces
    ''' the saved layout of that name with a new row. Because ok_no starts True, the user must
    ''' confirm (6 is the reply taken as yes) and then name the layout, with the combo text as the
    ''' default.
    ''' </summary>
    Private Sub Button_save_Click1(sender As Object, e As EventArgs) Handles Button_save.Click
        If ok_no Then
            If msgbox_hazf(" آیا مایلید فرمت جدید ایجاد شود؟", 4, "ذخیره فرمت چاپ چک") <> 6 Then Exit Sub

            name_report_chek = inputbox_payam("نام فرمت جدید", "نام فرمت جدید را تعیین کنید", Combo_chek.Text)
        End If


        box1_size = tarkib_kod_2(Label_tarikh_adad)
        box2_size = tarkib_kod_2(Label_tarikh_h)
        box3_size = tarkib_kod_2(Label_ril_harf_ril)
        box4_size = tarkib_kod_2(Label_dar_vajeh)
        box5_size = tarkib_kod_2(Label_ril_harf_toman)
        box6_size = tarkib_kod_2(Label_ril)
        box7_size = tarkib_kod_2(Label_faghed_khat_khordegi)
        box8_size = tarkib_kod_2(Label_poshtiban_darad)
        box9_size = tarkib_kod_2(Label_sayer1)
        box10_size = tarkib_kod_2(Label_sayer2)

        box1_text = Label_tarikh_adad.Text
        box2_text = Label_tarikh_h.Text
        box3_text = Label_ril_harf_ril.Text
        box4_text = Label_dar_vajeh.Text
        box5_text = Label_ril_harf_toman.Text
        box6_text = Label_ril.Text
        box7_text = Label_faghed_khat_khordegi.Text
        box8_text = Label_poshtiban_darad.Text
        box9_text = Label_sayer1.Text
        box10_text = Label_sayer2.Text

        ' Only the family name is kept. The size travels in the fifth code of the size string, and
        ' style such as bold is not stored.
        box1_font = (RTrim(LTrim(Label_tarikh_adad.Font.FontFamily.Name.ToString)))
        box2_font = (RTrim(LTrim(Label_tarikh_h.Font.FontFamily.Name.ToString)))
        box3_font = (RTrim(LTrim(Label_ril_harf_ril.Font.FontFamily.Name.ToString)))
        box4_font = (RTrim(LTrim(Label_dar_vajeh.Font.FontFamily.Name.ToString)))
        box5_font = (RTrim(LTrim(Label_ril_harf_toman.Font.FontFamily.Name.ToString)))
        box6_font = (RTrim(LTrim(Label_ril.Font.FontFamily.Name.ToString)))
        box7_font = (RTrim(LTrim(Label_faghed_khat_khordegi.Font.FontFamily.Name.ToString)))
        box8_font = (RTrim(LTrim(Label_poshtiban_darad.Font.FontFamily.Name.ToString)))
        box9_font = (RTrim(LTrim(Label_sayer1.Font.FontFamily.Name.ToString)))
        box10_font = (RTrim(LTrim(Label_sayer2.Font.FontFamily.Name.ToString)))

        _active = False

        noe_report_chek = tak_Data("select isnull(sum(1),0)+1 from report_chek")

        ' The name must match a tafzil row with tepe 1, the same set the combo lists; otherwise
        ' nothing is saved.
        If tak_Data("SELECT isnull(sum(1),0)  FROM tafzil where tepe=1 and name=N'" & sql_matn(name_report_chek) & "'") = "0" Then

            payam_msgbox("نام بانک پیدا نشد . دوباره سعی کنید")
            Exit Sub
        End If
        ' Deleting first keeps one noe_report_chek 0 row per name. The insert below always writes
        ' noe_report_chek 0, which is the value the lookups filter on.
        sqlExecute("delete report_chek  where noe_report_chek=0 and name_report_chek=N'" & sql_matn(name_report_chek) & "'")

        ' Removes every occurrence of name_server from the image path, case-sensitively, before it
        ' is stored.
        Dim name_image_2 As String = Replace(name_image, name_server, "", 1, -1, CompareMethod.Binary)

        ' _active is concatenated as its Boolean text, so the active column receives False.
        Dim sqllhh As String = " INSERT INTO dbo.report_chek " & _
            " (noe_report_chek,name_report_chek,name_image ,image_size," & _
            "box1_size,box2_size,box3_size,box4_size,box5_size," & _
            " box6_size,box7_size,box8_size,box9_size,box10_size," & _
            "box1_text,box2_text,box3_text,box4_text,box5_text," & _
            " box6_text,box7_text, box8_text,box9_text,box10_text," & _
            "box1_font,box2_font,box3_font,box4_font,box5_font," & _
            " box6_font,box7_font, box8_font,box9_font,box10_font,active) " & _
            " VALUES " & _
            " ('" & 0 & " ',N'" & sql_matn(name_report_chek) & "','" & sql_matn(name_image_2) & "','" & image_size & "','" & box1_size & "','" & box2_size & "','" & box3_size & "','" & box4_size & "','" & box5_size & "','" & box6_size & "','" & box7_size & "','" & box8_size & "','" & box9_size & "','" & box10_size & "','" & sql_matn(box1_text) & "','" & sql_matn(box2_text) & "','" & sql_matn(box3_text) & "','" & sql_matn(box4_text) & "','" & sql_matn(box5_text) & "','" & sql_matn(box6_text) & "','" & sql_matn(box7_text) & " ','" & sql_matn(box8_text) & "','" & sql_matn(box9_text) & "','" & sql_matn(box10_text) & "','" & sql_matn(box1_font) & "','" & sql_matn(box2_font) & "','" & sql_matn(box3_font) & "','" & sql_matn(box4_font) & "','" & sql_matn(box5_font) & "','" & sql_matn(box6_font) & "','" & sql_matn(box7_font) & " ','" & sql_matn(box8_font) & "','" & sql_matn(box9_font) & "','" & sql_matn(box10_font) & "','" & _active & "')"
        ' Any insert error is swallowed, and by then the delete above has already run.
        Try

            sqlExecute(sqllhh)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds one label's layout string by concatenating tabdil_adad_be_kod of width, height, X, Y
    ''' and font size. This order must stay in step with selectors 1 to 5 used when loading.
    ''' </summary>
    Public Function tarkib_kod_2(ByVal box As System.Windows.Forms.Label) As String
        Return tabdil_adad_be_kod(box.Width) & tabdil_adad_be_kod(box.Height) & tabdil_adad_be_kod(box.Location.X) & tabdil_adad_be_kod(box.Location.Y) & tabdil_adad_be_kod(box.Font.Size)

    End Function

    ''' <summary>
    ''' True from the start, so save and delete both ask for confirmation.
    ''' </summary>
    Dim ok_no As Boolean = True
    ''' <summary>
    ''' After confirmation, deletes the layout row whose id was last found for the combo's text;
    ''' errors are swallowed.
    ''' </summary>
    Private Sub button_hazf_Click1(sender As Object, e As EventArgs) Handles button_hazf.Click
        If ok_no Then
            If msgbox_hazf(" آیا مایلید فرمت جدید حذف شود؟", 4, "حذف فرمت چاپ چک") <> 6 Then Exit Sub
        End If

        Dim sql As String = "delete  dbo.report_chek  where id ='" & Combo_chek_SelectedValue & "'"
        Try
            sqlExecute(sql)
        Catch ex As Exception

        End Try

    End Sub

    Private _chang As Boolean
    Private Sub CheckBox_pishfarz_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Single PrintDocument whose PrintPage handler draws myBmp.
    ''' </summary>
    Private WithEvents printDocument1 As New PrintDocument

    ''' <summary>
    ''' Filled by PrintPanel and cleared by PrintPage after drawing, so every print needs a fresh
    ''' PrintPanel call first.
    ''' </summary>
    Dim myBmp As System.Drawing.Bitmap
    Dim ww As New Form_win
    ''' <summary>
    ''' Refreshes the cheque values, then hides the background so only the labels are captured. The
    ''' panel is sized to the image, rendered into myBmp and printed. The saved background is then
    ''' put back before ww.Close runs.
    ''' </summary>
    Private Sub button_print_Click(sender As Object, e As EventArgs) Handles button_print.Click

        titr_label()

        Dim Bak_ground As System.Drawing.Image = Panel1.BackgroundImage
        Panel1.Width = Panel1.BackgroundImage.Width
        Panel1.Height = Panel1.BackgroundImage.Height
        Panel1.BackgroundImage = Nothing


        PrintPanel()

        ' Print runs the PrintPage handler before it returns, so restoring the background
        ' afterwards does not affect the printed bitmap.
        printDocument1.Print()

        Panel1.BackgroundImage = Bak_ground
        ww.Close()


    End Sub


    ''' <summary>
    ''' Draws the captured bitmap centred across the printable width and shifted up by the top of
    ''' the printable area.
    ''' </summary>
    Private Sub printDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printDocument1.PrintPage


        Try
            ' Example: a printable width of 800, X of 10 and a panel 600 wide give (800 - 20 -
            ' 600) / 2 = 90. A fractional result is rounded when stored in the Integer.
            Dim left_page As Integer = (printDocument1.DefaultPageSettings.PrintableArea.Width - (printDocument1.DefaultPageSettings.PrintableArea.X * 2) - Panel1.DisplayRectangle.Width) / 2
            e.Graphics.DrawImage(myBmp, left_page, -printDocument1.DefaultPageSettings.PrintableArea.Y)
        Catch ex As Exception

        End Try

        ' A drawing error is ignored and nothing is drawn on that page; either way the bitmap is
        ' dropped afterwards.
        myBmp = Nothing

    End Sub

    ''' <summary>
    ''' Renders Panel1 and its child labels into a new bitmap the size of the panel's display
    ''' rectangle. It does this by sending WM_PRINT to the panel with a device context taken from
    ''' the bitmap's Graphics.
    ''' </summary>
    Private Sub PrintPanel()

        myBmp = New System.Drawing.Bitmap(Panel1.DisplayRectangle.Width, Panel1.DisplayRectangle.Height)
        Const WM_PRINT As Integer = &H317
        ' Flags 4, 2, 16 and 32 combine to 54: client area, non-client area, children and owned
        ' windows. The erase and visibility-check flags are left out.
        Const DrawingOptions As Integer = EDrawingOptions.PRF_CLIENT Or EDrawingOptions.PRF_NONCLIENT Or EDrawingOptions.PRF_CHILDREN Or EDrawingOptions.PRF_OWNED
        Dim OriginGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(myBmp)
        ' DrawRectangle only outlines the bitmap edge in white; the interior stays the new
        ' bitmap's transparent default.
        OriginGraphics.DrawRectangle(System.Drawing.Pens.White, New System.Drawing.Rectangle(0, 0, Panel1.DisplayRectangle.Width, Panel1.DisplayRectangle.Height))
        ' The HDC must be released before the Graphics is disposed, because GDI+ calls on this
        ' Graphics fail while it is held.
        Dim DeviceContext As IntPtr = OriginGraphics.GetHdc()

        SendMessage(Panel1.Handle, WM_PRINT, DeviceContext, DrawingOptions)

        OriginGraphics.ReleaseHdc(DeviceContext)
        OriginGraphics.Dispose()
        OriginGraphics = Nothing

    End Sub

    ''' <summary>
    ''' Values given to the constructor; titr_label formats the date, _dar_vajeh and amount fields
    ''' into the labels, and _nam_bank selects the layout.
    ''' </summary>
    Dim _tarikh_adad As String
    Dim _tarikh_h As String
    Dim _ril_harf_ril As String
    Dim _dar_vajeh As String
    Dim _ril_harf_toman As String
    Dim _ril As String
    Dim _nam_bank As String
    Dim _noe_form As Integer = 0

    ''' <summary>
    ''' Writes the cheque values into the first six labels: the date as given, t_f_tarikh_max_M of
    ''' that date, GetNumber of the amount with a fixed suffix, _dar_vajeh as given, GetNumber of
    ''' the amount divided by 10 in a fixed wrapper, and the grouped amount followed by /___.
    ''' </summary>
    Private Sub titr_label()

        Try
            Dim d As New Class_date
            Label_tarikh_adad.Text = _tarikh_adad
            Label_tarikh_h.Text = t_f_tarikh_max_M(d.ENGDATE(_tarikh_adad))
            ' A non-numeric _ril throws here and the Catch skips the remaining labels, while the
            ' labels already set keep their new text.
            Label_ril_harf_ril.Text = "" & GetNumber(Convert.ToDouble(_ril)) & " ریال "
            Label_dar_vajeh.Text = _dar_vajeh
            ' For _ril "1250000", GetNumber receives 125000, and Label_ril shows 1,250,000/___
            ' using the current culture's group separator.
            Label_ril_harf_toman.Text = "(معادل " & GetNumber(Convert.ToInt64(Convert.ToDouble(_ril) / 10)) & " تومان" & ")"
            Label_ril.Text = String.Format("{0:N0}", Convert.ToDouble(_ril)) & "/___"
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Stores the cheque values, binds the combo to tafzil names with tepe 1, selects the given
    ''' bank by text, and looks up and applies its saved layout. It then adds itself to ww's
    ''' controls and shows ww only when a layout was found or no bank name was given.
    ''' </summary>
    Public Sub New(Label_tarikh_adad As String, Label_dar_vajeh As String, Label_ril As String, ByVal noe_form As Integer, ByVal nam_bank As String)
        InitializeComponent()

        _tarikh_adad = Label_tarikh_adad
        _dar_vajeh = Label_dar_vajeh
        _ril = Label_ril
        _noe_form = noe_form
        _nam_bank = nam_bank
      
        ' A noe_form of 0 hides Panel_taghir; any other value leaves it as designed.
        If _noe_form = 0 Then

            Panel_taghir.Visible = False

        End If

        Combo_chek.DataSource = databasetable("SELECT name as name_report_chek,id  FROM tafzil where tepe=1 ")

        Combo_chek.DisplayMember = "name_report_chek"
        Combo_chek.ValueMember = "id"


        Combo_chek.Text = _nam_bank
        ' Same lookup as the combo handler, matching by display text among rows with
        ' noe_report_chek 0.
        Combo_chek_SelectedValue = num(tak_Data("SELECT isnull(id,0)  FROM report_chek  where noe_report_chek=0 and name_report_chek=N'" & sql_matn(Combo_chek.Text) & "'"))


        Select Case Combo_chek_SelectedValue
            Case Is > 0
                moshakhasat_cheh(Combo_chek_SelectedValue)


        End Select

        Try
            ' An empty image name after the lookup falls back to the default file under the server
            ' folder. The Catch only covers an error raised by serverdir.server_dir.
            If name_image = "" Then
                name_image = serverdir.server_dir() & "\pic_chek\0.jpg"
            End If

        Catch ex As Exception
            name_image = "/ObroTo;component/Assets/Pic/156.png"
        End Try


        ww.Width = Me.Width
        ww.Height = Me.Height
      

        ww.Controls.Add(Me)

        ' Otherwise the user is told to define the bank's print format first, and ww is not shown.
        If Combo_chek_SelectedValue > 0 Or nam_bank = "" Then
            ww.Show()
        Else
            payam_msgbox("فرمت چاپ  را در قسمت سایر خدمات > نمونه چاپ چک بانک " & _nam_bank & "  را تعریف کنید")
        End If


    End Sub

    ''' <summary>
    ''' Clears active on every noe_report_chek 0 row, then sets it on the current layout id. This
    ''' order leaves the current layout as the only active one among those rows.
    ''' </summary>
    Private Sub CheckBox_pishfarz_Click(sender As Object, e As EventArgs)
        Dim sqllhh As String = "update report_chek set active='false'  where noe_report_chek=0"
        sqlExecute(sqllhh)
        sqllhh = "update report_chek set active='true' where id='" & Combo_chek_SelectedValue & "'"
        sqlExecute(sqllhh)

    End Sub
    ''' <summary>
    ''' Flag values for WM_PRINT's lParam; each is a separate bit, so they combine with Or.
    ''' </summary>
    Private Enum EDrawingOptions
        PRF_CHECKVISIBLE = 1
        PRF_NONCLIENT = 2
        PRF_CLIENT = 4
        PRF_ERASEBKGND = 8
        PRF_CHILDREN = 16
        PRF_OWNED = 32
    End Enum

End Class
