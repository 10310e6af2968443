<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_model_vagozai_chek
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(print_model_vagozai_chek))
        Me.button_print = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label_tel = New System.Windows.Forms.Label()
        Me.Label_nam_saheb_chek = New System.Windows.Forms.Label()
        Me.label_shomareh_sryal = New System.Windows.Forms.Label()
        Me.Label_nam_bank_va_shobeh = New System.Windows.Forms.Label()
        Me.Label_nam_saheb_hesab = New System.Windows.Forms.Label()
        Me.label_adress = New System.Windows.Forms.Label()
        Me.Label_tarikh_chek = New System.Windows.Forms.Label()
        Me.Label_shomareh_hesab = New System.Windows.Forms.Label()
        Me.Label_shomareh_chek = New System.Windows.Forms.Label()
        Me.Label_tarikh = New System.Windows.Forms.Label()
        Me.Label_shomareh_hesab_ma = New System.Windows.Forms.Label()
        Me.Label_ril = New System.Windows.Forms.Label()
        Me.Label222 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.Button_font = New System.Windows.Forms.Button()
        Me.Panel_taghir = New System.Windows.Forms.Panel()
        Me.Button_save = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Combo_chek = New System.Windows.Forms.ComboBox()
        Me.Button_aks = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel_taghir.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'button_print
        '
        Me.button_print.Location = New System.Drawing.Point(13, 3)
        Me.button_print.Name = "button_print"
        Me.button_print.Size = New System.Drawing.Size(75, 23)
        Me.button_print.TabIndex = 2
        Me.button_print.Text = "چاپ آزمایشی"
        Me.button_print.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Controls.Add(Me.Label_tel)
        Me.Panel1.Controls.Add(Me.Label_nam_saheb_chek)
        Me.Panel1.Controls.Add(Me.label_shomareh_sryal)
        Me.Panel1.Controls.Add(Me.Label_nam_bank_va_shobeh)
        Me.Panel1.Controls.Add(Me.Label_nam_saheb_hesab)
        Me.Panel1.Controls.Add(Me.label_adress)
        Me.Panel1.Controls.Add(Me.Label_tarikh_chek)
        Me.Panel1.Controls.Add(Me.Label_shomareh_hesab)
        Me.Panel1.Controls.Add(Me.Label_shomareh_chek)
        Me.Panel1.Controls.Add(Me.Label_tarikh)
        Me.Panel1.Controls.Add(Me.Label_shomareh_hesab_ma)
        Me.Panel1.Controls.Add(Me.Label_ril)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1100, 550)
        Me.Panel1.TabIndex = 3
        '
        'Label_tel
        '
        Me.Label_tel.BackColor = System.Drawing.Color.Transparent
        Me.Label_tel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_tel.Font = New System.Drawing.Font("B nazanin", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_tel.Location = New System.Drawing.Point(13, 114)
        Me.Label_tel.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_tel.Name = "Label_tel"
        Me.Label_tel.Size = New System.Drawing.Size(172, 28)
        Me.Label_tel.TabIndex = 24
        Me.Label_tel.Text = "11112222"
        Me.Label_tel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_tel.UseCompatibleTextRendering = True
        '
        'Label_nam_saheb_chek
        '
        Me.Label_nam_saheb_chek.BackColor = System.Drawing.Color.Transparent
        Me.Label_nam_saheb_chek.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_nam_saheb_chek.Font = New System.Drawing.Font("B nazanin", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_nam_saheb_chek.Location = New System.Drawing.Point(0, 26)
        Me.Label_nam_saheb_chek.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_nam_saheb_chek.Name = "Label_nam_saheb_chek"
        Me.Label_nam_saheb_chek.Size = New System.Drawing.Size(185, 26)
        Me.Label_nam_saheb_chek.TabIndex = 23
        Me.Label_nam_saheb_chek.Text = "عهده آقای"
        Me.Label_nam_saheb_chek.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_nam_saheb_chek.UseCompatibleTextRendering = True
        '
        'label_shomareh_sryal
        '
        Me.label_shomareh_sryal.BackColor = System.Drawing.Color.Black
        Me.label_shomareh_sryal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label_shomareh_sryal.Font = New System.Drawing.Font("B nazanin", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.label_shomareh_sryal.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.label_shomareh_sryal.Location = New System.Drawing.Point(0, 0)
        Me.label_shomareh_sryal.Margin = New System.Windows.Forms.Padding(0)
        Me.label_shomareh_sryal.Name = "label_shomareh_sryal"
        Me.label_shomareh_sryal.Size = New System.Drawing.Size(115, 26)
        Me.label_shomareh_sryal.TabIndex = 22
        Me.label_shomareh_sryal.Text = "1307"
        Me.label_shomareh_sryal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.label_shomareh_sryal.UseCompatibleTextRendering = True
        '
        'Label_nam_bank_va_shobeh
        '
        Me.Label_nam_bank_va_shobeh.BackColor = System.Drawing.Color.Transparent
        Me.Label_nam_bank_va_shobeh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_nam_bank_va_shobeh.Font = New System.Drawing.Font("B Zar", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_nam_bank_va_shobeh.Location = New System.Drawing.Point(226, 186)
        Me.Label_nam_bank_va_shobeh.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_nam_bank_va_shobeh.Name = "Label_nam_bank_va_shobeh"
        Me.Label_nam_bank_va_shobeh.Size = New System.Drawing.Size(161, 35)
        Me.Label_nam_bank_va_shobeh.TabIndex = 21
        Me.Label_nam_bank_va_shobeh.Text = "ملی کوهسنگی"
        Me.Label_nam_bank_va_shobeh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_nam_bank_va_shobeh.UseCompatibleTextRendering = True
        '
        'Label_nam_saheb_hesab
        '
        Me.Label_nam_saheb_hesab.BackColor = System.Drawing.Color.Transparent
        Me.Label_nam_saheb_hesab.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_nam_saheb_hesab.Font = New System.Drawing.Font("B Titr", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_nam_saheb_hesab.Location = New System.Drawing.Point(-163, 85)
        Me.Label_nam_saheb_hesab.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_nam_saheb_hesab.Name = "Label_nam_saheb_hesab"
        Me.Label_nam_saheb_hesab.Size = New System.Drawing.Size(479, 26)
        Me.Label_nam_saheb_hesab.TabIndex = 11
        Me.Label_nam_saheb_hesab.Text = "شرکت نمونه ایران"
        Me.Label_nam_saheb_hesab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_nam_saheb_hesab.UseCompatibleTextRendering = True
        '
        'label_adress
        '
        Me.label_adress.BackColor = System.Drawing.Color.Transparent
        Me.label_adress.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label_adress.Font = New System.Drawing.Font("B Tehran", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.label_adress.Location = New System.Drawing.Point(218, 107)
        Me.label_adress.Margin = New System.Windows.Forms.Padding(0)
        Me.label_adress.Name = "label_adress"
        Me.label_adress.Size = New System.Drawing.Size(401, 35)
        Me.label_adress.TabIndex = 15
        Me.label_adress.Text = "شهر نمونه - خیابان نمونه"
        Me.label_adress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.label_adress.UseCompatibleTextRendering = True
        '
        'Label_tarikh_chek
        '
        Me.Label_tarikh_chek.BackColor = System.Drawing.Color.Transparent
        Me.Label_tarikh_chek.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_tarikh_chek.Font = New System.Drawing.Font("B nazanin", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_tarikh_chek.Location = New System.Drawing.Point(668, 186)
        Me.Label_tarikh_chek.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_tarikh_chek.Name = "Label_tarikh_chek"
        Me.Label_tarikh_chek.Size = New System.Drawing.Size(74, 26)
        Me.Label_tarikh_chek.TabIndex = 16
        Me.Label_tarikh_chek.Text = "1394/09/09"
        Me.Label_tarikh_chek.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_tarikh_chek.UseCompatibleTextRendering = True
        '
        'Label_shomareh_hesab
        '
        Me.Label_shomareh_hesab.BackColor = System.Drawing.Color.Transparent
        Me.Label_shomareh_hesab.Font = New System.Drawing.Font("B nazanin", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_shomareh_hesab.Location = New System.Drawing.Point(387, 185)
        Me.Label_shomareh_hesab.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_shomareh_hesab.Name = "Label_shomareh_hesab"
        Me.Label_shomareh_hesab.Size = New System.Drawing.Size(159, 35)
        Me.Label_shomareh_hesab.TabIndex = 20
        Me.Label_shomareh_hesab.Text = "8888889999999"
        Me.Label_shomareh_hesab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_shomareh_hesab.UseCompatibleTextRendering = True
        '
        'Label_shomareh_chek
        '
        Me.Label_shomareh_chek.BackColor = System.Drawing.Color.Transparent
        Me.Label_shomareh_chek.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_shomareh_chek.Font = New System.Drawing.Font("B nazanin", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_shomareh_chek.Location = New System.Drawing.Point(549, 190)
        Me.Label_shomareh_chek.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_shomareh_chek.Name = "Label_shomareh_chek"
        Me.Label_shomareh_chek.Size = New System.Drawing.Size(119, 25)
        Me.Label_shomareh_chek.TabIndex = 19
        Me.Label_shomareh_chek.Text = "8975865421"
        Me.Label_shomareh_chek.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_shomareh_chek.UseCompatibleTextRendering = True
        '
        'Label_tarikh
        '
        Me.Label_tarikh.BackColor = System.Drawing.Color.Transparent
        Me.Label_tarikh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_tarikh.Font = New System.Drawing.Font("B nazanin", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_tarikh.ForeColor = System.Drawing.SystemColors.MenuText
        Me.Label_tarikh.Location = New System.Drawing.Point(586, 17)
        Me.Label_tarikh.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_tarikh.Name = "Label_tarikh"
        Me.Label_tarikh.Size = New System.Drawing.Size(128, 26)
        Me.Label_tarikh.TabIndex = 20
        Me.Label_tarikh.Text = "1338/01/15"
        Me.Label_tarikh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_tarikh.UseCompatibleTextRendering = True
        '
        'Label_shomareh_hesab_ma
        '
        Me.Label_shomareh_hesab_ma.BackColor = System.Drawing.Color.Transparent
        Me.Label_shomareh_hesab_ma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_shomareh_hesab_ma.Font = New System.Drawing.Font("B nazanin", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_shomareh_hesab_ma.Location = New System.Drawing.Point(431, 81)
        Me.Label_shomareh_hesab_ma.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_shomareh_hesab_ma.Name = "Label_shomareh_hesab_ma"
        Me.Label_shomareh_hesab_ma.Size = New System.Drawing.Size(228, 30)
        Me.Label_shomareh_hesab_ma.TabIndex = 17
        Me.Label_shomareh_hesab_ma.Text = "5001"
        Me.Label_shomareh_hesab_ma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_shomareh_hesab_ma.UseCompatibleTextRendering = True
        '
        'Label_ril
        '
        Me.Label_ril.BackColor = System.Drawing.Color.Black
        Me.Label_ril.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_ril.Font = New System.Drawing.Font("B nazanin", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_ril.ForeColor = System.Drawing.SystemColors.Window
        Me.Label_ril.Location = New System.Drawing.Point(35, 192)
        Me.Label_ril.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_ril.Name = "Label_ril"
        Me.Label_ril.Size = New System.Drawing.Size(191, 29)
        Me.Label_ril.TabIndex = 19
        Me.Label_ril.Text = "15/558/880"
        Me.Label_ril.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_ril.UseCompatibleTextRendering = True
        '
        'Label222
        '
        Me.Label222.BackColor = System.Drawing.Color.Transparent
        Me.Label222.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label222.Font = New System.Drawing.Font("B Koodak", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label222.ForeColor = System.Drawing.Color.DarkMagenta
        Me.Label222.Location = New System.Drawing.Point(0, 95)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(1350, 50)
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
        Me.Panel_taghir.BackColor = System.Drawing.Color.Peru
        Me.Panel_taghir.Controls.Add(Me.Label222)
        Me.Panel_taghir.Controls.Add(Me.Button_save)
        Me.Panel_taghir.Controls.Add(Me.Label2)
        Me.Panel_taghir.Controls.Add(Me.Combo_chek)
        Me.Panel_taghir.Controls.Add(Me.Button_aks)
        Me.Panel_taghir.Controls.Add(Me.Button_font)
        Me.Panel_taghir.Controls.Add(Me.Button1)
        Me.Panel_taghir.Controls.Add(Me.Button2)
        Me.Panel_taghir.Controls.Add(Me.Button4)
        Me.Panel_taghir.Controls.Add(Me.Button3)
        Me.Panel_taghir.Location = New System.Drawing.Point(15, 575)
        Me.Panel_taghir.Name = "Panel_taghir"
        Me.Panel_taghir.Size = New System.Drawing.Size(1353, 145)
        Me.Panel_taghir.TabIndex = 25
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
        Me.Button_aks.Text = "دریافت عکس"
        Me.Button_aks.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.AutoScroll = True
        Me.Panel4.AutoScrollMinSize = New System.Drawing.Size(1600, 900)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Location = New System.Drawing.Point(6, 19)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1352, 508)
        Me.Panel4.TabIndex = 26
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel_taghir)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 69)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1376, 726)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Peru
        Me.Panel2.Controls.Add(Me.button_print)
        Me.Panel2.Location = New System.Drawing.Point(15, 533)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1353, 36)
        Me.Panel2.TabIndex = 27
        '
        'print_model_vagozai_chek
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScrollMargin = New System.Drawing.Size(1600, 900)
        Me.AutoSize = True
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "print_model_vagozai_chek"
        Me.Size = New System.Drawing.Size(1411, 800)
        Me.Panel1.ResumeLayout(False)
        Me.Panel_taghir.ResumeLayout(False)
        Me.Panel_taghir.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents button_print As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label_nam_saheb_hesab As System.Windows.Forms.Label
    Friend WithEvents Label222 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label_ril As System.Windows.Forms.Label
    Friend WithEvents label_adress As System.Windows.Forms.Label
    Friend WithEvents Label_tarikh_chek As System.Windows.Forms.Label
    Friend WithEvents Label_shomareh_hesab_ma As System.Windows.Forms.Label
    Friend WithEvents Label_tarikh As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label_shomareh_chek As System.Windows.Forms.Label
    Friend WithEvents Label_shomareh_hesab As System.Windows.Forms.Label
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents Button_font As System.Windows.Forms.Button
    Friend WithEvents Panel_taghir As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_aks As System.Windows.Forms.Button
    Friend WithEvents Button_save As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Combo_chek As System.Windows.Forms.ComboBox
    Friend WithEvents Label_nam_bank_va_shobeh As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label_nam_saheb_chek As System.Windows.Forms.Label
    Friend WithEvents label_shomareh_sryal As System.Windows.Forms.Label
    Friend WithEvents Label_tel As System.Windows.Forms.Label

End Class
