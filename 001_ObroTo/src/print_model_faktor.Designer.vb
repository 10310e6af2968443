<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_model_faktor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(print_model_faktor))
        Me.button_print = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label_kod_jens = New System.Windows.Forms.Label()
        Me.Label_ril_nakhales = New System.Windows.Forms.Label()
        Me.label_sang3 = New System.Windows.Forms.Label()
        Me.label_sang2 = New System.Windows.Forms.Label()
        Me.label_sang1 = New System.Windows.Forms.Label()
        Me.label_sang = New System.Windows.Forms.Label()
        Me.label_ssat = New System.Windows.Forms.Label()
        Me.Label_nerkh_roz = New System.Windows.Forms.Label()
        Me.label_sang5 = New System.Windows.Forms.Label()
        Me.Label_ril = New System.Windows.Forms.Label()
        Me.label_sang4 = New System.Windows.Forms.Label()
        Me.Label_nam_famil = New System.Windows.Forms.Label()
        Me.Label_nam_kala = New System.Windows.Forms.Label()
        Me.Label_pic_kala = New System.Windows.Forms.Label()
        Me.Label_shomareh = New System.Windows.Forms.Label()
        Me.Label_tarikh = New System.Windows.Forms.Label()
        Me.Label222 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.Button_font = New System.Windows.Forms.Button()
        Me.Panel_taghir = New System.Windows.Forms.Panel()
        Me.button_hazf = New System.Windows.Forms.Button()
        Me.Button_save = New System.Windows.Forms.Button()
        Me.CheckBox_pishfarz = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Combo_chek = New System.Windows.Forms.ComboBox()
        Me.Button_aks = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CheckBox_ba_sarfals = New System.Windows.Forms.CheckBox()
        Me.CheckBox_ba_safheh = New System.Windows.Forms.CheckBox()
        Me.Button_taghir = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel_taghir.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'button_print
        '
        Me.button_print.Location = New System.Drawing.Point(47, 7)
        Me.button_print.Name = "button_print"
        Me.button_print.Size = New System.Drawing.Size(75, 23)
        Me.button_print.TabIndex = 2
        Me.button_print.Text = "چاپ"
        Me.button_print.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Controls.Add(Me.Label_kod_jens)
        Me.Panel1.Controls.Add(Me.Label_ril_nakhales)
        Me.Panel1.Controls.Add(Me.label_sang3)
        Me.Panel1.Controls.Add(Me.label_sang2)
        Me.Panel1.Controls.Add(Me.label_sang1)
        Me.Panel1.Controls.Add(Me.label_sang)
        Me.Panel1.Controls.Add(Me.label_ssat)
        Me.Panel1.Controls.Add(Me.Label_nerkh_roz)
        Me.Panel1.Controls.Add(Me.label_sang5)
        Me.Panel1.Controls.Add(Me.Label_ril)
        Me.Panel1.Controls.Add(Me.label_sang4)
        Me.Panel1.Controls.Add(Me.Label_nam_famil)
        Me.Panel1.Controls.Add(Me.Label_nam_kala)
        Me.Panel1.Controls.Add(Me.Label_pic_kala)
        Me.Panel1.Controls.Add(Me.Label_shomareh)
        Me.Panel1.Controls.Add(Me.Label_tarikh)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1600, 897)
        Me.Panel1.TabIndex = 3
        '
        'Label_kod_jens
        '
        Me.Label_kod_jens.BackColor = System.Drawing.Color.White
        Me.Label_kod_jens.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_kod_jens.Font = New System.Drawing.Font("B Nazanin", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label_kod_jens.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_kod_jens.Location = New System.Drawing.Point(76, 261)
        Me.Label_kod_jens.Name = "Label_kod_jens"
        Me.Label_kod_jens.Size = New System.Drawing.Size(188, 29)
        Me.Label_kod_jens.TabIndex = 29
        Me.Label_kod_jens.Text = "123456789012      "
        Me.Label_kod_jens.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_kod_jens.UseCompatibleTextRendering = True
        '
        'Label_ril_nakhales
        '
        Me.Label_ril_nakhales.BackColor = System.Drawing.Color.Gainsboro
        Me.Label_ril_nakhales.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_ril_nakhales.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_ril_nakhales.Font = New System.Drawing.Font("B Traffic", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label_ril_nakhales.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_ril_nakhales.Location = New System.Drawing.Point(321, 253)
        Me.Label_ril_nakhales.Name = "Label_ril_nakhales"
        Me.Label_ril_nakhales.Size = New System.Drawing.Size(261, 37)
        Me.Label_ril_nakhales.TabIndex = 28
        Me.Label_ril_nakhales.Text = "مبلغ  5,235,685,546   ریال"
        Me.Label_ril_nakhales.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_ril_nakhales.UseCompatibleTextRendering = True
        '
        'label_sang3
        '
        Me.label_sang3.BackColor = System.Drawing.Color.White
        Me.label_sang3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label_sang3.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label_sang3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.label_sang3.Location = New System.Drawing.Point(270, 380)
        Me.label_sang3.Name = "label_sang3"
        Me.label_sang3.Size = New System.Drawing.Size(312, 29)
        Me.label_sang3.TabIndex = 27
        Me.label_sang3.Text = "سود                                        1.326.523   ریال"
        Me.label_sang3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.label_sang3.UseCompatibleTextRendering = True
        '
        'label_sang2
        '
        Me.label_sang2.BackColor = System.Drawing.Color.White
        Me.label_sang2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label_sang2.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label_sang2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.label_sang2.Location = New System.Drawing.Point(270, 350)
        Me.label_sang2.Name = "label_sang2"
        Me.label_sang2.Size = New System.Drawing.Size(312, 29)
        Me.label_sang2.TabIndex = 26
        Me.label_sang2.Text = "زمرد                                 2/12             10            "
        Me.label_sang2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.label_sang2.UseCompatibleTextRendering = True
        '
        'label_sang1
        '
        Me.label_sang1.BackColor = System.Drawing.Color.White
        Me.label_sang1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label_sang1.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label_sang1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.label_sang1.Location = New System.Drawing.Point(270, 320)
        Me.label_sang1.Name = "label_sang1"
        Me.label_sang1.Size = New System.Drawing.Size(312, 29)
        Me.label_sang1.TabIndex = 25
        Me.label_sang1.Text = "برلیان                              3/45             5            "
        Me.label_sang1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.label_sang1.UseCompatibleTextRendering = True
        '
        'label_sang
        '
        Me.label_sang.BackColor = System.Drawing.Color.White
        Me.label_sang.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label_sang.Font = New System.Drawing.Font("B Titr", 13.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.label_sang.ForeColor = System.Drawing.SystemColors.ControlText
        Me.label_sang.Location = New System.Drawing.Point(270, 290)
        Me.label_sang.Name = "label_sang"
        Me.label_sang.Size = New System.Drawing.Size(312, 29)
        Me.label_sang.TabIndex = 24
        Me.label_sang.Text = "نام سنگ                        وزن          تعداد            "
        Me.label_sang.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.label_sang.UseCompatibleTextRendering = True
        '
        'label_ssat
        '
        Me.label_ssat.BackColor = System.Drawing.Color.White
        Me.label_ssat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label_ssat.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label_ssat.Location = New System.Drawing.Point(469, 76)
        Me.label_ssat.Name = "label_ssat"
        Me.label_ssat.Size = New System.Drawing.Size(104, 25)
        Me.label_ssat.TabIndex = 23
        Me.label_ssat.Text = "ق ب : 01:06"
        Me.label_ssat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.label_ssat.UseCompatibleTextRendering = True
        '
        'Label_nerkh_roz
        '
        Me.Label_nerkh_roz.AutoSize = True
        Me.Label_nerkh_roz.BackColor = System.Drawing.Color.Black
        Me.Label_nerkh_roz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_nerkh_roz.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_nerkh_roz.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label_nerkh_roz.Location = New System.Drawing.Point(182, 148)
        Me.Label_nerkh_roz.Name = "Label_nerkh_roz"
        Me.Label_nerkh_roz.Size = New System.Drawing.Size(252, 31)
        Me.Label_nerkh_roz.TabIndex = 15
        Me.Label_nerkh_roz.Text = "قیمت هرگرم  طلا بدون اجرت  1020150 ریال"
        Me.Label_nerkh_roz.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_nerkh_roz.UseCompatibleTextRendering = True
        '
        'label_sang5
        '
        Me.label_sang5.BackColor = System.Drawing.Color.White
        Me.label_sang5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label_sang5.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label_sang5.Location = New System.Drawing.Point(270, 440)
        Me.label_sang5.Name = "label_sang5"
        Me.label_sang5.Size = New System.Drawing.Size(312, 29)
        Me.label_sang5.TabIndex = 18
        Me.label_sang5.Text = "مالیات 9% ارزش افزوده      652.326.523   ریال"
        Me.label_sang5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.label_sang5.UseCompatibleTextRendering = True
        '
        'Label_ril
        '
        Me.Label_ril.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Label_ril.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label_ril.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_ril.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_ril.Font = New System.Drawing.Font("B Traffic", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label_ril.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label_ril.Location = New System.Drawing.Point(321, 470)
        Me.Label_ril.Name = "Label_ril"
        Me.Label_ril.Size = New System.Drawing.Size(261, 37)
        Me.Label_ril.TabIndex = 17
        Me.Label_ril.Text = "مبلغ  5,235,685,546   ریال"
        Me.Label_ril.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_ril.UseCompatibleTextRendering = True
        '
        'label_sang4
        '
        Me.label_sang4.BackColor = System.Drawing.Color.White
        Me.label_sang4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label_sang4.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label_sang4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.label_sang4.Location = New System.Drawing.Point(270, 410)
        Me.label_sang4.Name = "label_sang4"
        Me.label_sang4.Size = New System.Drawing.Size(312, 29)
        Me.label_sang4.TabIndex = 19
        Me.label_sang4.Text = "تخفیف                                   (2652.365)  ریال"
        Me.label_sang4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.label_sang4.UseCompatibleTextRendering = True
        '
        'Label_nam_famil
        '
        Me.Label_nam_famil.BackColor = System.Drawing.Color.White
        Me.Label_nam_famil.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_nam_famil.Font = New System.Drawing.Font("B Mehr", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_nam_famil.Location = New System.Drawing.Point(73, 105)
        Me.Label_nam_famil.Name = "Label_nam_famil"
        Me.Label_nam_famil.Size = New System.Drawing.Size(520, 37)
        Me.Label_nam_famil.TabIndex = 21
        Me.Label_nam_famil.Text = "نام و نام خانوادگی  :  آقای  کامران  نیکو"
        Me.Label_nam_famil.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label_nam_famil.UseCompatibleTextRendering = True
        '
        'Label_nam_kala
        '
        Me.Label_nam_kala.BackColor = System.Drawing.Color.White
        Me.Label_nam_kala.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_nam_kala.Font = New System.Drawing.Font("B Homa", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_nam_kala.Location = New System.Drawing.Point(65, 179)
        Me.Label_nam_kala.Name = "Label_nam_kala"
        Me.Label_nam_kala.Size = New System.Drawing.Size(517, 64)
        Me.Label_nam_kala.TabIndex = 11
        Me.Label_nam_kala.Text = "سرویس جواهرات  برلیان  یاقوت نشان  مدل ایتالیائی  ( عیار 75 ) وزن (25.23 ) گرم"
        Me.Label_nam_kala.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label_nam_kala.UseCompatibleTextRendering = True
        '
        'Label_pic_kala
        '
        Me.Label_pic_kala.BackColor = System.Drawing.Color.Transparent
        Me.Label_pic_kala.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_pic_kala.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label_pic_kala.Image = CType(resources.GetObject("Label_pic_kala.Image"), System.Drawing.Image)
        Me.Label_pic_kala.Location = New System.Drawing.Point(76, 290)
        Me.Label_pic_kala.Name = "Label_pic_kala"
        Me.Label_pic_kala.Size = New System.Drawing.Size(191, 134)
        Me.Label_pic_kala.TabIndex = 20
        Me.Label_pic_kala.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_pic_kala.UseCompatibleTextRendering = True
        '
        'Label_shomareh
        '
        Me.Label_shomareh.BackColor = System.Drawing.Color.White
        Me.Label_shomareh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_shomareh.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label_shomareh.Location = New System.Drawing.Point(441, 51)
        Me.Label_shomareh.Name = "Label_shomareh"
        Me.Label_shomareh.Size = New System.Drawing.Size(152, 25)
        Me.Label_shomareh.TabIndex = 19
        Me.Label_shomareh.Text = "شماره : 25462"
        Me.Label_shomareh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_shomareh.UseCompatibleTextRendering = True
        '
        'Label_tarikh
        '
        Me.Label_tarikh.BackColor = System.Drawing.Color.White
        Me.Label_tarikh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_tarikh.Font = New System.Drawing.Font("B Nazanin", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label_tarikh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_tarikh.Location = New System.Drawing.Point(65, 87)
        Me.Label_tarikh.Name = "Label_tarikh"
        Me.Label_tarikh.Size = New System.Drawing.Size(130, 28)
        Me.Label_tarikh.TabIndex = 20
        Me.Label_tarikh.Text = "1338/01/15"
        Me.Label_tarikh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_tarikh.UseCompatibleTextRendering = True
        '
        'Label222
        '
        Me.Label222.BackColor = System.Drawing.Color.Transparent
        Me.Label222.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label222.Font = New System.Drawing.Font("B Koodak", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label222.ForeColor = System.Drawing.Color.DarkMagenta
        Me.Label222.Location = New System.Drawing.Point(0, 95)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(967, 50)
        Me.Label222.TabIndex = 12
        Me.Label222.Text = resources.GetString("Label222.Text")
        Me.Label222.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label222.UseCompatibleTextRendering = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(416, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "+سایز طول"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(416, 47)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "- سایز طول"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.BackgroundImage"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(325, 47)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 16
        Me.Button4.Text = "- سایز عرض"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(325, 18)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 15
        Me.Button3.Text = "+ سایز عرض"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button_font
        '
        Me.Button_font.Location = New System.Drawing.Point(220, 36)
        Me.Button_font.Name = "Button_font"
        Me.Button_font.Size = New System.Drawing.Size(75, 23)
        Me.Button_font.TabIndex = 24
        Me.Button_font.Text = "فونت"
        Me.Button_font.UseVisualStyleBackColor = True
        '
        'Panel_taghir
        '
        Me.Panel_taghir.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_taghir.BackColor = System.Drawing.Color.BurlyWood
        Me.Panel_taghir.Controls.Add(Me.Label222)
        Me.Panel_taghir.Controls.Add(Me.button_hazf)
        Me.Panel_taghir.Controls.Add(Me.Button_save)
        Me.Panel_taghir.Controls.Add(Me.CheckBox_pishfarz)
        Me.Panel_taghir.Controls.Add(Me.Label2)
        Me.Panel_taghir.Controls.Add(Me.Combo_chek)
        Me.Panel_taghir.Controls.Add(Me.Button_aks)
        Me.Panel_taghir.Controls.Add(Me.Button_font)
        Me.Panel_taghir.Controls.Add(Me.Button1)
        Me.Panel_taghir.Controls.Add(Me.Button2)
        Me.Panel_taghir.Controls.Add(Me.Button4)
        Me.Panel_taghir.Controls.Add(Me.Button3)
        Me.Panel_taghir.Location = New System.Drawing.Point(15, 415)
        Me.Panel_taghir.Name = "Panel_taghir"
        Me.Panel_taghir.Size = New System.Drawing.Size(973, 145)
        Me.Panel_taghir.TabIndex = 25
        Me.Panel_taghir.Visible = False
        '
        'button_hazf
        '
        Me.button_hazf.Location = New System.Drawing.Point(657, 45)
        Me.button_hazf.Name = "button_hazf"
        Me.button_hazf.Size = New System.Drawing.Size(75, 23)
        Me.button_hazf.TabIndex = 31
        Me.button_hazf.Text = "حذف مدل"
        Me.button_hazf.UseVisualStyleBackColor = True
        '
        'Button_save
        '
        Me.Button_save.Location = New System.Drawing.Point(552, 47)
        Me.Button_save.Name = "Button_save"
        Me.Button_save.Size = New System.Drawing.Size(75, 23)
        Me.Button_save.TabIndex = 30
        Me.Button_save.Text = "ذخیره مدل"
        Me.Button_save.UseVisualStyleBackColor = True
        '
        'CheckBox_pishfarz
        '
        Me.CheckBox_pishfarz.AutoSize = True
        Me.CheckBox_pishfarz.Location = New System.Drawing.Point(759, 51)
        Me.CheckBox_pishfarz.Name = "CheckBox_pishfarz"
        Me.CheckBox_pishfarz.Size = New System.Drawing.Size(68, 17)
        Me.CheckBox_pishfarz.TabIndex = 29
        Me.CheckBox_pishfarz.Text = "پیش فرض"
        Me.CheckBox_pishfarz.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(756, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "انتخاب مدل چاپ ذخیره شده"
        '
        'Combo_chek
        '
        Me.Combo_chek.FormattingEnabled = True
        Me.Combo_chek.Location = New System.Drawing.Point(552, 20)
        Me.Combo_chek.Name = "Combo_chek"
        Me.Combo_chek.Size = New System.Drawing.Size(340, 21)
        Me.Combo_chek.TabIndex = 26
        '
        'Button_aks
        '
        Me.Button_aks.Location = New System.Drawing.Point(70, 36)
        Me.Button_aks.Name = "Button_aks"
        Me.Button_aks.Size = New System.Drawing.Size(75, 23)
        Me.Button_aks.TabIndex = 25
        Me.Button_aks.Text = "مدل جدید"
        Me.Button_aks.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.AutoScroll = True
        Me.Panel4.AutoScrollMinSize = New System.Drawing.Size(1600, 900)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Location = New System.Drawing.Point(6, 19)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(990, 337)
        Me.Panel4.TabIndex = 26
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel_taghir)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 69)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1023, 586)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.BurlyWood
        Me.Panel2.Controls.Add(Me.CheckBox_ba_sarfals)
        Me.Panel2.Controls.Add(Me.CheckBox_ba_safheh)
        Me.Panel2.Controls.Add(Me.Button_taghir)
        Me.Panel2.Controls.Add(Me.button_print)
        Me.Panel2.Location = New System.Drawing.Point(15, 362)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(970, 36)
        Me.Panel2.TabIndex = 27
        '
        'CheckBox_ba_sarfals
        '
        Me.CheckBox_ba_sarfals.AutoSize = True
        Me.CheckBox_ba_sarfals.Location = New System.Drawing.Point(295, 7)
        Me.CheckBox_ba_sarfals.Name = "CheckBox_ba_sarfals"
        Me.CheckBox_ba_sarfals.Size = New System.Drawing.Size(98, 17)
        Me.CheckBox_ba_sarfals.TabIndex = 31
        Me.CheckBox_ba_sarfals.Text = "چاپ با  نام  آیتم"
        Me.CheckBox_ba_sarfals.UseVisualStyleBackColor = True
        '
        'CheckBox_ba_safheh
        '
        Me.CheckBox_ba_safheh.AutoSize = True
        Me.CheckBox_ba_safheh.Location = New System.Drawing.Point(451, 10)
        Me.CheckBox_ba_safheh.Name = "CheckBox_ba_safheh"
        Me.CheckBox_ba_safheh.Size = New System.Drawing.Size(116, 17)
        Me.CheckBox_ba_safheh.TabIndex = 30
        Me.CheckBox_ba_safheh.Text = "چاپ با تصویر صفحه"
        Me.CheckBox_ba_safheh.UseVisualStyleBackColor = True
        '
        'Button_taghir
        '
        Me.Button_taghir.Location = New System.Drawing.Point(870, 3)
        Me.Button_taghir.Name = "Button_taghir"
        Me.Button_taghir.Size = New System.Drawing.Size(75, 23)
        Me.Button_taghir.TabIndex = 3
        Me.Button_taghir.Text = "تغییرات چاپ"
        Me.Button_taghir.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.SandyBrown
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("B Titr", 18.75!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1023, 58)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "فرم ایجاد نمونه های جدید جهت چاپ فاکتور (طلا و جواهر )/ویرایش نمونه فاکتور / چاپ" & _
    " فاکتور"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label1.UseCompatibleTextRendering = True
        '
        'print_model_faktor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScrollMargin = New System.Drawing.Size(1600, 900)
        Me.AutoSize = True
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "print_model_faktor"
        Me.Size = New System.Drawing.Size(1050, 669)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel_taghir.ResumeLayout(False)
        Me.Panel_taghir.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents button_print As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label_nam_kala As System.Windows.Forms.Label
    Friend WithEvents Label222 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents label_sang4 As System.Windows.Forms.Label
    Friend WithEvents Label_nerkh_roz As System.Windows.Forms.Label
    Friend WithEvents Label_ril As System.Windows.Forms.Label
    Friend WithEvents label_sang5 As System.Windows.Forms.Label
    Friend WithEvents Label_tarikh As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label_shomareh As System.Windows.Forms.Label
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents Button_font As System.Windows.Forms.Button
    Friend WithEvents Panel_taghir As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_aks As System.Windows.Forms.Button
    Friend WithEvents Button_save As System.Windows.Forms.Button
    Friend WithEvents CheckBox_pishfarz As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Combo_chek As System.Windows.Forms.ComboBox
    Friend WithEvents button_hazf As System.Windows.Forms.Button
    Friend WithEvents Label_nam_famil As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button_taghir As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_ba_safheh As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_ba_sarfals As System.Windows.Forms.CheckBox
    Friend WithEvents Label_ril_nakhales As System.Windows.Forms.Label
    Friend WithEvents label_sang3 As System.Windows.Forms.Label
    Friend WithEvents label_sang2 As System.Windows.Forms.Label
    Friend WithEvents label_sang1 As System.Windows.Forms.Label
    Friend WithEvents label_sang As System.Windows.Forms.Label
    Friend WithEvents label_ssat As System.Windows.Forms.Label
    Friend WithEvents Label_kod_jens As System.Windows.Forms.Label
    Friend WithEvents Label_pic_kala As System.Windows.Forms.Label

End Class
