' Edits and prints a layout that places ten data fields on a form image. Labels over a background
' bitmap in Panel1 can be dragged, resized one pixel at a time and given fonts, and each label's
' width, height, position and font size are packed into one string per field. Layouts are rows of
' report_chek with noe_report_chek 2: choosing one in Combo_chek copies its row into the box
' fields and applies them to the labels, while saving deletes that row and inserts it again from
' the labels' current state. The constructor stores the values to print, inserts a copy of the
' current layout for each tafzil name that has none, and then binds the combo. Printing fills the
' labels with those values and moves them into Panel11, a panel created in code. PrintPanel draws
' Panel11 into a bitmap and returns the labels to Panel1, and the print handler draws that bitmap
' once.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D


Public Class print_model_vagozai_chek



    '--------------------------------------------------------------------------------------------------print
    Public Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Bit flags, each a distinct power of two, that are OR-ed together in PrintPanel and passed as
    ''' the last argument of SendMessage. PrintPanel combines CHILDREN, CLIENT, NONCLIENT and OWNED,
    ''' which gives 16 + 4 + 2 + 32 = 54.
    ''' </summary>
    Private Enum EDrawingOptions
        PRF_CHECKVISIBLE = 1
        PRF_NONCLIENT = 2
        PRF_CLIENT = 4
        PRF_ERASEBKGND = 8
        PRF_CHILDREN = 16
        PRF_OWNED = 32
    End Enum
    '--------------------------------------------------------------------------------------------------print jabejai
    Dim Off As System.Drawing.Point
    ''' <summary>
    ''' Nothing until the first label MouseDown, and never reset after that.
    ''' </summary>
    Dim lab As System.Windows.Forms.Label
    Dim noe_report_chek As Integer ' 1 report chek 2 vagozari
    Dim name_report_chek As String
    ''' <summary>
    ''' Full path of the background image. It is set from a loaded row (with server_dir prefixed to
    ''' a leading backslash) or by Button_aks, and both save routines write it back.
    ''' </summary>
    Dim name_image As String
    ''' <summary>
    ''' Set only when a layout row is loaded, so a save writes back whatever the last loaded row
    ''' held.
    ''' </summary>
    Dim image_size As String
    ''' <summary>
    ''' Each boxN_size holds one label's width, height, X, Y and font size as packed by
    ''' tarkib_kod_2. The number N maps to the same label in loading and saving: 1 Label_tarikh, 2
    ''' Label_shomareh_hesab_ma, 3 Label_nam_saheb_hesab, 4 label_adress, 5 Label_tarikh_chek, 6
    ''' Label_ril, 7 Label_nam_bank_va_shobeh, 8 Label_tel, 9 Label_shomareh_chek, 10
    ''' Label_shomareh_hesab.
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
    '---------------------------------
    Dim box1_text As String
    ''' <summary>
    ''' The boxN_text fields carry the label texts to and from the row. Before printing, titr_label
    ''' overwrites the labels with the values passed to the constructor.
    ''' </summary>
    Dim box2_text As String
    Dim box3_text As String
    Dim box4_text As String
    Dim box5_text As String
    Dim box6_text As String
    Dim box7_text As String
    Dim box8_text As String
    Dim box9_text As String
    Dim box10_text As String
    '-------------------------
    Dim box1_font As String
    ''' <summary>
    ''' Holds font family names only. Style is not stored, and the size travels as part 5 of the
    ''' matching boxN_size.
    ''' </summary>
    Dim box2_font As String
    Dim box3_font As String
    Dim box4_font As String
    Dim box5_font As String
    Dim box6_font As String
    Dim box7_font As String
    Dim box8_font As String
    Dim box9_font As String
    Dim box10_font As String


    ''' <summary>
    ''' Selecting the layout named after the given bank (as the constructor does) loads it into the
    ''' labels and the background, and titr_label then fills the labels again.
    ''' </summary>
    Private Sub print_model_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Resetting to -1 first makes the bank's layout raise SelectedValueChanged even when it is
        ' already selected, so that layout is applied. With no layout of that name nothing is
        ' selected and the labels keep the layout they hold.
        Combo_chek.SelectedIndex = -1
        Combo_chek.Text = _nam_bank_ma
        ' Runs after the layout is applied, so the labels show the values to print rather than the
        ' texts stored in the row.
        titr_label()


    End Sub

    ''' <summary>
    ''' Lets the user choose a new background image. The chosen path is kept in name_image and
    ''' stored with the layout on the next save.
    ''' </summary>
    Private Sub Button_aks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_aks.Click
        Try
            ' The name returned by Open_Files_pic_chek is appended directly to
            ' serverdir.server_dir, so it is used as a path relative to that folder.
            Dim nam_aks As String = serverdir.server_dir + Open_Files_pic_chek()

            ' A Bitmap built from a path keeps that file open for the bitmap's lifetime. If the
            ' file cannot be opened (or the dialog is cancelled), the exception is thrown before
            ' anything is assigned, so the panel and the saved image name stay as they were.
            Dim bon As New System.Drawing.Bitmap(nam_aks)
            name_image = nam_aks
            Panel1.BackgroundImage = bon
            ' The panel takes the bitmap's pixel size, so label positions are measured against the
            ' image itself.
            Panel1.ClientSize = New System.Drawing.Size(bon.Width, bon.Height)
            Panel1.Height = bon.Height
            Panel1.Width = bon.Width
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Button1 and Button2 widen and narrow the selected label by one step. Button3 and Button4 do
    ''' the same for its height.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        size_lab_Width(lab, 0)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        size_lab_Width(lab, 1)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        size_lab_Height(lab, 0)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        size_lab_Height(lab, 1)
    End Sub

    ''' <summary>
    ''' A noe of 0 means grow and any other value means shrink. The new client size is built from
    ''' the outer Width and Height, so the step is exactly one pixel only for a label without a
    ''' border. A bordered label also gains its border thickness in both directions.
    ''' </summary>
    Private Sub size_lab_Width(ByVal lab As System.Windows.Forms.Label, ByVal noe As Int32)
        If lab Is Nothing Then Exit Sub
        If noe = 0 Then
            noe = 1
        Else

            noe = -1
        End If

        lab.ClientSize = New System.Drawing.Size(lab.Width + noe, lab.Height)
    End Sub
    ''' <summary>
    ''' Follows the same rule as size_lab_Width, applied to the height.
    ''' </summary>
    Private Sub size_lab_Height(ByVal lab As System.Windows.Forms.Label, ByVal noe As Int32)
        If lab Is Nothing Then Exit Sub
        If noe = 0 Then
            noe = 1
        Else

            noe = -1
        End If

        lab.ClientSize = New System.Drawing.Size(lab.Width, lab.Height + noe)
    End Sub

    ''' <summary>
    ''' Runs alongside each label's own MouseDown handler. sender is late-bound, so Left and Top are
    ''' read from whichever label was pressed. For example, a pointer at screen X 500 over a label
    ''' with Left 120 gives Off.X 380. Label_nam_saheb_chek and label_shomareh_sryal are not wired
    ''' here, so they keep their designer positions.
    ''' </summary>
    Private Sub obj1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh_chek.MouseDown, Label_tel.MouseDown, Label_shomareh_hesab.MouseDown, Label_shomareh_hesab_ma.MouseDown, Label_shomareh_chek.MouseDown, Label_nam_saheb_hesab.MouseDown, Label_nam_bank_va_shobeh.MouseDown, label_adress.MouseDown, Label_tarikh.MouseDown, Label_ril.MouseDown
        Off.X = System.Windows.Forms.Control.MousePosition.X - sender.Left
        Off.Y = System.Windows.Forms.Control.MousePosition.Y - sender.Top
    End Sub
    ''' <summary>
    ''' Drags only while the left button is held. Continuing the example, moving the pointer to
    ''' screen X 510 sets Left to 510 - 380 = 130, so the label moves exactly as far as the pointer.
    ''' </summary>
    Private Sub obj1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh_chek.MouseMove, Label_tel.MouseMove, Label_shomareh_hesab.MouseMove, Label_shomareh_hesab_ma.MouseMove, Label_shomareh_chek.MouseMove, Label_nam_saheb_hesab.MouseMove, Label_nam_bank_va_shobeh.MouseMove, label_adress.MouseMove, Label_tarikh.MouseMove, Label_ril.MouseMove
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            sender.Left = System.Windows.Forms.Control.MousePosition.X - Off.X
            sender.Top = System.Windows.Forms.Control.MousePosition.Y - Off.Y
        End If
    End Sub
    ''' <summary>
    ''' lab holds the last clicked label. The size and font buttons act on it, and they do nothing
    ''' until some label has been clicked.
    ''' </summary>
    Private Sub Label1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh.MouseDown
        lab = Label_tarikh
    End Sub
    Private Sub Label_shomareh_hesab_ma_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_shomareh_hesab_ma.MouseDown
        lab = Label_shomareh_hesab_ma
    End Sub
    Private Sub Label3_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_nam_saheb_hesab.MouseDown
        lab = Label_nam_saheb_hesab
    End Sub
    Private Sub Label4_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles label_adress.MouseDown
        lab = label_adress
    End Sub
    Private Sub Label5_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_tarikh_chek.MouseDown
        lab = Label_tarikh_chek
    End Sub
    Private Sub Label6_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_ril.MouseDown
        lab = Label_ril
    End Sub
    Private Sub Label7_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_nam_bank_va_shobeh.MouseDown
        lab = Label_nam_bank_va_shobeh
    End Sub
    Private Sub Label8_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_tel.MouseDown
        lab = Label_tel
    End Sub
    Private Sub Label9_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_shomareh_chek.MouseDown
        lab = Label_shomareh_chek
    End Sub
    Private Sub Label10_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_shomareh_hesab.MouseDown
        lab = Label_shomareh_hesab
    End Sub
   

    ''' <summary>
    ''' Replaces the whole Font, so family, size and style change together. A save keeps only the
    ''' family name and the size.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_font.Click
        If lab Is Nothing Then Exit Sub
        If FontDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            lab.Font = FontDialog1.Font
        End If

    End Sub

    
   

    ''' <summary>
    ''' On each selection, re-reads all type-2 layout rows and copies the one whose id matches the
    ''' combo's SelectedValue into the box fields, then applies those fields to the labels. If no
    ''' row matches, the fields keep the previous layout, which is applied again. Any exception is
    ''' swallowed, so a failing step leaves the earlier steps applied and skips the rest.
    ''' </summary>
    Private Sub Combo_chek_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo_chek.SelectedValueChanged

        Try
            Dim datarow As DataRow
            Dim table1 As DataTable
            Dim _rows As List(Of DataRow)

            ' Only rows with noe_report_chek 2 are candidates, the same set the combo is bound to.
            table1 = takdata_execute_table.databasetable("select * from report_chek where noe_report_chek=2")

            ' Select() with no filter returns every row. An empty result exits before any field or
            ' label changes.
            _rows = table1.Select().ToList()

            If _rows.Count = 0 Then
                Exit Sub
            End If


            For Each datarow In _rows
                ' id is compared as text against SelectedValue, which ValueMember binds to the id
                ' column.
                If datarow("id").ToString() = Combo_chek.SelectedValue Then


                    noe_report_chek = datarow("noe_report_chek").ToString
                    name_report_chek = datarow("name_report_chek").ToString
                    name_image = datarow("name_image").ToString
                    ' For example, a stored \images\chek.jpg becomes serverdir.server_dir followed
                    ' by \images\chek.jpg. Any other value is used exactly as stored.
                    If Mid(name_image, 1, 1) = "\" Then name_image = serverdir.server_dir + name_image
                    image_size = datarow("image_size").ToString
                    box1_size = datarow("box1_size").ToString
                    box2_size = datarow("box2_size").ToString
                    box3_size = datarow("box3_size").ToString
                    box4_size = datarow("box4_size").ToString
                    box5_size = datarow("box5_size").ToString
                    box6_size = datarow("box6_size").ToString
                    box7_size = datarow("box7_size").ToString
                    box8_size = datarow("box8_size").ToString
                    box9_size = datarow("box9_size").ToString
                    box10_size = datarow("box10_size").ToString
                    '---------------------------------
                    box1_text = datarow("box1_text").ToString
                    box2_text = datarow("box2_text").ToString
                    box3_text = datarow("box3_text").ToString
                    box4_text = datarow("box4_text").ToString
                    box5_text = datarow("box5_text").ToString
                    box6_text = datarow("box6_text").ToString
                    box7_text = datarow("box7_text").ToString
                    box8_text = datarow("box8_text").ToString
                    box9_text = datarow("box9_text").ToString
                    box10_text = datarow("box10_text").ToString
                    '-------------------------
                    box1_font = Trim(datarow("box1_font").ToString)
                    box2_font = Trim(datarow("box2_font").ToString)
                    box3_font = Trim(datarow("box3_font").ToString)
                    box4_font = Trim(datarow("box4_font").ToString)
                    box5_font = Trim(datarow("box5_font").ToString)
                    box6_font = Trim(datarow("box6_font").ToString)
                    box7_font = Trim(datarow("box7_font").ToString)
                    box8_font = Trim(datarow("box8_font").ToString)
                    box9_font = Trim(datarow("box9_font").ToString)
                    box10_font = Trim(datarow("box10_font").ToString)

                   

                    _chang = True
                    ' Stops at the first matching id.
                    Exit For
                End If

            Next
            ' The current image is kept so that a missing or unreadable file leaves the background
            ' as it was.
            Dim backimag As System.Drawing.Image
            backimag = Panel1.BackgroundImage
            Try

                ' Loads name_image even when no row matched, in which case the previous path is
                ' loaded again.
                Dim bon As New System.Drawing.Bitmap(name_image)
                Panel1.BackgroundImage = bon
                Panel1.ClientSize = New System.Drawing.Size(bon.Width, bon.Height)
                Panel1.Height = bon.Height
                Panel1.Width = bon.Width
            Catch ex As Exception

                Panel1.BackgroundImage = backimag
            End Try


            ' Texts are applied first, then sizes and positions, then fonts. Font rejects a size
            ' of zero or less, so if that step throws, the catch leaves the remaining labels on
            ' their previous fonts.
            Label_tarikh.Text = box1_text
            Label_shomareh_hesab_ma.Text = box2_text
            Label_nam_saheb_hesab.Text = box3_text
            label_adress.Text = box4_text
            Label_tarikh_chek.Text = box5_text
            Label_ril.Text = box6_text
            Label_nam_bank_va_shobeh.Text = box7_text
            Label_tel.Text = box8_text
            Label_shomareh_chek.Text = box9_text
            Label_shomareh_hesab.Text = box10_text
            Label_tarikh.Width = tabtid_kod_be_adad(box1_size, 1)
            Label_shomareh_hesab_ma.Width = tabtid_kod_be_adad(box2_size, 1)
            Label_nam_saheb_hesab.Width = tabtid_kod_be_adad(box3_size, 1)
            label_adress.Width = tabtid_kod_be_adad(box4_size, 1)
            Label_tarikh_chek.Width = tabtid_kod_be_adad(box5_size, 1)
            Label_ril.Width = tabtid_kod_be_adad(box6_size, 1)
            Label_nam_bank_va_shobeh.Width = tabtid_kod_be_adad(box7_size, 1)
            Label_tel.Width = tabtid_kod_be_adad(box8_size, 1)
            Label_shomareh_chek.Width = tabtid_kod_be_adad(box9_size, 1)
            Label_shomareh_hesab.Width = tabtid_kod_be_adad(box10_size, 1)

            Label_tarikh.Height = tabtid_kod_be_adad(box1_size, 2)
            Label_shomareh_hesab_ma.Height = tabtid_kod_be_adad(box2_size, 2)
            Label_nam_saheb_hesab.Height = tabtid_kod_be_adad(box3_size, 2)
            label_adress.Height = tabtid_kod_be_adad(box4_size, 2)
            Label_tarikh_chek.Height = tabtid_kod_be_adad(box5_size, 2)
            Label_ril.Height = tabtid_kod_be_adad(box6_size, 2)
            Label_nam_bank_va_shobeh.Height = tabtid_kod_be_adad(box7_size, 2)
            Label_tel.Height = tabtid_kod_be_adad(box8_size, 2)
            Label_shomareh_chek.Height = tabtid_kod_be_adad(box9_size, 2)
            Label_shomareh_hesab.Height = tabtid_kod_be_adad(box10_size, 2)

            ' Size sets width and height in one call, using the same parts 1 and 2 that were read
            ' above.
            Label_tarikh.Size = New System.Drawing.Size(tabtid_kod_be_adad(box1_size, 1), tabtid_kod_be_adad(box1_size, 2))
            Label_shomareh_hesab_ma.Size = New System.Drawing.Size(tabtid_kod_be_adad(box2_size, 1), tabtid_kod_be_adad(box2_size, 2))
            Label_nam_saheb_hesab.Size = New System.Drawing.Size(tabtid_kod_be_adad(box3_size, 1), tabtid_kod_be_adad(box3_size, 2))
            label_adress.Size = New System.Drawing.Size(tabtid_kod_be_adad(box4_size, 1), tabtid_kod_be_adad(box4_size, 2))
            Label_tarikh_chek.Size = New System.Drawing.Size(tabtid_kod_be_adad(box5_size, 1), tabtid_kod_be_adad(box5_size, 2))
            Label_ril.Size = New System.Drawing.Size(tabtid_kod_be_adad(box6_size, 1), tabtid_kod_be_adad(box6_size, 2))
            Label_nam_bank_va_shobeh.Size = New System.Drawing.Size(tabtid_kod_be_adad(box7_size, 1), tabtid_kod_be_adad(box7_size, 2))
            Label_tel.Size = New System.Drawing.Size(tabtid_kod_be_adad(box8_size, 1), tabtid_kod_be_adad(box8_size, 2))
            Label_shomareh_chek.Size = New System.Drawing.Size(tabtid_kod_be_adad(box9_size, 1), tabtid_kod_be_adad(box9_size, 2))
            Label_shomareh_hesab.Size = New System.Drawing.Size(tabtid_kod_be_adad(box10_size, 1), tabtid_kod_be_adad(box10_size, 2))

            ' Parts 3 and 4 are the X and Y that tarkib_kod_2 wrote, relative to the label's
            ' parent.
            Label_tarikh.Location = New System.Drawing.Point(tabtid_kod_be_adad(box1_size, 3), tabtid_kod_be_adad(box1_size, 4))
            Label_shomareh_hesab_ma.Location = New System.Drawing.Point(tabtid_kod_be_adad(box2_size, 3), tabtid_kod_be_adad(box2_size, 4))
            Label_nam_saheb_hesab.Location = New System.Drawing.Point(tabtid_kod_be_adad(box3_size, 3), tabtid_kod_be_adad(box3_size, 4))
            label_adress.Location = New System.Drawing.Point(tabtid_kod_be_adad(box4_size, 3), tabtid_kod_be_adad(box4_size, 4))
            Label_tarikh_chek.Location = New System.Drawing.Point(tabtid_kod_be_adad(box5_size, 3), tabtid_kod_be_adad(box5_size, 4))
            Label_ril.Location = New System.Drawing.Point(tabtid_kod_be_adad(box6_size, 3), tabtid_kod_be_adad(box6_size, 4))
            Label_nam_bank_va_shobeh.Location = New System.Drawing.Point(tabtid_kod_be_adad(box7_size, 3), tabtid_kod_be_adad(box7_size, 4))
            Label_tel.Location = New System.Drawing.Point(tabtid_kod_be_adad(box8_size, 3), tabtid_kod_be_adad(box8_size, 4))
            Label_shomareh_chek.Location = New System.Drawing.Point(tabtid_kod_be_adad(box9_size, 3), tabtid_kod_be_adad(box9_size, 4))
            Label_shomareh_hesab.Location = New System.Drawing.Point(tabtid_kod_be_adad(box10_size, 3), tabtid_kod_be_adad(box10_size, 4))

            '----------------------------------------------------------------------------------
            Label_tarikh.Font = New System.Drawing.Font(box1_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box1_size, 5)))
            ' Part 5 is the font size, converted with Convert.ToInt32 to a whole number and used
            ' as points by this Font constructor.
            Label_shomareh_hesab_ma.Font = New System.Drawing.Font(box2_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box2_size, 5)))
            Label_nam_saheb_hesab.Font = New System.Drawing.Font(box3_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box3_size, 5)))
            label_adress.Font = New System.Drawing.Font(box4_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box4_size, 5)))
            Label_tarikh_chek.Font = New System.Drawing.Font(box5_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box5_size, 5)))
            Label_ril.Font = New System.Drawing.Font(box6_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box6_size, 5)))
            Label_nam_bank_va_shobeh.Font = New System.Drawing.Font(box7_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box7_size, 5)))
            Label_tel.Font = New System.Drawing.Font(box8_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box8_size, 5)))
            Label_shomareh_chek.Font = New System.Drawing.Font(box9_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box9_size, 5)))
            Label_shomareh_hesab.Font = New System.Drawing.Font(box10_font.ToString, Convert.ToInt32(tabtid_kod_be_adad(box10_size, 5)))


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '…' or N'…' literal. For example,
    ''' it's becomes it''s.
    ''' </summary>
    Private Function sql_matn(ByVal matn As String) As String
        Return Replace(matn, "'", "''")
    End Function

    ''' <summary>
    ''' Creates a type-2 layout row for each tafzil name with tepe 1 that has none yet. Each row
    ''' copies the labels' current geometry, texts and fonts along with name_image and image_size.
    ''' Nothing on the form changes inside the loop, so all inserted rows hold the same layout and
    ''' differ only in name.
    ''' </summary>
    Private Sub save_all_vagozari()
        'save_all ba avaz kardan datasourse chapa alan text dar databas save_mi_konad
        Dim sql As String
        Dim table As DataTable
        ' If any type-2 row has a NULL name_report_chek, NOT IN matches no names at all, and no
        ' rows are inserted.
        sql = "select name from tafzil where tepe=1  and  name not in (select name_report_chek from report_chek where noe_report_chek=2)"
        table = takdata_execute_table.databasetable(sql)
        Dim i As Integer
        For i = 0 To table.Rows.Count - 1
            name_report_chek = table.Rows(i)("name").ToString
            box1_size = tarkib_kod_2(Label_tarikh)
            box2_size = tarkib_kod_2(Label_shomareh_hesab_ma)
            box3_size = tarkib_kod_2(Label_nam_saheb_hesab)
            box4_size = tarkib_kod_2(label_adress)
            box5_size = tarkib_kod_2(Label_tarikh_chek)
            box6_size = tarkib_kod_2(Label_ril)
            box7_size = tarkib_kod_2(Label_nam_bank_va_shobeh)
            box8_size = tarkib_kod_2(Label_tel)
            box9_size = tarkib_kod_2(Label_shomareh_chek)
            box10_size = tarkib_kod_2(Label_shomareh_hesab)
            '------------set mikonad matn haro dar textbox ha baraye savem jahat sefareshe kodid
            box1_text = Label_tarikh.Text
            box2_text = Label_shomareh_hesab_ma.Text
            box3_text = Label_nam_saheb_hesab.Text
            box4_text = label_adress.Text
            box5_text = Label_tarikh_chek.Text
            box6_text = Label_ril.Text
            box7_text = Label_nam_bank_va_shobeh.Text
            box8_text = Label_tel.Text
            box9_text = Label_shomareh_chek.Text
            box10_text = Label_shomareh_hesab.Text
            '-------------------------------------------------set mikonad nam font ha dar textbox jahat sabt dar database
            box1_font = RTrim(LTrim(Label_tarikh.Font.FontFamily.Name.ToString))
            box2_font = RTrim(LTrim(Label_shomareh_hesab_ma.Font.FontFamily.Name.ToString))
            box3_font = RTrim(LTrim(Label_nam_saheb_hesab.Font.FontFamily.Name.ToString))
            box4_font = RTrim(LTrim(label_adress.Font.FontFamily.Name.ToString))
            box5_font = RTrim(LTrim(Label_tarikh_chek.Font.FontFamily.Name.ToString))
            box6_font = RTrim(LTrim(Label_ril.Font.FontFamily.Name.ToString))
            box7_font = RTrim(LTrim(Label_nam_bank_va_shobeh.Font.FontFamily.Name.ToString))
            box8_font = RTrim(LTrim(Label_tel.Font.FontFamily.Name.ToString))
            box9_font = RTrim(LTrim(Label_shomareh_chek.Font.FontFamily.Name.ToString))
            box10_font = RTrim(LTrim(Label_shomareh_hesab.Font.FontFamily.Name.ToString))

            ' _active is concatenated into the statement as the text False for the active column.
            _active = False
            noe_report_chek = takdata_execute_table.tak_Data("select isnull(sum(1),0)+1 from report_chek")

            ' The stored image name has every occurrence of name_server removed. Loading prepends
            ' serverdir.server_dir to a stored name that starts with a backslash.
            Dim image_name As String = Replace(name_image, name_server, "")


            sql = " INSERT INTO dbo.report_chek  (noe_report_chek,name_report_chek,name_image ,image_size,box1_size," & _
            "box2_size,box3_size,box4_size,box5_size, box6_size,box7_size,box8_size,box9_size,box10_size,box1_text," & _
            "box2_text,box3_text,box4_text,box5_text, box6_text,box7_text, box8_text,box9_text,box10_text,box1_font," & _
            "box2_font,box3_font,box4_font,box5_font, box6_font,box7_font, box8_font,box9_font,box10_font,active) " & _
            " VALUES  ('" & 2 & "',N'" & sql_matn(name_report_chek) & "',N'" & sql_matn(image_name) & "','" & sql_matn(image_size) & "','" & sql_matn(box1_size) & "','" & _
            sql_matn(box2_size) & "','" & sql_matn(box3_size) & "','" & sql_matn(box4_size) & "','" & sql_matn(box5_size) & "','" & sql_matn(box6_size) & "','" & _
            sql_matn(box7_size) & "','" & sql_matn(box8_size) & "','" & sql_matn(box9_size) & "','" & sql_matn(box10_size) & "',N'" & _
            sql_matn(box1_text) & "',N'" & _
            sql_matn(box2_text) & "',N'" & sql_matn(box3_text) & "',N'" & sql_matn(box4_text) & "',N'" & sql_matn(box5_text) & "',N'" & sql_matn(box6_text) & "',N'" & _
            sql_matn(box7_text) & " ',N'" & sql_matn(box8_text) & "',N'" & sql_matn(box9_text) & "',N'" & sql_matn(box10_text) & "','" & _
            sql_matn(box1_font) & "','" & _
            sql_matn(box2_font) & "','" & sql_matn(box3_font) & "','" & sql_matn(box4_font) & "','" & sql_matn(box5_font) & "','" & sql_matn(box6_font) & "','" & _
            sql_matn(box7_font) & " ','" & sql_matn(box8_font) & "','" & sql_matn(box9_font) & "','" & sql_matn(box10_font) & "','" & _
            _active & "')"
            ' A failed insert is ignored, and the loop continues with the next name.
            Try

                takdata_execute_table.sqlExecute(sql)
            Catch ex As Exception

            End Try


        Next

        ' ok_no is read-only True, so the combo is always rebound. Selecting its last item, the
        ' last row the query returns, raises SelectedValueChanged and applies that row's layout.
        If ok_no = True Then
            '------------------------reload combobox ashena sazi

            Combo_chek.DataSource = takdata_execute_table.databasetable("select * from report_chek  where noe_report_chek=2")

            Combo_chek.SelectedIndex = Combo_chek.Items.Count - 1

        End If
    End Sub
    ''' <summary>
    ''' Replaces a stored layout. It captures the labels' current state into the box fields, deletes
    ''' the type-2 rows whose name equals the combo's text, then inserts one row. The inserted name
    ''' is name_report_chek, which holds the name of the last row applied by SelectedValueChanged or
    ''' the last name handled by save_all_vagozari.
    ''' </summary>
    Private Sub Button_save_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_save.Click

        box1_size = tarkib_kod_2(Label_tarikh)
        box2_size = tarkib_kod_2(Label_shomareh_hesab_ma)
        box3_size = tarkib_kod_2(Label_nam_saheb_hesab)
        box4_size = tarkib_kod_2(label_adress)
        box5_size = tarkib_kod_2(Label_tarikh_chek)
        box6_size = tarkib_kod_2(Label_ril)
        box7_size = tarkib_kod_2(Label_nam_bank_va_shobeh)
        box8_size = tarkib_kod_2(Label_tel)
        box9_size = tarkib_kod_2(Label_shomareh_chek)
        box10_size = tarkib_kod_2(Label_shomareh_hesab)
        '------------set mikonad matn haro dar textbox ha baraye savem jahat sefareshe kodid
        box1_text = Label_tarikh.Text
        box2_text = Label_shomareh_hesab_ma.Text
        box3_text = Label_nam_saheb_hesab.Text
        box4_text = label_adress.Text
        box5_text = Label_tarikh_chek.Text
        box6_text = Label_ril.Text
        box7_text = Label_nam_bank_va_shobeh.Text
        box8_text = Label_tel.Text
        box9_text = Label_shomareh_chek.Text
        box10_text = Label_shomareh_hesab.Text
        '-------------------------------------------------set mikonad nam font ha dar textbox jahat sabt dar database
        box1_font = RTrim(LTrim(Label_tarikh.Font.FontFamily.Name.ToString))
        box2_font = RTrim(LTrim(Label_shomareh_hesab_ma.Font.FontFamily.Name.ToString))
        box3_font = RTrim(LTrim(Label_nam_saheb_hesab.Font.FontFamily.Name.ToString))
        box4_font = RTrim(LTrim(label_adress.Font.FontFamily.Name.ToString))
        box5_font = RTrim(LTrim(Label_tarikh_chek.Font.FontFamily.Name.ToString))
        box6_font = RTrim(LTrim(Label_ril.Font.FontFamily.Name.ToString))
        box7_font = RTrim(LTrim(Label_nam_bank_va_shobeh.Font.FontFamily.Name.ToString))
        box8_font = RTrim(LTrim(Label_tel.Font.FontFamily.Name.ToString))
        box9_font = RTrim(LTrim(Label_shomareh_chek.Font.FontFamily.Name.ToString))
        box10_font = RTrim(LTrim(Label_shomareh_hesab.Font.FontFamily.Name.ToString))

        _active = False
        noe_report_chek = takdata_execute_table.tak_Data("select isnull(sum(1),0)+1 from report_chek")

        Dim image_name As String = Replace(name_image, name_server, "")


        Dim del As String
        del = "delete  dbo.report_chek  where name_report_chek =N'" & sql_matn(Combo_chek.Text) & "'  and noe_report_chek=2"
        ' The delete runs outside the Try, so if it throws, the handler ends before the insert and
        ' the reload.
        takdata_execute_table.sqlExecute(del)
        Dim sql As String
        sql = " INSERT INTO dbo.report_chek  (noe_report_chek,name_report_chek,name_image ,image_size,box1_size," & _
        "box2_size,box3_size,box4_size,box5_size, box6_size,box7_size,box8_size,box9_size,box10_size,box1_text," & _
        "box2_text,box3_text,box4_text,box5_text, box6_text,box7_text, box8_text,box9_text,box10_text,box1_font," & _
        "box2_font,box3_font,box4_font,box5_font, box6_font,box7_font, box8_font,box9_font,box10_font,active) " & _
        " VALUES  ('" & 2 & " ',N'" & sql_matn(name_report_chek) & "',N'" & sql_matn(image_name) & "','" & sql_matn(image_size) & "','" & sql_matn(box1_size) & "','" & _
        sql_matn(box2_size) & "','" & sql_matn(box3_size) & "','" & sql_matn(box4_size) & "','" & sql_matn(box5_size) & "','" & sql_matn(box6_size) & "','" & _
        sql_matn(box7_size) & "','" & sql_matn(box8_size) & "','" & sql_matn(box9_size) & "','" & sql_matn(box10_size) & "',N'" & _
        sql_matn(box1_text) & "',N'" & _
        sql_matn(box2_text) & "',N'" & sql_matn(box3_text) & "',N'" & sql_matn(box4_text) & "',N'" & sql_matn(box5_text) & "',N'" & sql_matn(box6_text) & "',N'" & _
        sql_matn(box7_text) & " ',N'" & sql_matn(box8_text) & "',N'" & sql_matn(box9_text) & "',N'" & sql_matn(box10_text) & "','" & _
        sql_matn(box1_font) & "','" & _
        sql_matn(box2_font) & "','" & sql_matn(box3_font) & "','" & sql_matn(box4_font) & "','" & sql_matn(box5_font) & "','" & sql_matn(box6_font) & "','" & _
        sql_matn(box7_font) & " ','" & sql_matn(box8_font) & "','" & sql_matn(box9_font) & "','" & sql_matn(box10_font) & "','" & _
        _active & "')"
        Try
            takdata_execute_table.sqlExecute(sql)

        Catch ex As Exception

        End Try
        ' As in save_all_vagozari, the combo is rebound and its last item selected, which loads
        ' that row's layout onto the labels.
        If ok_no = True Then
            '------------------------reload combobox ashena sazi

            Combo_chek.DataSource = takdata_execute_table.databasetable("select * from report_chek  where noe_report_chek=2")

            Combo_chek.SelectedIndex = Combo_chek.Items.Count - 1

        End If
    End Sub
    ''' <summary>
    ''' Packs one label's layout into a single string by concatenating five encoded numbers in a
    ''' fixed order: width, height, X, Y and font size. SelectedValueChanged depends on that order
    ''' when it reads them back as parts 1 to 5.
    ''' </summary>
    Public Function tarkib_kod_2(ByVal box As System.Windows.Forms.Label) As String
        Return tabdil_adad_be_kod(box.Width) & _
                tabdil_adad_be_kod(box.Height) & _
                tabdil_adad_be_kod(box.Location.X) & _
                tabdil_adad_be_kod(box.Location.Y) & _
                tabdil_adad_be_kod(box.Font.Size)
    End Function
   

 
    '---------------------------------------------------------------------------------------------------------------------------------------------------------------------print jabejai


    Private Sub button_print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button_print.Click
        ' Refills the labels with the values to print, replacing the layout's stored texts. The
        ' background image is removed for the print and put back afterwards, but nothing puts it
        ' back if printing throws.
        titr_label()
        Dim backimag As System.Drawing.Image
        backimag = Panel1.BackgroundImage

        Panel1.BackgroundImage = Nothing
       
        ' The order of these calls matters. panel_add moves the labels into Panel11, PrintPanel
        ' draws them into myBmp and returns them to Panel1, and Print then raises PrintPage, which
        ' draws myBmp.
        panel_add()
        PrintPanel()
        printDocument1.Print()
        Panel1.BackgroundImage = backimag
    End Sub
    '----------------------------Print jabejai
    Dim myBmp As System.Drawing.Bitmap
    ''' <summary>
    ''' Declared WithEvents so that printDocument1_PrintPage handles its pages. No printer settings
    ''' are changed here, so it uses the default ones.
    ''' </summary>
    WithEvents printDocument1 As New System.Drawing.Printing.PrintDocument()
    ReadOnly PPD As New System.Windows.Forms.PrintPreviewDialog()
    ''' <summary>
    ''' Draws myBmp once at the origin of the page graphics. HasMorePages stays False, so each Print
    ''' produces one page. myBmp is cleared afterwards, so a later Print without a new PrintPanel
    ''' makes DrawImage throw on Nothing, and the catch leaves the page blank.
    ''' </summary>
    Private Sub printDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printDocument1.PrintPage
        Try
            e.Graphics.DrawImage(myBmp, 0, 0)
        Catch ex As Exception

        End Try
        myBmp = Nothing
    End Sub
    Private Sub PrintPanel()
        ' The bitmap takes Panel11's display area, which panel_add set to Panel1's size.
        myBmp = New System.Drawing.Bitmap(Panel11.DisplayRectangle.Width, Panel11.DisplayRectangle.Height)
        Dim gg As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(myBmp)
        ' Outlines only a 400 by 200 rectangle at the top-left in white. The rest of the new
        ' bitmap stays transparent until the panel draws into it.
        gg.DrawRectangle(System.Drawing.Pens.White, New System.Drawing.Rectangle(0, 0, 400, 200))
        ' GetHdc locks the Graphics for GDI use, so ReleaseHdc must run before gg is used or
        ' disposed again.
        Dim hdc As IntPtr = gg.GetHdc()
        ' Panel11 is not placed on a form here, but reading Handle creates its window if needed,
        ' so the message has a target.
        SendMessage(Panel11.Handle, &H317, hdc, EDrawingOptions.PRF_CHILDREN Or EDrawingOptions.PRF_CLIENT Or EDrawingOptions.PRF_NONCLIENT Or EDrawingOptions.PRF_OWNED)
        gg.ReleaseHdc(hdc)
        gg.Dispose()
        gg = Nothing
        ' The bitmap now holds the labels, so they go back to Panel1, in the same order, where
        ' the editor shows them and they can be dragged again.
        Do While Panel11.Controls.Count > 0
            ' Adding index 0 to Panel1 removes it from Panel11, so the count drops by one each
            ' pass and index 0 is always the next label.
            Panel1.Controls.Add(Panel11.Controls(0))
        Loop
    End Sub

    ''' <summary>
    ''' Fills the printable labels with this check's values: the date from tarikh_roz, the layout
    ''' name or its tail, the options row's address, phone and company name, and the constructor's
    ''' values. One outer Try covers every step, so a failure stops at that label and the labels
    ''' after it keep their previous text.
    ''' </summary>
    Private Sub titr_label()
        '---------titr.---------------
        Try

            Label_tarikh.Text = tarikh_roz
            Try
                Dim a1 As Integer
                ' InStr is 1-based and returns 0 when the marker is absent, in which case the
                ' whole combo text is used.
                a1 = InStr(Combo_chek.Text, "جار")
                If a1 > 0 Then
                    ' Takes the text from the marker to the end. For example, with length 20 and
                    ' the marker at 11, Mid(…, 11, 10) returns characters 11 to 20.
                    Label_shomareh_hesab_ma.Text = Mid(Combo_chek.Text, a1, Len(Combo_chek.Text) - a1 + 1)

                Else
                    Label_shomareh_hesab_ma.Text = Combo_chek.Text
                End If
            Catch ex As Exception

            End Try

            ' isnull turns a NULL column into an empty string. top(1) has no ORDER BY, so the
            ' value comes from whichever options row the server returns first.
            label_adress.Text = takdata_execute_table.tak_Data("select isnull(adres,'') from (select top(1) adres FROM options) a ")
            Label_tel.Text = takdata_execute_table.tak_Data("select isnull(tel,'') from (select top(1) tel FROM options) a ")
            '------------------------------
            Label_nam_saheb_hesab.Text = takdata_execute_table.tak_Data("select isnull(name_sherkat,'') from (select top(1) name_sherkat FROM options) a ")

            Label_tarikh_chek.Text = _tarikh_chek
            ' N0 groups thousands and shows no decimals, using the current culture. For example,
            ' 1500000 shows as 1,500,000 where the separator is a comma. A non-numeric _ril throws
            ' here, which leaves the bank, check number, account, owner and serial labels unset.
            Label_ril.Text = String.Format("{0:N0}", Convert.ToDouble(_ril))
            Label_nam_bank_va_shobeh.Text = _nam_bank
            Label_shomareh_chek.Text = _shomareh_chek
            Label_shomareh_hesab.Text = _shomareh_jari
            Label_nam_saheb_chek.Text = _nam_saheb_chek
            label_shomareh_sryal.Text = _serial_chek
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Stores the check values in read-only fields, then seeds layouts for the tafzil names that
    ''' lack one. The combo is bound after that with its display and value members, and setting its
    ''' Text to nam_bank_ma selects the layout of that name if one exists.
    ''' </summary>
    Sub New(ByVal nam_bank_ma As String, ByVal tarikh_chek As String, ByVal shomareh_chek As String, ByVal shomareh_jari As String, ByVal nam_bank As String, ByVal serial_chek As String, ByVal nam_saheb_chek As String, ByVal ril As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _nam_bank_ma = nam_bank_ma
        _tarikh_chek = tarikh_chek
        _shomareh_chek = shomareh_chek
        _shomareh_jari = shomareh_jari
        _nam_bank = nam_bank
        _serial_chek = null_text(serial_chek)
        _nam_saheb_chek = nam_saheb_chek
        _ril = ril
        ' Runs while the labels still have their designer layout and name_image is still empty, so
        ' newly seeded rows copy that state.
        save_all_vagozari()
        Combo_chek.DataSource = takdata_execute_table.databasetable("select * from report_chek  where noe_report_chek=2")
        Combo_chek.DisplayMember = "name_report_chek"
        Combo_chek.ValueMember = "id"
        Combo_chek.Text = _nam_bank_ma
        titr_label()
        button_print.Focus()
    End Sub
    Dim _active As Boolean
    ReadOnly ok_no As Boolean = True
    Dim _chang As Boolean
    ''' <summary>
    ''' The getter always returns True and prints nothing. Any assignment, whatever its value,
    ''' prints at once. Unlike button_print_Click, it neither refills the labels through titr_label
    ''' nor removes the background image first.
    ''' </summary>
    Public Property print_start() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            panel_add()
            PrintPanel()
            printDocument1.Print()
        End Set
    End Property
    ''' <summary>
    ''' Values to print, set once in the constructor and copied onto the labels by titr_label.
    ''' </summary>
    ReadOnly _nam_bank_ma As String
    ReadOnly _tarikh_chek As String
    ReadOnly _shomareh_chek As String
    ReadOnly _shomareh_jari As String
    ReadOnly _nam_bank As String
    ReadOnly _serial_chek As String
    ReadOnly _nam_saheb_chek As String
    ReadOnly _ril As String


    ''' <summary>
    ''' Adding a control to another container removes it from its current parent. After this runs,
    ''' the labels belong to Panel11 and are no longer children of Panel1 until PrintPanel moves
    ''' them back. Their Location values are parent-relative, so they keep their places.
    ''' </summary>
    Private Sub panel_add()
        ' Label_nam_saheb_chek and label_shomareh_sryal are moved as well, so they are printed
        ' even though no layout stores them.
        Panel11.Controls.Add(Me.Label_tel)
        Panel11.Controls.Add(Me.Label_nam_saheb_chek)
        Panel11.Controls.Add(Me.label_shomareh_sryal)
        Panel11.Controls.Add(Me.Label_nam_bank_va_shobeh)
        Panel11.Controls.Add(Me.Label_nam_saheb_hesab)
        '---------------------------------------------------------------------
        Panel11.Controls.Add(Me.label_adress)
        Panel11.Controls.Add(Me.Label_tarikh_chek)
        Panel11.Controls.Add(Me.Label_shomareh_hesab)
        Panel11.Controls.Add(Me.Label_shomareh_chek)
        '--------------------------------------------------------------------label va txt kadr gozar
        Panel11.Controls.Add(Me.Label_tarikh)
        Panel11.Controls.Add(Me.Label_shomareh_hesab_ma)
        '----------------------------
        Panel11.Controls.Add(Me.Label_ril)
        ' Panel11 sits at 0,0 with no margin and takes Panel1's size, so the label coordinates and
        ' the bitmap in PrintPanel match Panel1's area.
        Panel11.Location = New System.Drawing.Point(0, 0)
        Panel11.Margin = New System.Windows.Forms.Padding(0)
        Panel11.Name = "Panel1"
        Panel11.Size = New System.Drawing.Size(Panel1.Size.Width, Panel1.Size.Height)
    End Sub
    ''' <summary>
    ''' Created in code and never added to a form here. It only holds the labels while they are
    ''' drawn into myBmp.
    ''' </summary>
    ReadOnly Panel11 As New System.Windows.Forms.Panel

End Class
