' Lays out, stores and prints an invoice over a background picture. Ten draggable labels sit on
' Panel1, and each layout is a report_chek row of type 1. The constructor takes the invoice
' values. Load binds Combo_chek and selects the active layout. Choosing a layout copies its row
' into the box fields and from there onto the labels' text, size, place and font. titr_label then
' refills the label text from the sales tables. Printing renders Panel1 into myBmp with WM_PRINT,
' hands it to printDocument1, and then sends an SMS to the buyer.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing

Public Class print_model_faktor
    ''' <summary>
    ''' Starts True so that assigning DataSource in Load, which raises SelectedValueChanged, is
    ''' ignored. Load sets it False before assigning SelectedValue, so that second event loads the
    ''' row. Later rebinds in save and delete run with it False, so they load rows.
    ''' </summary>
    Dim data_chang As Boolean = True
    ''' <summary>
    ''' Distance from the mouse's screen position to the label's Left/Top at the press. This
    ''' difference stays fixed during a drag, so the label keeps the point where it was grabbed.
    ''' </summary>
    Private Off As System.Drawing.Point
    ''' <summary>
    ''' This is the label pressed last; resize, font and double-click edits act on it. It stays
    ''' Nothing until one of the ten labels is pressed, and until then resize and font do nothing.
    ''' </summary>
    Dim lab As System.Windows.Forms.Label
    Dim noe_report_chek As Integer
    Dim name_report_chek As String
    Dim name_image As String
    Dim image_size As String
    ''' <summary>
    ''' Each size string is what tarkib_kod_2 builds from five encoded numbers. tabtid_kod_be_adad
    ''' reads them back with index 1 for width, 2 for height, 3 for X, 4 for Y and 5 for font size,
    ''' the same order tarkib_kod_2 writes them in.
    ''' </summary>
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
    ''' <summary>
    ''' Label captions as stored in or read from the layout row. titr_label replaces most of them on
    ''' screen with invoice data.
    ''' </summary>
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
    ''' <summary>
    ''' Font family names only. Style is not stored, and loading always applies bold.
    ''' </summary>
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

    Dim _active As Boolean
    ''' <summary>
    ''' Being ReadOnly and True, it makes save and delete always show their confirmation and naming
    ''' prompts.
    ''' </summary>
    Private ReadOnly ok_no As Boolean = True

    Dim CHANG_ITEM As Boolean
    Dim _chang As Boolean
    ''' <summary>
    ''' Declared WithEvents so the PrintPage and QueryPageSettings handlers below attach to it.
    ''' </summary>
    Private WithEvents printDocument1 As New System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' PrintPanel fills this just before each Print call, and PrintPage draws it onto the page.
    ''' </summary>
    Dim myBmp As System.Drawing.Bitmap
    ''' <summary>
    ''' _tarikh and _shomareh together pick the frosh rows in every titr_label query. The other
    ''' invoice values are starting values that titr_label may overwrite.
    ''' </summary>
    Private ReadOnly _tarikh As String
    Private ReadOnly _shomareh As String
    Private ReadOnly _nam_kharidar As String
    Dim _vazn As String
    Dim _ayar As String
    Dim _kod_jens As String
    Private ReadOnly _kod_aks As String

    Dim _name_kala As String

    Dim _nerkh_roz As String, _ril As String
    Private ReadOnly _mob As String

    Private Sub print_model_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The first run for an ini file deletes the type 1 rows without chap_ba_item (left by the
        ' older cheque layouts, which wrote none; this screen cannot load them), then stores 1 so
        ' this happens only once. Templates saved here always write chap_ba_item and stay.
        Dim _chap_tala = read_Write_IniFile("main", "chap_tala", "0", False)

        If _chap_tala = "0" Then
            Call sqlExecute(" delete report_chek  where noe_report_chek=1 and chap_ba_item is null")
            _chap_tala = read_Write_IniFile("main", "chap_tala", "1", True)
        End If


        ' Setting DataSource raises SelectedValueChanged while data_chang is still True, so
        ' nothing is loaded yet.
        Combo_chek.DataSource = databasetable("select * from report_chek  where noe_report_chek=1")
        data_chang = False
        Combo_chek.DisplayMember = "name_report_chek"
        Combo_chek.ValueMember = "id"
        ' The isnull wrapper yields 0 when no type 1 layout is marked active.
        Dim id As Integer = Convert.ToInt32(tak_Data("select isnull((select top(1) id from report_chek where  noe_report_chek=1  and  active='true'),0)"))
        ' With data_chang now False, this assignment raises SelectedValueChanged, which loads the
        ' chosen row onto the labels.
        Combo_chek.SelectedValue() = id
        ' This fallback background path applies only when no loaded row supplied an image path.
        If name_image = "" Then name_image = server_dir() & "\pic_faktor\0.jpg"
        ' Runs after the layout is applied, so invoice data overwrites the stored captions.
        Call titr_label()
        button_print.Focus()
    End Sub

    Private Sub Button_taghir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_taghir.Click
        ' Toggles the editing panel and refreshes the label text from the invoice.
        Panel_taghir.Visible = Not Panel_taghir.Visible
        Call titr_label()
    End Sub

    Private Sub Button_aks_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_aks.Click
        Try
            ' The picked path is joined to server_dir. Any failure to choose or open the picture
            ' is swallowed, and the previous background stays shown.
            name_image = server_dir() & Open_Files_pic_faktor()
            Dim bmp As New System.Drawing.Bitmap(name_image)
            Panel1.BackgroundImage = bmp
            ' The panel is sized to the picture's pixels, so label positions saved later are
            ' measured against this image.
            Panel1.ClientSize = New System.Drawing.Size(bmp.Width, bmp.Height)
            Panel1.Height = bmp.Height
            Panel1.Width = bmp.Width

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Button1 and Button2 widen and narrow the last pressed label, and Button3 and Button4 make it
    ''' taller and shorter, one pixel per click.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Call size_lab_Width(lab, 0)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Call size_lab_Width(lab, 1)
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Call sizelabHeight(lab, 0)
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        Call sizelabHeight(lab, 1)
    End Sub

    ''' <summary>
    ''' noe 0 grows by one and any other value shrinks by one. For example, width 120 with noe 1
    ''' becomes 119. Nothing bounds the result.
    ''' </summary>
    Private Sub size_lab_Width(ByVal lab As System.Windows.Forms.Label, ByVal noe As Integer)
        If lab Is Nothing Then Exit Sub
        If noe = 0 Then noe = 1 Else noe = -1
        lab.ClientSize = New System.Drawing.Size(lab.Width + noe, lab.Height)
    End Sub

    Private Sub sizelabHeight(ByVal lab As System.Windows.Forms.Label, ByVal noe As Integer)
        If lab Is Nothing Then Exit Sub
        If noe = 0 Then noe = 1 Else noe = -1
        lab.ClientSize = New System.Drawing.Size(lab.Width, lab.Height + noe)
    End Sub

    ''' <summary>
    ''' Shared by all ten labels. The separate per-label MouseDown handlers also run for the same
    ''' press and set lab, and the two do not depend on each other's order.
    ''' </summary>
    Private Sub obj1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh.MouseDown, Label_ril.MouseDown, Label_nam_kala.MouseDown, Label_nerkh_roz.MouseDown, Label_kod_jens.MouseDown, label_sang.MouseDown, Label_nam_famil.MouseDown, Label_ril_nakhales.MouseDown, Label_shomareh.MouseDown, Label_pic_kala.MouseDown
        Off.X = MousePosition.X - sender.Left
        Off.Y = MousePosition.Y - sender.Top
    End Sub

    ''' <summary>
    ''' sender is an Object, so Left and Top are reached late-bound. The drag moves only with the
    ''' left button held.
    ''' </summary>
    Private Sub obj1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh.MouseMove, Label_ril.MouseMove, Label_nam_kala.MouseMove, Label_nerkh_roz.MouseMove, Label_kod_jens.MouseMove, label_sang.MouseMove, Label_nam_famil.MouseMove, Label_ril_nakhales.MouseMove, Label_shomareh.MouseMove, Label_pic_kala.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            sender.Left = MousePosition.X - Off.X
            sender.Top = MousePosition.Y - Off.Y
            Try
                ' label_sang carries its five stacked lines with it, each one label height lower.
                ' For example, top 200 and height 20 put label_sang1 at 220 and label_sang5 at
                ' 300.
                If CType(sender, System.Windows.Forms.Label).Name = "label_sang" Then
                    label_sang1.Left = label_sang.Left
                    label_sang2.Left = label_sang.Left
                    label_sang3.Left = label_sang.Left
                    label_sang4.Left = label_sang.Left
                    label_sang5.Left = label_sang.Left
                    label_sang1.Top = label_sang.Top + label_sang.Height * 1
                    label_sang2.Top = label_sang.Top + label_sang.Height * 2
                    label_sang3.Top = label_sang.Top + label_sang.Height * 3
                    label_sang4.Top = label_sang.Top + label_sang.Height * 4
                    label_sang5.Top = label_sang.Top + label_sang.Height * 5
                End If
                ' label_ssat follows Label_shomareh one label height below it.
                If CType(sender, System.Windows.Forms.Label).Name = "Label_shomareh" Then
                    label_ssat.Left = Label_shomareh.Left
                    label_ssat.Top = Label_shomareh.Top + Label_shomareh.Height * 1
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Each of these ten handlers records its label in lab, which resize, font and double-click
    ''' edits then use.
    ''' </summary>
    Private Sub Label_tarikh_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh.MouseDown
        lab = Label_tarikh
    End Sub

    Private Sub Label_ril_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_ril.MouseDown
        lab = Label_ril
    End Sub

    Private Sub Label3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_nam_kala.MouseDown
        lab = Label_nam_kala
    End Sub

    Private Sub Label4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_nerkh_roz.MouseDown
        lab = Label_nerkh_roz
    End Sub

    Private Sub Label5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_kod_jens.MouseDown
        lab = Label_kod_jens
    End Sub

    Private Sub Label6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles label_sang.MouseDown
        lab = label_sang
    End Sub

    Private Sub Label7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_nam_famil.MouseDown
        lab = Label_nam_famil
    End Sub

    Private Sub Label8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_ril_nakhales.MouseDown
        lab = Label_ril_nakhales
    End Sub

    Private Sub Label9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_shomareh.MouseDown
        lab = Label_shomareh
    End Sub

    Private Sub Label10_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_pic_kala.MouseDown
        lab = Label_pic_kala
    End Sub

    ''' <summary>
    ''' MouseDown fires before a double-click, so lab already holds the label that was
    ''' double-clicked.
    ''' </summary>
    Private Sub Label_tarikh_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label_ril_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_ril.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label3_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_nam_kala.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label4_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_nerkh_roz.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label5_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_kod_jens.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label6_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles label_sang.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label7_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_nam_famil.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label8_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_ril_nakhales.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label9_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_shomareh.MouseDoubleClick
        text_input(lab)
    End Sub

    Private Sub Label10_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_pic_kala.MouseDoubleClick
        text_input(lab)
    End Sub

    ''' <summary>
    ''' Shows the current caption as the default. The change is only on screen until a save stores
    ''' it, and titr_label overwrites most captions on its next run.
    ''' </summary>
    Private Sub text_input(ByVal lab As System.Windows.Forms.Label)
        lab.Text = inputbox_payam("تغییر تیتر ", "تیتر جدید را وارد کنید", lab.Text)
    End Sub


    ''' <summary>
    ''' Does nothing until a label has been pressed. The chosen font is forced to bold, matching how
    ''' layouts are loaded.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_font.Click
        If lab Is Nothing Then Exit Sub
        If FontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            lab.Font = New System.Drawing.Font(FontDialog1.Font, System.Drawing.FontStyle.Bold)
        End If
    End Sub

    Private Sub Combo_chek_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Combo_chek.SelectedValueChanged

        ' Skips the event raised while Load is still binding the combo.
        If data_chang = True Then
            Exit Sub
        End If
        Try
            ' Reads every report_chek row and keeps the one whose id, compared as text, equals the
            ' selected value.
            Dim dt As DataTable = databasetable("select * from report_chek")
            Dim ListRows As List(Of DataRow) = dt.Select().ToList
            If ListRows.Count = 0 Then

                Exit Sub
            End If

            For Each row As DataRow In ListRows
                If row("id").ToString() = Combo_chek.SelectedValue.ToString Then

                    noe_report_chek = Convert.ToInt32(row("noe_report_chek").ToString())
                    name_report_chek = row("name_report_chek").ToString()
                    name_image = row("name_image").ToString()
                    ' Stored paths beginning with a backslash are made full by prefixing
                    ' server_dir, which undoes the name_server removal done on save.
                    If Mid(name_image, 1, 1) = "\" Then name_image = server_dir() & name_image

                    image_size = row("image_size").ToString()
                    box1_size = row("box1_size").ToString()
                    box2_size = row("box2_size").ToString()
                    box3_size = row("box3_size").ToString()
                    box4_size = row("box4_size").ToString()
                    box5_size = row("box5_size").ToString()
                    box6_size = row("box6_size").ToString()
                    box7_size = row("box7_size").ToString()
                    box8_size = row("box8_size").ToString()
                    box9_size = row("box9_size").ToString()
                    box10_size = row("box10_size").ToString()
                    box1_text = row("box1_text").ToString()
                    box2_text = row("box2_text").ToString()
                    box3_text = row("box3_text").ToString()
                    box4_text = row("box4_text").ToString()
                    box5_text = row("box5_text").ToString()
                    box6_text = row("box6_text").ToString()
                    box7_text = row("box7_text").ToString()
                    box8_text = row("box8_text").ToString()
                    box9_text = row("box9_text").ToString()
                    box10_text = row("box10_text").ToString()
                    box1_font = LTrim(RTrim(row("box1_font").ToString()))
                    box2_font = LTrim(RTrim(row("box2_font").ToString()))
                    box3_font = LTrim(RTrim(row("box3_font").ToString()))
                    box4_font = LTrim(RTrim(row("box4_font").ToString()))
                    box5_font = LTrim(RTrim(row("box5_font").ToString()))
                    box6_font = LTrim(RTrim(row("box6_font").ToString()))
                    box7_font = LTrim(RTrim(row("box7_font").ToString()))
                    box8_font = LTrim(RTrim(row("box8_font").ToString()))
                    box9_font = LTrim(RTrim(row("box9_font").ToString()))
                    box10_font = LTrim(RTrim(row("box10_font").ToString()))
                    _chang = True

                    ' Setting Checked here raises only CheckedChanged, whose handler is empty, so
                    ' the default flag is not written back.
                    CheckBox_pishfarz.Checked = Convert.ToBoolean(row("active").ToString())
                    ' If this changes the tick, CheckBox_ba_sarfals_CheckedChanged writes the
                    ' loaded value back to the same id and reruns titr_label.
                    CheckBox_ba_sarfals.Checked = Convert.ToBoolean(row("chap_ba_item").ToString())
                    Exit For
                End If
            Next

            ' A missing or unreadable background is reported, and the layout below is still
            ' applied.
            Try
                Dim bmp As New System.Drawing.Bitmap(name_image)
                If Mid(name_image, 1, 1) = "\" Then name_image = server_dir() & name_image
                Panel1.BackgroundImage = bmp
                Panel1.ClientSize = New System.Drawing.Size(bmp.Width, bmp.Height)
                Panel1.Height = bmp.Height
                Panel1.Width = bmp.Width
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try

            Label_tarikh.Text = box1_text
            Label_ril.Text = box2_text
            Label_nam_kala.Text = box3_text
            Label_nerkh_roz.Text = box4_text
            Label_kod_jens.Text = box5_text
            label_sang.Text = box6_text
            Label_nam_famil.Text = box7_text
            Label_ril_nakhales.Text = box8_text
            Label_shomareh.Text = box9_text
            Label_pic_kala.Text = box10_text
            ' Index 1 of each size string gives the width and index 2 gives the height. Setting
            ' Size with both values also raises label_sang's SizeChanged, which resizes its five
            ' lines.
            Label_tarikh.Width = Convert.ToInt32(tabtid_kod_be_adad(box1_size, 1))
            Label_ril.Width = Convert.ToInt32(tabtid_kod_be_adad(box2_size, 1))
            Label_nam_kala.Width = Convert.ToInt32(tabtid_kod_be_adad(box3_size, 1))
            Label_nerkh_roz.Width = Convert.ToInt32(tabtid_kod_be_adad(box4_size, 1))
            Label_kod_jens.Width = Convert.ToInt32(tabtid_kod_be_adad(box5_size, 1))
            label_sang.Width = Convert.ToInt32(tabtid_kod_be_adad(box6_size, 1))
            Label_nam_famil.Width = Convert.ToInt32(tabtid_kod_be_adad(box7_size, 1))
            Label_ril_nakhales.Width = Convert.ToInt32(tabtid_kod_be_adad(box8_size, 1))
            Label_shomareh.Width = Convert.ToInt32(tabtid_kod_be_adad(box9_size, 1))
            Label_pic_kala.Width = Convert.ToInt32(tabtid_kod_be_adad(box10_size, 1))
            Label_tarikh.Height = Convert.ToInt32(tabtid_kod_be_adad(box1_size, 2))
            Label_ril.Height = Convert.ToInt32(tabtid_kod_be_adad(box2_size, 2))
            Label_nam_kala.Height = Convert.ToInt32(tabtid_kod_be_adad(box3_size, 2))
            Label_nerkh_roz.Height = Convert.ToInt32(tabtid_kod_be_adad(box4_size, 2))
            Label_kod_jens.Height = Convert.ToInt32(tabtid_kod_be_adad(box5_size, 2))
            label_sang.Height = Convert.ToInt32(tabtid_kod_be_adad(box6_size, 2))
            Label_nam_famil.Height = Convert.ToInt32(tabtid_kod_be_adad(box7_size, 2))
            Label_ril_nakhales.Height = Convert.ToInt32(tabtid_kod_be_adad(box8_size, 2))
            Label_shomareh.Height = Convert.ToInt32(tabtid_kod_be_adad(box9_size, 2))
            Label_pic_kala.Height = Convert.ToInt32(tabtid_kod_be_adad(box10_size, 2))
            Label_tarikh.Size = New System.Drawing.Size(Convert.ToInt32(tabtid_kod_be_adad(box1_size, 1)), Convert.ToInt32(tabtid_kod_be_adad(box1_size, 2)))
            Label_ril.Size = New System.Drawing.Size(Convert.ToInt32(tabtid_kod_be_adad(box2_size, 1)), Convert.ToInt32(tabtid_kod_be_adad(box2_size, 2)))
            Label_nam_kala.Size = New System.Drawing.Size(Convert.ToInt32(tabtid_kod_be_adad(box3_size, 1)), Convert.ToInt32(tabtid_kod_be_adad(box3_size, 2)))
            Label_nerkh_roz.Size = New System.Drawing.Size(Convert.ToInt32(tabtid_kod_be_adad(box4_size, 1)), Convert.ToInt32(tabtid_kod_be_adad(box4_size, 2)))
            Label_kod_jens.Size = New System.Drawing.Size(Convert.ToInt32(tabtid_kod_be_adad(box5_size, 1)), Convert.ToInt32(tabtid_kod_be_adad(box5_size, 2)))
            label_sang.Size = New System.Drawing.Size(Convert.ToInt32(tabtid_kod_be_adad(box6_size, 1)), Convert.ToInt32(tabtid_kod_be_adad(box6_size, 2)))
            Label_nam_famil.Size = New System.Drawing.Size(Convert.ToInt32(tabtid_kod_be_adad(box7_size, 1)), Convert.ToInt32(tabtid_kod_be_adad(box7_size, 2)))
            Label_ril_nakhales.Size = New System.Drawing.Size(Convert.ToInt32(tabtid_kod_be_adad(box8_size, 1)), Convert.ToInt32(tabtid_kod_be_adad(box8_size, 2)))
            Label_shomareh.Size = New System.Drawing.Size(Convert.ToInt32(tabtid_kod_be_adad(box9_size, 1)), Convert.ToInt32(tabtid_kod_be_adad(box9_size, 2)))
            Label_pic_kala.Size = New System.Drawing.Size(Convert.ToInt32(tabtid_kod_be_adad(box10_size, 1)), Convert.ToInt32(tabtid_kod_be_adad(box10_size, 2)))

            ' Indexes 3 and 4 give X and Y in Panel1 coordinates.
            Label_tarikh.Location = New System.Drawing.Point(Convert.ToInt32(tabtid_kod_be_adad(box1_size, 3)), Convert.ToInt32(tabtid_kod_be_adad(box1_size, 4)))
            Label_ril.Location = New System.Drawing.Point(Convert.ToInt32(tabtid_kod_be_adad(box2_size, 3)), Convert.ToInt32(tabtid_kod_be_adad(box2_size, 4)))
            Label_nam_kala.Location = New System.Drawing.Point(Convert.ToInt32(tabtid_kod_be_adad(box3_size, 3)), Convert.ToInt32(tabtid_kod_be_adad(box3_size, 4)))
            Label_nerkh_roz.Location = New System.Drawing.Point(Convert.ToInt32(tabtid_kod_be_adad(box4_size, 3)), Convert.ToInt32(tabtid_kod_be_adad(box4_size, 4)))
            Label_kod_jens.Location = New System.Drawing.Point(Convert.ToInt32(tabtid_kod_be_adad(box5_size, 3)), Convert.ToInt32(tabtid_kod_be_adad(box5_size, 4)))
            label_sang.Location = New System.Drawing.Point(Convert.ToInt32(tabtid_kod_be_adad(box6_size, 3)), Convert.ToInt32(tabtid_kod_be_adad(box6_size, 4)))
            Label_nam_famil.Location = New System.Drawing.Point(Convert.ToInt32(tabtid_kod_be_adad(box7_size, 3)), Convert.ToInt32(tabtid_kod_be_adad(box7_size, 4)))
            Label_ril_nakhales.Location = New System.Drawing.Point(Convert.ToInt32(tabtid_kod_be_adad(box8_size, 3)), Convert.ToInt32(tabtid_kod_be_adad(box8_size, 4)))
            Label_shomareh.Location = New System.Drawing.Point(Convert.ToInt32(tabtid_kod_be_adad(box9_size, 3)), Convert.ToInt32(tabtid_kod_be_adad(box9_size, 4)))
            Label_pic_kala.Location = New System.Drawing.Point(Convert.ToInt32(tabtid_kod_be_adad(box10_size, 3)), Convert.ToInt32(tabtid_kod_be_adad(box10_size, 4)))

            ' Index 5 gives the point size. Every label is bold, and label_sang is also
            ' underlined. Any failure in this method stops the remaining steps without a message.
            Label_tarikh.Font = New System.Drawing.Font(box1_font.ToString(), Convert.ToInt32(tabtid_kod_be_adad(box1_size, 5)), FontStyle.Bold)
            Label_ril.Font = New System.Drawing.Font(box2_font.ToString(), Convert.ToInt32(tabtid_kod_be_adad(box2_size, 5)), FontStyle.Bold)
            Label_nam_kala.Font = New System.Drawing.Font(box3_font.ToString(), Convert.ToInt32(tabtid_kod_be_adad(box3_size, 5)), FontStyle.Bold)
            Label_nerkh_roz.Font = New System.Drawing.Font(box4_font.ToString(), Convert.ToInt32(tabtid_kod_be_adad(box4_size, 5)), FontStyle.Bold)
            Label_kod_jens.Font = New System.Drawing.Font(box5_font.ToString(), Convert.ToInt32(tabtid_kod_be_adad(box5_size, 5)), FontStyle.Bold)
            label_sang.Font = New System.Drawing.Font(box6_font.ToString(), Convert.ToInt32(tabtid_kod_be_adad(box6_size, 5)), FontStyle.Bold Or FontStyle.Underline)
            Label_nam_famil.Font = New System.Drawing.Font(box7_font.ToString(), Convert.ToInt32(tabtid_kod_be_adad(box7_size, 5)), FontStyle.Bold)
            Label_ril_nakhales.Font = New System.Drawing.Font(box8_font.ToString(), Convert.ToInt32(tabtid_kod_be_adad(box8_size, 5)), FontStyle.Bold)
            Label_shomareh.Font = New System.Drawing.Font(box9_font.ToString(), Convert.ToInt32(tabtid_kod_be_adad(box9_size, 5)), FontStyle.Bold)
            Label_pic_kala.Font = New System.Drawing.Font(box10_font.ToString(), Convert.ToInt32(tabtid_kod_be_adad(box10_size, 5)), FontStyle.Bold)

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Always inserts a new row and never updates the selected one. The new row is type 1 and not
    ''' active.
    ''' </summary>
    Private Sub Button_save_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles Button_save.Click
        If ok_no = True Then
            If msgbox_hazf(" آیا مایلید فرمت جدید ایجاد شود؟", 4, "ذخیره فرمت چاپ فاکتور") <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
            name_report_chek = inputbox_payam("نام فرمت جدید", "نام فرمت جدید را تعیین کنید", Combo_chek.Text)
        End If


        ' Captures each label's current width, height, position and rounded font size in the
        ' encoded form that loading decodes.
        box1_size = tarkib_kod_2(Label_tarikh)
        box2_size = tarkib_kod_2(Label_ril)
        box3_size = tarkib_kod_2(Label_nam_kala)
        box4_size = tarkib_kod_2(Label_nerkh_roz)
        box5_size = tarkib_kod_2(Label_kod_jens)
        box6_size = tarkib_kod_2(label_sang)
        box7_size = tarkib_kod_2(Label_nam_famil)
        box8_size = tarkib_kod_2(Label_ril_nakhales)
        box9_size = tarkib_kod_2(Label_shomareh)
        box10_size = tarkib_kod_2(Label_pic_kala)
        box1_text = Label_tarikh.Text
        box2_text = Label_ril.Text
        box3_text = Label_nam_kala.Text
        box4_text = Label_nerkh_roz.Text
        box5_text = Label_kod_jens.Text
        box6_text = label_sang.Text
        box7_text = Label_nam_famil.Text
        box8_text = Label_ril_nakhales.Text
        box9_text = Label_shomareh.Text
        box10_text = Label_pic_kala.Text
        box1_font = RTrim(LTrim(Label_tarikh.Font.FontFamily.Name.ToString()))
        box2_font = RTrim(LTrim(Label_ril.Font.FontFamily.Name.ToString()))
        box3_font = RTrim(LTrim(Label_nam_kala.Font.FontFamily.Name.ToString()))
        box4_font = RTrim(LTrim(Label_nerkh_roz.Font.FontFamily.Name.ToString()))
        box5_font = RTrim(LTrim(Label_kod_jens.Font.FontFamily.Name.ToString()))
        box6_font = RTrim(LTrim(label_sang.Font.FontFamily.Name.ToString()))
        box7_font = RTrim(LTrim(Label_nam_famil.Font.FontFamily.Name.ToString()))
        box8_font = RTrim(LTrim(Label_ril_nakhales.Font.FontFamily.Name.ToString()))
        box9_font = RTrim(LTrim(Label_shomareh.Font.FontFamily.Name.ToString()))
        box10_font = RTrim(LTrim(Label_pic_kala.Font.FontFamily.Name.ToString()))
        _active = False
        noe_report_chek = 1

        ' Removes name_server from the path so a relative path is stored, which loading prefixes
        ' with server_dir again.
        Dim name_image As String = Replace(Me.name_image, name_server, "")
        ' Text values go through sql_matn so apostrophes survive inside the quoted literals. The
        ' Boolean values are concatenated as True or False text.
        Dim sq As String = " INSERT INTO dbo.report_chek  " & _
            "(noe_report_chek,name_report_chek,name_image ,image_size,box1_size,box2_size,box3_size,box4_size,box5_size, " & _
            "box6_size,box7_size,box8_size,box9_size,box10_size,box1_text,box2_text,box3_text,box4_text,box5_text, " & _
            "box6_text,box7_text, box8_text,box9_text,box10_text,box1_font,box2_font,box3_font,box4_font,box5_font, " & _
            "box6_font,box7_font, box8_font,box9_font,box10_font,active,chap_ba_item)  VALUES  ('" & noe_report_chek & " ',N'" & sql_matn(name_report_chek) & "',N'" & sql_matn(name_image) & "','" & image_size & "','" & box1_size & "','" & box2_size & "','" & box3_size & "','" & box4_size & "','" & box5_size & "','" & _
            box6_size & "','" & box7_size & "','" & box8_size & "','" & box9_size & "','" & box10_size & "',N'" & sql_matn(box1_text) & "',N'" & _
            sql_matn(box2_text) & "',N'" & sql_matn(box3_text) & "',N'" & sql_matn(box4_text) & "',N'" & sql_matn(box5_text) & "',N'" & sql_matn(box6_text) & "',N'" & _
            sql_matn(box7_text) & " ',N'" & sql_matn(box8_text) & "',N'" & sql_matn(box9_text) & "',N'" & sql_matn(box10_text) & "','" & _
            sql_matn(box1_font) & "','" & sql_matn(box2_font) & "','" & sql_matn(box3_font) & "','" & sql_matn(box4_font) & "','" & sql_matn(box5_font) & "','" & _
            sql_matn(box6_font) & "','" & sql_matn(box7_font) & " ','" & sql_matn(box8_font) & "','" & sql_matn(box9_font) & "','" & sql_matn(box10_font) & "','" & _
            _active & "','" & CheckBox_ba_sarfals.Checked & "')"
        Try
            ' tak_Data, unlike sqlExecute, lets a failed insert reach the Catch.
            tak_Data(sq)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Exit Sub
        End Try
        ' Rebinding raises SelectedValueChanged. Selecting the last item of the new list then
        ' loads that layout.
        If ok_no = True Then
            Combo_chek.DataSource = databasetable("select * from report_chek  where noe_report_chek=1")
            Combo_chek.SelectedIndex = Combo_chek.Items.Count - 1
        End If
        CHANG_ITEM = True
    End Sub

    ''' <summary>
    ''' Doubles each apostrophe so the text can sit inside a quoted SQL literal. For example, it's
    ''' becomes it''s.
    ''' </summary>
    Private Function sql_matn(ByVal matn As String) As String
        Return Replace(matn, "'", "''")
    End Function

    ''' <summary>
    ''' Joins five encoded values in this order: width, height, X, Y, font size. CInt rounds half to
    ''' even, so 10.5 is stored as 10 and 11.5 as 12.
    ''' </summary>
    Function tarkib_kod_2(ByVal box As System.Windows.Forms.Label) As String
        Dim str As String
        Dim len As String() = New String(4) {}
        len(0) = tabdil_adad_be_kod(box.Width)
        len(1) = tabdil_adad_be_kod(box.Height)
        len(2) = tabdil_adad_be_kod(box.Location.X)
        len(3) = tabdil_adad_be_kod(box.Location.Y)
        len(4) = tabdil_adad_be_kod(CInt(box.Font.Size))
        For i As Integer = 0 To 4
            str = str & len(i)
        Next
        Return str
    End Function

    ''' <summary>
    ''' Refuses to delete the layout marked as default, then asks for confirmation before deleting
    ''' by the selected id.
    ''' </summary>
    Private Sub button_hazf_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles button_hazf.Click
        If ok_no Then
            If CheckBox_pishfarz.Checked = True Then
                msgbox1("این مدل پیش فرض است . قابل حذف نیست", "پیام سیستم", 0)
                Exit Sub
            End If

            If msgbox_hazf(" آیا مایلید فرمت جدید حذف شود؟", 4, "حذف فرمت چاپ فاکتور") <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
        End If

        Dim sq = "delete  dbo.report_chek  where id ='" & Combo_chek.SelectedValue & "'"
        Try
            tak_Data(sq)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Exit Sub
        End Try

        ' After the delete, the list is rebound and its last item is selected and loaded.
        Combo_chek.DataSource = databasetable("select * from report_chek  where noe_report_chek=1")
        Combo_chek.SelectedIndex = Combo_chek.Items.Count - 1

    End Sub


    ''' <summary>
    ''' Clears active on every type 1 template first, then sets the selected one to the box's new
    ''' tick (Click runs after the tick changes). This leaves at most one default, which Load reads
    ''' with top(1).
    ''' </summary>
    Private Sub CheckBox_pishfarz_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox_pishfarz.Click
        Dim sq As String = "update report_chek set active='false'  where noe_report_chek=1"
        sqlExecute(sq)
        sq = "update report_chek set active='" & CheckBox_pishfarz.Checked & "' where id='" & Combo_chek.SelectedValue & "'"
        sqlExecute(sq)

    End Sub

    Private Sub CheckBox_pishfarz_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox_pishfarz.CheckedChanged

    End Sub

    Private Sub button_print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles button_print.Click
        If CheckBox_pishfarz.Checked = False Then
            Dim d As Boolean = msgbox_hazf(" این مدل چاپ نمونه پیش فرض انتخابی نیست . آیا مایلید پیش فرض چاپ فاکتور \ مدل انتخاب شده باشد ؟", 4, "تغییر پیش فرض چاپ") = 6
            ' Setting the tick raises CheckedChanged, not Click, so CheckBox_pishfarz_Click is
            ' called to write the new default to the database. The value 6 is DialogResult.Yes.
            If d = True Then
                CheckBox_pishfarz.Checked = True
                CheckBox_pishfarz_Click(CheckBox_pishfarz, EventArgs.Empty)
            End If
        End If

        ' Refreshes the invoice text before capture. The background is kept aside so it can be
        ' restored after printing.
        Call titr_label()
        Dim _Background As System.Drawing.Image = Panel1.BackgroundImage
        ' Panel1 is matched to the background's size, which also sets the paper size used in
        ' QueryPageSettings.
        Panel1.Width = Panel1.BackgroundImage.Width
        Panel1.Height = Panel1.BackgroundImage.Height
        ' With CheckBox_ba_safheh unticked, the picture is removed so only the labels are
        ' captured.
        If CheckBox_ba_safheh.Checked = False Then
            Panel1.BackgroundImage = Nothing
        End If

        ' The capture must happen before Print, because PrintPage only draws myBmp.
        Call PrintPanel()
        Call printDocument1.Print()
        Panel1.BackgroundImage = _Background
        ' The SMS template comes from the ini file. Each of the two placeholder words is replaced
        ' in two spellings that differ in one letter form, so either spelling in the template
        ' matches.
        Dim matn_sms As String = read_Write_IniFile("sms", "titl", "سلام فامیل محترم جمع خرید امروز (تاریخ) مبلغ توتال ریال است . از اینکه از ما خرید کرده اید .سپاسگذارم ", False)
        matn_sms = Replace(matn_sms, "فامیل", _nam_kharidar)
        matn_sms = Replace(matn_sms, "تاریخ", _tarikh)
        matn_sms = Replace(matn_sms, "فاميل", _nam_kharidar)
        matn_sms = Replace(matn_sms, "تاريخ", _tarikh)
        ' _ril holds the invoice total that titr_label summed from frosh.
        matn_sms = Replace(matn_sms, "توتال", (GetNumber(Convert.ToDouble(_ril).ToString)))
        ' Both <<< and >>> in the template become carriage returns.
        matn_sms = Replace(matn_sms, "<<<", Chr(13))
        matn_sms = Replace(matn_sms, ">>>", Chr(13))
        payamak_frosh(_mob, matn_sms)

    End Sub

    ''' <summary>
    ''' Asks on every page whether the printer is of the first kind. No HasMorePages is set, so one
    ''' page prints.
    ''' </summary>
    Private Sub printDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printDocument1.PrintPage
        If msgbox_eslah("است EPSON آیا پرینتر شما ", 4, "نوع پرینتر") = Windows.Forms.DialogResult.Yes Then
            Try
                ' Draws at the left edge, shifted up by the printable area's top offset so the
                ' image starts at the paper's top.
                e.Graphics.DrawImage(myBmp, 0, -printDocument1.DefaultPageSettings.PrintableArea.Y)
            Catch ex As Exception

            End Try
        Else

            Try
                ' Centres the image across the printable width. For example, width 827, X 12 and a
                ' 600-pixel panel give (827 - 24 - 600) / 2 = 101.5, which CInt rounds to 102.
                Dim left As Integer = CInt((printDocument1.DefaultPageSettings.PrintableArea.Width - printDocument1.DefaultPageSettings.PrintableArea.X * 2 - Panel1.DisplayRectangle.Width) / 2)

                e.Graphics.DrawImage(myBmp, left, -printDocument1.DefaultPageSettings.PrintableArea.Y)

            Catch ex As Exception

            End Try
            ' button_print always runs PrintPanel again before the next print, so clearing the
            ' bitmap here does not affect later prints.
            myBmp = Nothing
        End If


    End Sub

    ''' <summary>
    ''' PaperSize takes hundredths of an inch, so a 600 by 400 pixel panel asks for 6 by 4 inch
    ''' paper.
    ''' </summary>
    Private Sub PrintDocument1_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles printDocument1.QueryPageSettings
        Dim ps As New System.Drawing.Printing.PaperSize("Custom Paper Size", Panel1.Width, Panel1.Height)
        printDocument1.DefaultPageSettings.PaperSize = ps
        e.PageSettings.PaperSize = ps

    End Sub

    ''' <summary>
    ''' Makes a bitmap the size of Panel1 and asks the panel to paint itself into it through
    ''' WM_PRINT (&amp;H317). The flag value 54 is PRF_NONCLIENT (2), PRF_CLIENT (4), PRF_CHILDREN
    ''' (16) and PRF_OWNED (32) added together, so the labels are drawn too.
    ''' </summary>
    Private Sub PrintPanel()

        myBmp = New System.Drawing.Bitmap(Panel1.Width, Panel1.Height)
        Dim gr As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(myBmp)
        ' Draws only a white outline around the edge and does not fill the bitmap.
        gr.DrawRectangle(System.Drawing.Pens.White, New System.Drawing.Rectangle(0, 0, Panel1.Width, Panel1.Height))

        Dim hdc As IntPtr
        hdc = gr.GetHdc

        SendMessage(Panel1.Handle, &H317, hdc, 54)
        ' The device context must be released before the Graphics object is disposed, because
        ' GetHdc locks the Graphics until then.
        gr.ReleaseHdc(hdc)
        gr.Dispose()
        gr = Nothing
    End Sub
    ''' <summary>
    ''' Bit flags for the WM_PRINT lParam, which PrintPanel passes as their literal sum.
    ''' </summary>
    Private Enum EDrawingOptions
        PRF_CHECKVISIBLE = &H1
        PRF_NONCLIENT = &H2
        PRF_CLIENT = &H4
        PRF_ERASEBKGND = &H8
        PRF_CHILDREN = &H10
        PRF_OWNED = &H20
    End Enum
    ''' <summary>
    ''' Win32 SendMessage, with lParam passed as an Integer so the flag sum can be given directly.
    ''' </summary>
    Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As Integer) As Integer

    Private Sub titr_label()
        Try

            ' Takes one sale line that is not a 999 item. The purchase description is used when it
            ' is not empty, and the kala name otherwise.
            Dim sq As String = "SELECT top(1) case when isnull(sharh_kala_dar_in_kharid,'')>'' then sharh_kala_dar_in_kharid else isnull(Name,'') end,isnull(ayar_tala,0), isnull(vazn,0), isnull(arzesh_roz_tala,0),kod_kala  FROM  dbo.frosh LEFT OUTER JOIN   " & _
                " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod  WHERE (dbo.frosh.tarikh_frosh = '" & sql_matn(_tarikh) & "') AND (dbo.frosh.frosh_shomareh_factor = '" & sql_matn(_shomareh) & "') AND (LEFT(dbo.frosh.kod_kala, 3) <> '999') "
            Dim table = databasetable(sq)
            Dim ListRows As List(Of DataRow) = table.Select().ToList
            Dim row As DataRow
            ' If no row matches, the fields keep the values given to the constructor.
            For Each row In ListRows
                _name_kala = row.ItemArray(0).ToString
                _ayar = row.ItemArray(1).ToString
                _vazn = row.ItemArray(2).ToString
                _nerkh_roz = row.ItemArray(3).ToString
                _kod_jens = row.ItemArray(4).ToString
            Next
            Dim sang1 As String = ""
            Dim sang2 As String = ""
            ' Reads up to two stone rows for the item code. Each is padded to columns of 25, 10
            ' and 10 characters so it lines up under the label_sang heading.
            Dim ListRows1 As List(Of DataRow) = databasetable("SELECT TOP 2 convert(char(25),name_sang) +' ' +convert(char(10),[vazn])+' '+convert(char(10),[tedad])  FROM javaher_sang  where id_javaher ='" & sql_matn(_kod_jens) & "'").Select().ToList
            Dim i As Integer = 0

            For Each row2 In ListRows1
                i = i + 1
                If i = 1 Then sang1 = row2.ItemArray(0).ToString
                If i = 2 Then sang2 = row2.ItemArray(0).ToString
            Next
            ' The total sums every line of the invoice, including the 999 lines.
            _ril = tak_Data("SELECT isnull(sum(dbo.frosh.arzesh_kol),0) as arzesh FROM  dbo.frosh LEFT OUTER JOIN   " & _
                " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod  WHERE (dbo.frosh.tarikh_frosh = '" & sql_matn(_tarikh) & "') AND (dbo.frosh.frosh_shomareh_factor = '" & sql_matn(_shomareh) & "')  ")
            Dim sood As String = ""
            Dim takhfif As String = ""
            Dim maliat As String = ""
            ' sood, takhfif and maliat each sum the 999 lines whose kala name contains that line's
            ' keyword.
            sood = tak_Data("SELECT        isnull(sum(dbo.frosh.arzesh_kol),0) as sood FROM  dbo.frosh LEFT OUTER JOIN   " & _
                " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod  WHERE (dbo.frosh.tarikh_frosh = '" & sql_matn(_tarikh) & "') AND (dbo.frosh.frosh_shomareh_factor = '" & sql_matn(_shomareh) & "') AND (LEFT(dbo.frosh.kod_kala, 3) = '999') and  kala.name like '%'+N'سود'+'%' ")
            takhfif = tak_Data("SELECT        isnull(sum(dbo.frosh.arzesh_kol),0) as takhfif FROM  dbo.frosh LEFT OUTER JOIN   " & _
                " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod  WHERE (dbo.frosh.tarikh_frosh = '" & sql_matn(_tarikh) & "') AND (dbo.frosh.frosh_shomareh_factor = '" & sql_matn(_shomareh) & "') AND (LEFT(dbo.frosh.kod_kala, 3) = '999') and  kala.name like '%'+N'تخفیف'+'%' ")
            maliat = tak_Data("SELECT        isnull(sum(dbo.frosh.arzesh_kol),0) as maliat FROM  dbo.frosh LEFT OUTER JOIN   " & _
                " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod  WHERE (dbo.frosh.tarikh_frosh = '" & sql_matn(_tarikh) & "') AND (dbo.frosh.frosh_shomareh_factor = '" & sql_matn(_shomareh) & "') AND (LEFT(dbo.frosh.kod_kala, 3) = '999') and  kala.name like '%'+N'مالیات'+'%' ")
            ' Takes frosh_time from a matching row and formats it with Class_date.
            label_ssat.Text = tak_Data("SELECT        isnull(frosh_time,'') as saat FROM  dbo.frosh  WHERE (dbo.frosh.tarikh_frosh = '" & sql_matn(_tarikh) & "') AND (dbo.frosh.frosh_shomareh_factor = '" & sql_matn(_shomareh) & "')  ")

            Dim c As New Class_date
            label_ssat.Text = c.t_f_tarikh_time(label_ssat.Text)
            label_sang.Text = "نام سنگ                          وزن          تعداد            "
            label_sang1.Text = ""
            label_sang2.Text = ""
            label_sang3.Text = ""
            label_sang4.Text = ""
            label_sang5.Text = ""
            Label_nerkh_roz.Text = ""
            ' Without a first stone, the stone heading is cleared.
            If sang1 > "" Then
                label_sang1.Text = sang1
            Else
                label_sang.Text = ""
            End If


            If sang2.ToString > "" Then
                label_sang2.Text = sang2
            End If
            If Convert.ToDouble(sood) > 0 Then
                label_sang3.Text = " سود فروش                " & String.Format("{0:N0}", Convert.ToDouble(sood)) & "      ریال"
            End If
            ' takhfif is shown whenever it is non-zero, negated inside brackets. For example,
            ' -50000 appears as ( 50,000 ).
            If Convert.ToDouble(takhfif) <> 0 Then
                label_sang4.Text = " تخفیف                      ( " & String.Format("{0:N0}", Convert.ToDouble(-takhfif)) & " )    ریال"
            End If
            If Convert.ToDouble(maliat) > 0 Then
                label_sang5.Text = " مالیات ارزش افزوده     " & String.Format("{0:N0}", Convert.ToDouble(maliat)) & "      ریال"
            End If
            ' Net is the total minus sood, takhfif and maliat. For example, 1,200,000 - 100,000 -
            ' (-50,000) - 90,000 = 1,060,000.
            Label_ril_nakhales.Text = String.Format("{0:N0}", Convert.ToDouble(_ril) - StoredProcedures.num(sood) - StoredProcedures.num(takhfif) - StoredProcedures.num(maliat)) & "  "
            ' The label is hidden when the three add up to zero, which includes a case where they
            ' cancel each other, such as sood 50,000 with takhfif -50,000.
            If StoredProcedures.num(sood) + StoredProcedures.num(takhfif) + StoredProcedures.num(maliat) = 0 Then Label_ril_nakhales.Visible = False
            Label_ril.Text = String.Format("{0:N0}", Convert.ToDouble(_ril)) & " "
            Label_tarikh.Text = _tarikh
            Label_nam_kala.Text = _name_kala & "   ( عیار " & String.Format("{0:N0}", Convert.ToDouble(_ayar)) & " )  وزن  ( " & String.Format("{0:N3}", Convert.ToDouble(_vazn)) & " )  گرم "
            ' An ayar of zero shows the item name alone, without ayar or weight.
            If Convert.ToDouble(_ayar) = 0 Then Label_nam_kala.Text = _name_kala
            If Convert.ToDouble(_nerkh_roz) > 0 Then Label_nerkh_roz.Text = String.Format("{0:N0}", Convert.ToDouble(_nerkh_roz))
            Label_kod_jens.Text = _kod_jens
            Label_nam_famil.Text = _nam_kharidar
            Label_shomareh.Text = _shomareh
            Label_pic_kala.Text = ""
            ' The item picture, or failing that the logo path from the ini file, is scaled to the
            ' picture label's size. When the logo file does not exist, the label is hidden.
            If _kod_aks > "" Then
                Dim bit As New System.Drawing.Bitmap(server_dir() & _kod_aks)

                Dim newDestSize As System.Drawing.Size = New System.Drawing.Size(Label_pic_kala.Width, Label_pic_kala.Height)
                Dim newBmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(bit, newDestSize)
                Label_pic_kala.Image = newBmp
            Else
                Dim dirR As String = read_Write_IniFile("main", "logo", "/ObroTo;component/Assets/Pic/Apple_Logo.png", False)
                If System.IO.File.Exists(dirR) Then
                    Dim bit0 As New System.Drawing.Bitmap(dirR)

                    Dim newDestSize As System.Drawing.Size = New System.Drawing.Size(Label_pic_kala.Width, Label_pic_kala.Height)
                    Dim newBmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(bit0, newDestSize)
                    Label_pic_kala.Image = newBmp
                Else
                    Label_pic_kala.Visible = False
                End If

            End If
            ' With CheckBox_ba_sarfals ticked, each field is rewritten with a caption before its
            ' value, replacing the bare values set above.
            If CheckBox_ba_sarfals.Checked = True Then
                Label_tarikh.Text = " تاریخ : " & _tarikh
                Label_ril_nakhales.Text = " مبلغ  :   " & String.Format("{0:N0}", Convert.ToDouble(_ril) - StoredProcedures.num(sood) - StoredProcedures.num(takhfif) - StoredProcedures.num(maliat)) & " ریال "
                Label_ril.Text = " مبلغ پرداختی :   " & String.Format("{0:N0}", Convert.ToDouble(_ril)) & " ریال "
                Label_nam_kala.Text = " مشخصات جنس : " & _name_kala & "   ( عیار " & String.Format("{0:N0}", Convert.ToDouble(_ayar)) & " )  وزن  ( " & String.Format("{0:N3}", Convert.ToDouble(_vazn)) & " )  گرم "
                If Convert.ToDouble(_ayar) = 0 Then Label_nam_kala.Text = " مشخصات جنس : " & _name_kala
                If Convert.ToDouble(_nerkh_roz) > 0 Then Label_nerkh_roz.Text = " قیمت هر گرم طلا بدون اجرت : " & String.Format("{0:N0}", Convert.ToDouble(_nerkh_roz)) & " ریال "
                Label_kod_jens.Text = " کد جنس : " & _kod_jens
                Label_nam_famil.Text = " نام خریدار :  " & _nam_kharidar
                Label_shomareh.Text = " ف :  " & _shomareh

            End If

            ' A mobile number is looked up by exact buyer name and appended when one is found.
            Dim mobil As String = tak_Data("select top(1) mobile_1 from ashkhas where name=N'" & sql_matn(_nam_kharidar) & "'")
            If mobil.ToString > "" Then
                Label_nam_famil.Text = Label_nam_famil.Text & "   /   " & mobil
            End If

            ' Shifts the sang3 to sang5 lines down to close gaps. With sood and takhfif set and
            ' maliat empty, they end on sang4 and sang5. With only sood set, it ends on sang4.
            If label_sang5.Text = "" Then
                label_sang5.Text = label_sang4.Text
                label_sang4.Text = label_sang3.Text
                label_sang3.Text = ""
            End If
            If label_sang4.Text = "" Then
                label_sang4.Text = label_sang3.Text
                label_sang3.Text = ""
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Values are only stored here. Nothing is read from the database until Load runs titr_label.
    ''' </summary>
    Public Sub New(ByVal tarikh As String, ByVal nerkh_roz As String, ByVal ril As String, ByVal shomareh As String, ByVal nam_kharidar As String, ByVal vazn As String, ByVal ayar As String, ByVal kod_jens As String, ByVal kod_aks As String, ByVal name_kala As String, ByVal mob As String)
        InitializeComponent()
        _tarikh = tarikh
        _nerkh_roz = nerkh_roz
        _ril = ril
        _shomareh = shomareh
        _nam_kharidar = nam_kharidar
        _vazn = vazn
        _ayar = ayar
        _kod_jens = kod_jens
        _kod_aks = kod_aks
        _name_kala = name_kala
        _mob = mob
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' The background is actually removed only at print time, so this handler just refreshes the
    ''' text.
    ''' </summary>
    Private Sub CheckBox_ba_safheh_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox_ba_safheh.CheckedChanged
        Call titr_label()


    End Sub

    Private Sub CheckBox_ba_sarfals_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox_ba_sarfals.CheckedChanged
        ' Writes the tick straight to the selected row. Loading a layout sets this box too, so it
        ' also runs then and writes the loaded value back.
        Dim sq As String = "update report_chek set chap_ba_item='" & CheckBox_ba_sarfals.Checked & "' where id='" & Combo_chek.SelectedValue & "'"
        sqlExecute(sq)
        Call titr_label()

    End Sub

    ''' <summary>
    ''' Keeps the five stone lines the same size as label_sang. Their positions follow it only while
    ''' it is dragged.
    ''' </summary>
    Private Sub label_sang_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles label_sang.SizeChanged
        label_sang1.Height = label_sang.Height
        label_sang1.Width = label_sang.Width
        label_sang2.Height = label_sang.Height
        label_sang2.Width = label_sang.Width
        label_sang3.Height = label_sang.Height
        label_sang3.Width = label_sang.Width
        label_sang4.Height = label_sang.Height
        label_sang4.Width = label_sang.Width
        label_sang5.Height = label_sang.Height
        label_sang5.Width = label_sang.Width

    End Sub
End Class
