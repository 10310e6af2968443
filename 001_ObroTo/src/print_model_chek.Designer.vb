<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class print_model_chek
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(print_model_chek))
        Me.button_print = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label_faghed_khat_khordegi = New System.Windows.Forms.Label()
        Me.Label_ril_harf_ril = New System.Windows.Forms.Label()
        Me.Label_dar_vajeh = New System.Windows.Forms.Label()
        Me.Label_ril_harf_toman = New System.Windows.Forms.Label()
        Me.Label_sayer2 = New System.Windows.Forms.Label()
        Me.Label_poshtiban_darad = New System.Windows.Forms.Label()
        Me.Label_sayer1 = New System.Windows.Forms.Label()
        Me.Label_tarikh_adad = New System.Windows.Forms.Label()
        Me.Label_tarikh_h = New System.Windows.Forms.Label()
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
        Me.button_hazf = New System.Windows.Forms.Button()
        Me.Button_save = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Combo_chek = New System.Windows.Forms.ComboBox()
        Me.Button_aks = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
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
        Me.button_print.Location = New System.Drawing.Point(13, 3)
        Me.button_print.Name = "button_print"
        Me.button_print.Size = New System.Drawing.Size(75, 23)
        Me.button_print.TabIndex = 2
        Me.button_print.Text = "چاپ"
        Me.button_print.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Controls.Add(Me.Label_faghed_khat_khordegi)
        Me.Panel1.Controls.Add(Me.Label_ril_harf_ril)
        Me.Panel1.Controls.Add(Me.Label_dar_vajeh)
        Me.Panel1.Controls.Add(Me.Label_ril_harf_toman)
        Me.Panel1.Controls.Add(Me.Label_sayer2)
        Me.Panel1.Controls.Add(Me.Label_poshtiban_darad)
        Me.Panel1.Controls.Add(Me.Label_sayer1)
        Me.Panel1.Controls.Add(Me.Label_tarikh_adad)
        Me.Panel1.Controls.Add(Me.Label_tarikh_h)
        Me.Panel1.Controls.Add(Me.Label_ril)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1600, 897)
        Me.Panel1.TabIndex = 3
        '
        'Label_faghed_khat_khordegi
        '
        Me.Label_faghed_khat_khordegi.BackColor = System.Drawing.Color.Transparent
        Me.Label_faghed_khat_khordegi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_faghed_khat_khordegi.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_faghed_khat_khordegi.Location = New System.Drawing.Point(41, 285)
        Me.Label_faghed_khat_khordegi.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_faghed_khat_khordegi.Name = "Label_faghed_khat_khordegi"
        Me.Label_faghed_khat_khordegi.Size = New System.Drawing.Size(204, 25)
        Me.Label_faghed_khat_khordegi.TabIndex = 21
        Me.Label_faghed_khat_khordegi.Text = "این چک فاقد خط خوردگی است"
        Me.Label_faghed_khat_khordegi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_faghed_khat_khordegi.UseCompatibleTextRendering = True
        '
        'Label_ril_harf_ril
        '
        Me.Label_ril_harf_ril.BackColor = System.Drawing.Color.Transparent
        Me.Label_ril_harf_ril.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_ril_harf_ril.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_ril_harf_ril.Location = New System.Drawing.Point(6, 119)
        Me.Label_ril_harf_ril.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_ril_harf_ril.Name = "Label_ril_harf_ril"
        Me.Label_ril_harf_ril.Size = New System.Drawing.Size(479, 33)
        Me.Label_ril_harf_ril.TabIndex = 11
        Me.Label_ril_harf_ril.Text = "##پانزده میلیون و پانصد و پنجاه و هشت هزار و هشتصد و هشتاد ریال ## "
        Me.Label_ril_harf_ril.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_ril_harf_ril.UseCompatibleTextRendering = True
        '
        'Label_dar_vajeh
        '
        Me.Label_dar_vajeh.BackColor = System.Drawing.Color.Transparent
        Me.Label_dar_vajeh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_dar_vajeh.Font = New System.Drawing.Font("B Traffic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_dar_vajeh.Location = New System.Drawing.Point(76, 177)
        Me.Label_dar_vajeh.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_dar_vajeh.Name = "Label_dar_vajeh"
        Me.Label_dar_vajeh.Size = New System.Drawing.Size(473, 53)
        Me.Label_dar_vajeh.TabIndex = 15
        Me.Label_dar_vajeh.Text = "آقای رضا کریمی بابت خرید نرم افزار حسابداری شریک طبق قرارداد شماره 123 مورخه 1" & _
            "338/01/15"
        Me.Label_dar_vajeh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_dar_vajeh.UseCompatibleTextRendering = True
        '
        'Label_ril_harf_toman
        '
        Me.Label_ril_harf_toman.BackColor = System.Drawing.Color.Transparent
        Me.Label_ril_harf_toman.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_ril_harf_toman.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label_ril_harf_toman.Location = New System.Drawing.Point(6, 259)
        Me.Label_ril_harf_toman.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_ril_harf_toman.Name = "Label_ril_harf_toman"
        Me.Label_ril_harf_toman.Size = New System.Drawing.Size(475, 26)
        Me.Label_ril_harf_toman.TabIndex = 16
        Me.Label_ril_harf_toman.Text = "یک میلیون و پانصد وپنجاه و پنج هزارو هشتصد و هشتاد و هشت تومان"
        Me.Label_ril_harf_toman.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label_ril_harf_toman.UseCompatibleTextRendering = True
        '
        'Label_sayer2
        '
        Me.Label_sayer2.BackColor = System.Drawing.Color.Transparent
        Me.Label_sayer2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_sayer2.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label_sayer2.Location = New System.Drawing.Point(1366, 838)
        Me.Label_sayer2.Name = "Label_sayer2"
        Me.Label_sayer2.Size = New System.Drawing.Size(215, 25)
        Me.Label_sayer2.TabIndex = 20
        Me.Label_sayer2.Text = "سایر 2"
        Me.Label_sayer2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_sayer2.UseCompatibleTextRendering = True
        '
        'Label_poshtiban_darad
        '
        Me.Label_poshtiban_darad.BackColor = System.Drawing.Color.Transparent
        Me.Label_poshtiban_darad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_poshtiban_darad.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label_poshtiban_darad.Location = New System.Drawing.Point(425, 297)
        Me.Label_poshtiban_darad.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_poshtiban_darad.Name = "Label_poshtiban_darad"
        Me.Label_poshtiban_darad.Size = New System.Drawing.Size(215, 25)
        Me.Label_poshtiban_darad.TabIndex = 18
        Me.Label_poshtiban_darad.Text = "این حساب پشتیبانی دارد"
        Me.Label_poshtiban_darad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_poshtiban_darad.UseCompatibleTextRendering = True
        '
        'Label_sayer1
        '
        Me.Label_sayer1.BackColor = System.Drawing.Color.Transparent
        Me.Label_sayer1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_sayer1.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label_sayer1.Location = New System.Drawing.Point(73, 352)
        Me.Label_sayer1.Name = "Label_sayer1"
        Me.Label_sayer1.Size = New System.Drawing.Size(215, 25)
        Me.Label_sayer1.TabIndex = 19
        Me.Label_sayer1.Text = "سایر 1"
        Me.Label_sayer1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_sayer1.UseCompatibleTextRendering = True
        '
        'Label_tarikh_adad
        '
        Me.Label_tarikh_adad.BackColor = System.Drawing.Color.White
        Me.Label_tarikh_adad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_tarikh_adad.Font = New System.Drawing.Font("B Nazanin", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_tarikh_adad.ForeColor = System.Drawing.Color.Black
        Me.Label_tarikh_adad.Location = New System.Drawing.Point(436, 63)
        Me.Label_tarikh_adad.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_tarikh_adad.Name = "Label_tarikh_adad"
        Me.Label_tarikh_adad.Size = New System.Drawing.Size(128, 26)
        Me.Label_tarikh_adad.TabIndex = 20
        Me.Label_tarikh_adad.Text = "1338/01/15"
        Me.Label_tarikh_adad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_tarikh_adad.UseCompatibleTextRendering = True
        '
        'Label_tarikh_h
        '
        Me.Label_tarikh_h.BackColor = System.Drawing.Color.Transparent
        Me.Label_tarikh_h.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_tarikh_h.Font = New System.Drawing.Font("B Traffic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_tarikh_h.Location = New System.Drawing.Point(150, 33)
        Me.Label_tarikh_h.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_tarikh_h.Name = "Label_tarikh_h"
        Me.Label_tarikh_h.Size = New System.Drawing.Size(414, 30)
        Me.Label_tarikh_h.TabIndex = 17
        Me.Label_tarikh_h.Text = "پانزدهم فروردین ماه سال یک هزارو سیصد و سی و هشت"
        Me.Label_tarikh_h.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_tarikh_h.UseCompatibleTextRendering = True
        '
        'Label_ril
        '
        Me.Label_ril.BackColor = System.Drawing.Color.Black
        Me.Label_ril.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_ril.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label_ril.ForeColor = System.Drawing.SystemColors.Window
        Me.Label_ril.Location = New System.Drawing.Point(51, 78)
        Me.Label_ril.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_ril.Name = "Label_ril"
        Me.Label_ril.Size = New System.Drawing.Size(159, 29)
        Me.Label_ril.TabIndex = 19
        Me.Label_ril.Text = "15/558/880_________"
        Me.Label_ril.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label_ril.UseCompatibleTextRendering = True
        '
        'Label222
        '
        Me.Label222.BackColor = System.Drawing.Color.Transparent
        Me.Label222.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label222.Font = New System.Drawing.Font("B Koodak", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label222.ForeColor = System.Drawing.Color.DarkMagenta
        Me.Label222.Location = New System.Drawing.Point(0, 87)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(721, 58)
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
        Me.Button1.Location = New System.Drawing.Point(270, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "+سایز طول"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(270, 49)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "- سایز طول"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.BackgroundImage"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(179, 49)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 16
        Me.Button4.Text = "- سایز عرض"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(179, 20)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 15
        Me.Button3.Text = "+ سایز عرض"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button_font
        '
        Me.Button_font.Location = New System.Drawing.Point(94, 36)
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
        Me.Panel_taghir.Controls.Add(Me.button_hazf)
        Me.Panel_taghir.Controls.Add(Me.Button_save)
        Me.Panel_taghir.Controls.Add(Me.Label2)
        Me.Panel_taghir.Controls.Add(Me.Combo_chek)
        Me.Panel_taghir.Controls.Add(Me.Button_aks)
        Me.Panel_taghir.Controls.Add(Me.Button_font)
        Me.Panel_taghir.Controls.Add(Me.Button1)
        Me.Panel_taghir.Controls.Add(Me.Button2)
        Me.Panel_taghir.Controls.Add(Me.Button4)
        Me.Panel_taghir.Controls.Add(Me.Button3)
        Me.Panel_taghir.Location = New System.Drawing.Point(15, 404)
        Me.Panel_taghir.Name = "Panel_taghir"
        Me.Panel_taghir.Size = New System.Drawing.Size(973, 231)
        Me.Panel_taghir.TabIndex = 25
        '
        'button_hazf
        '
        Me.button_hazf.Location = New System.Drawing.Point(455, 47)
        Me.button_hazf.Name = "button_hazf"
        Me.button_hazf.Size = New System.Drawing.Size(75, 23)
        Me.button_hazf.TabIndex = 31
        Me.button_hazf.Text = "حذف مدل"
        Me.button_hazf.UseVisualStyleBackColor = True
        '
        'Button_save
        '
        Me.Button_save.Location = New System.Drawing.Point(362, 49)
        Me.Button_save.Name = "Button_save"
        Me.Button_save.Size = New System.Drawing.Size(75, 23)
        Me.Button_save.TabIndex = 30
        Me.Button_save.Text = "ذخیره مدل"
        Me.Button_save.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(600, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "انتخاب مدل چک"
        '
        'Combo_chek
        '
        Me.Combo_chek.FormattingEnabled = True
        Me.Combo_chek.Location = New System.Drawing.Point(362, 20)
        Me.Combo_chek.Name = "Combo_chek"
        Me.Combo_chek.Size = New System.Drawing.Size(340, 21)
        Me.Combo_chek.TabIndex = 26
        '
        'Button_aks
        '
        Me.Button_aks.Location = New System.Drawing.Point(13, 36)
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
        Me.GroupBox1.Size = New System.Drawing.Size(1023, 657)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Peru
        Me.Panel2.Controls.Add(Me.button_print)
        Me.Panel2.Location = New System.Drawing.Point(15, 362)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(970, 36)
        Me.Panel2.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DarkOliveGreen
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("B Titr", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.LavenderBlush
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1023, 58)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "فرم ایجاد نمونه های جدید جهت چاپ چک /ویرایش چک / چاپ چک"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label1.UseCompatibleTextRendering = True
        '
        'print_model_chek
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(1600, 900)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "print_model_chek"
        Me.Size = New System.Drawing.Size(999, 688)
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
    Friend WithEvents Label_ril_harf_ril As System.Windows.Forms.Label
    Friend WithEvents Label222 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label_ril As System.Windows.Forms.Label
    Friend WithEvents Label_dar_vajeh As System.Windows.Forms.Label
    Friend WithEvents Label_ril_harf_toman As System.Windows.Forms.Label
    Friend WithEvents Label_tarikh_h As System.Windows.Forms.Label
    Friend WithEvents Label_poshtiban_darad As System.Windows.Forms.Label
    Friend WithEvents Label_tarikh_adad As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label_sayer1 As System.Windows.Forms.Label
    Friend WithEvents Label_sayer2 As System.Windows.Forms.Label
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents Button_font As System.Windows.Forms.Button
    Friend WithEvents Panel_taghir As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_aks As System.Windows.Forms.Button
    Friend WithEvents Button_save As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Combo_chek As System.Windows.Forms.ComboBox
    Friend WithEvents button_hazf As System.Windows.Forms.Button
    Friend WithEvents Label_faghed_khat_khordegi As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
