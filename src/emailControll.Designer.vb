<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class emailControll
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(emailControll))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox
        Me.PictureBox15 = New System.Windows.Forms.PictureBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CheckBox_pop = New System.Windows.Forms.CheckBox
        Me.CheckBox_smtp = New System.Windows.Forms.CheckBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.Button6 = New System.Windows.Forms.Button
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.email_crypt_nein = New System.Windows.Forms.RadioButton
        Me.email_crypt_ja = New System.Windows.Forms.RadioButton
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ts_neu = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.PictureBox14 = New System.Windows.Forms.PictureBox
        Me.PictureBox13 = New System.Windows.Forms.PictureBox
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.DGV_gesperrt = New System.Windows.Forms.DataGridView
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.DGV_smtp = New System.Windows.Forms.DataGridView
        Me.PictureBox11 = New System.Windows.Forms.PictureBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.PictureBox12 = New System.Windows.Forms.PictureBox
        Me.DGV_pop = New System.Windows.Forms.DataGridView
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.emailsyncpop_on = New System.Windows.Forms.CheckBox
        Me.emailsyncsmtp_on = New System.Windows.Forms.CheckBox
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.emailsyncpop_zeitvon = New System.Windows.Forms.ComboBox
        Me.emailsyncpop_wtbis = New System.Windows.Forms.ComboBox
        Me.emailsyncpop_wtvon = New System.Windows.Forms.ComboBox
        Me.emailsyncpop_zeitbis = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.emailsyncpop_last = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.emailsyncpop_inteval = New System.Windows.Forms.TextBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.emailsyncsmtp_zeitvon = New System.Windows.Forms.ComboBox
        Me.emailsyncsmtp_wtbis = New System.Windows.Forms.ComboBox
        Me.emailsyncsmtp_wtvon = New System.Windows.Forms.ComboBox
        Me.emailsyncsmtp_zeitbis = New System.Windows.Forms.ComboBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.emailsyncsmtp_last = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.emailsyncsmtp_interval = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.button_sync_pop = New System.Windows.Forms.Button
        Me.rb_imap = New System.Windows.Forms.RadioButton
        Me.rb_pop = New System.Windows.Forms.RadioButton
        Me.emailserverpop = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.emailportpop = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.emailtestpop = New System.Windows.Forms.Button
        Me.emailspeicherpop = New System.Windows.Forms.Button
        Me.emailemailpop = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.emailkennwortpop = New System.Windows.Forms.TextBox
        Me.emailanmeldenamepop = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.button_sync_smtp = New System.Windows.Forms.Button
        Me.emailemailsmtp = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.emailkennwortsmtp = New System.Windows.Forms.TextBox
        Me.emailanmeldenamesmtp = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.emailtestsmtp = New System.Windows.Forms.Button
        Me.emailspeichersmtp = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.emailserversmtp = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.emailportsmtp = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.checkIP = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.remindanzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProgrammBeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.timer_sende_www = New System.Windows.Forms.Timer(Me.components)
        Me.timer_hole_www = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox13.SuspendLayout()
        CType(Me.DGV_gesperrt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.DGV_smtp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_pop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        'TabControl1
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(6, 6)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(696, 389)
        Me.TabControl1.TabIndex = 0
        'TabPage1
        Me.TabPage1.Controls.Add(Me.PictureBox10)
        Me.TabPage1.Controls.Add(Me.RichTextBox4)
        Me.TabPage1.Controls.Add(Me.PictureBox15)
        Me.TabPage1.Controls.Add(Me.Button8)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.Button6)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(688, 363)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Grundeinstellungen"
        Me.TabPage1.UseVisualStyleBackColor = True
        'PictureBox10
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(645, 301)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox10.TabIndex = 6
        Me.PictureBox10.TabStop = False
        'RichTextBox4
        Me.RichTextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox4.Location = New System.Drawing.Point(230, 270)
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.Size = New System.Drawing.Size(305, 87)
        Me.RichTextBox4.TabIndex = 14
        Me.RichTextBox4.Text = resources.GetString("RichTextBox4.Text")
        'PictureBox15
        Me.PictureBox15.Image = CType(resources.GetObject("PictureBox15.Image"), System.Drawing.Image)
        Me.PictureBox15.Location = New System.Drawing.Point(623, 301)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox15.TabIndex = 5
        Me.PictureBox15.TabStop = False
        'Button8
        Me.Button8.Location = New System.Drawing.Point(556, 328)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(113, 23)
        Me.Button8.TabIndex = 13
        Me.Button8.Text = "Programm beenden"
        Me.Button8.UseVisualStyleBackColor = True
        'GroupBox6
        Me.GroupBox6.BackColor = System.Drawing.Color.Khaki
        Me.GroupBox6.Controls.Add(Me.CheckBox_pop)
        Me.GroupBox6.Controls.Add(Me.CheckBox_smtp)
        Me.GroupBox6.Controls.Add(Me.RadioButton2)
        Me.GroupBox6.Controls.Add(Me.RadioButton1)
        Me.GroupBox6.Location = New System.Drawing.Point(336, 192)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(333, 56)
        Me.GroupBox6.TabIndex = 12
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Start"
        'CheckBox_pop
        Me.CheckBox_pop.AutoSize = True
        Me.CheckBox_pop.Location = New System.Drawing.Point(243, 24)
        Me.CheckBox_pop.Name = "CheckBox_pop"
        Me.CheckBox_pop.Size = New System.Drawing.Size(86, 17)
        Me.CheckBox_pop.TabIndex = 3
        Me.CheckBox_pop.Text = "POP3 autom"
        Me.CheckBox_pop.UseVisualStyleBackColor = True
        'CheckBox_smtp
        Me.CheckBox_smtp.AutoSize = True
        Me.CheckBox_smtp.Location = New System.Drawing.Point(158, 24)
        Me.CheckBox_smtp.Name = "CheckBox_smtp"
        Me.CheckBox_smtp.Size = New System.Drawing.Size(88, 17)
        Me.CheckBox_smtp.TabIndex = 2
        Me.CheckBox_smtp.Text = "SMTP autom"
        Me.CheckBox_smtp.UseVisualStyleBackColor = True
        'RadioButton2
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(74, 23)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(69, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "versteckt"
        Me.RadioButton2.UseVisualStyleBackColor = True
        'RadioButton1
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(12, 23)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(56, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "normal"
        Me.RadioButton1.UseVisualStyleBackColor = True
        'Button6
        Me.Button6.Location = New System.Drawing.Point(575, 254)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(94, 23)
        Me.Button6.TabIndex = 11
        Me.Button6.Text = "alles speichern"
        Me.Button6.UseVisualStyleBackColor = True
        'GroupBox9
        Me.GroupBox9.BackColor = System.Drawing.Color.Khaki
        Me.GroupBox9.Controls.Add(Me.email_crypt_nein)
        Me.GroupBox9.Controls.Add(Me.email_crypt_ja)
        Me.GroupBox9.Location = New System.Drawing.Point(336, 136)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(333, 50)
        Me.GroupBox9.TabIndex = 10
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Emails verschlüsselt ablegen"
        'email_crypt_nein
        Me.email_crypt_nein.AutoSize = True
        Me.email_crypt_nein.Checked = True
        Me.email_crypt_nein.Location = New System.Drawing.Point(74, 20)
        Me.email_crypt_nein.Name = "email_crypt_nein"
        Me.email_crypt_nein.Size = New System.Drawing.Size(45, 17)
        Me.email_crypt_nein.TabIndex = 1
        Me.email_crypt_nein.TabStop = True
        Me.email_crypt_nein.Text = "nein"
        Me.email_crypt_nein.UseVisualStyleBackColor = True
        'email_crypt_ja
        Me.email_crypt_ja.AutoSize = True
        Me.email_crypt_ja.Location = New System.Drawing.Point(10, 20)
        Me.email_crypt_ja.Name = "email_crypt_ja"
        Me.email_crypt_ja.Size = New System.Drawing.Size(33, 17)
        Me.email_crypt_ja.TabIndex = 0
        Me.email_crypt_ja.Text = "ja"
        Me.email_crypt_ja.UseVisualStyleBackColor = True
        'GroupBox8
        Me.GroupBox8.BackColor = System.Drawing.Color.Khaki
        Me.GroupBox8.Controls.Add(Me.Button5)
        Me.GroupBox8.Controls.Add(Me.TextBox3)
        Me.GroupBox8.Location = New System.Drawing.Point(336, 71)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(333, 59)
        Me.GroupBox8.TabIndex = 9
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Pfad für Protokolldateien"
        'Button5
        Me.Button5.Location = New System.Drawing.Point(240, 20)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 11
        Me.Button5.Text = "Pfad suchen"
        Me.Button5.UseVisualStyleBackColor = True
        'TextBox3
        Me.TextBox3.Enabled = False
        Me.TextBox3.Location = New System.Drawing.Point(6, 23)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(219, 20)
        Me.TextBox3.TabIndex = 2
        'GroupBox7
        Me.GroupBox7.BackColor = System.Drawing.Color.Khaki
        Me.GroupBox7.Controls.Add(Me.Button4)
        Me.GroupBox7.Controls.Add(Me.TextBox2)
        Me.GroupBox7.Location = New System.Drawing.Point(336, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(333, 59)
        Me.GroupBox7.TabIndex = 8
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Pfad für Emailablage"
        'Button4
        Me.Button4.Location = New System.Drawing.Point(240, 23)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Pfad suchen"
        Me.Button4.UseVisualStyleBackColor = True
        'TextBox2
        Me.TextBox2.Enabled = False
        Me.TextBox2.Location = New System.Drawing.Point(6, 25)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(219, 20)
        Me.TextBox2.TabIndex = 2
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 270)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(177, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Mit folgenden Email-Clients getestet:"
        'PictureBox2
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(34, 286)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(22, 23)
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        'PictureBox1
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(6, 286)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(22, 23)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        'GroupBox3
        Me.GroupBox3.BackColor = System.Drawing.Color.Khaki
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.TextBox8)
        Me.GroupBox3.Controls.Add(Me.TextBox7)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 192)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(324, 56)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "PORTS"
        'Button3
        Me.Button3.Location = New System.Drawing.Point(230, 21)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "speichern"
        Me.Button3.UseVisualStyleBackColor = True
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(101, 27)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "POP3:"
        'TextBox8
        Me.TextBox8.Location = New System.Drawing.Point(147, 24)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(41, 20)
        Me.TextBox8.TabIndex = 2
        'TextBox7
        Me.TextBox7.Location = New System.Drawing.Point(52, 24)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(41, 20)
        Me.TextBox7.TabIndex = 1
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "SMTP:"
        'GroupBox2
        Me.GroupBox2.BackColor = System.Drawing.Color.Khaki
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.TextBox6)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TextBox5)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(6, 71)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(324, 115)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Servereinstellungen"
        'Button2
        Me.Button2.Location = New System.Drawing.Point(230, 20)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "speichern"
        Me.Button2.UseVisualStyleBackColor = True
        'TextBox6
        Me.TextBox6.Enabled = False
        Me.TextBox6.Location = New System.Drawing.Point(9, 79)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(296, 20)
        Me.TextBox6.TabIndex = 4
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(225, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Erkannter Name (wird für die Email verwendet)"
        'TextBox5
        Me.TextBox5.Location = New System.Drawing.Point(63, 23)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(99, 20)
        Me.TextBox5.TabIndex = 2
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "ServerIP:"
        'GroupBox1
        Me.GroupBox1.BackColor = System.Drawing.Color.Khaki
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(324, 59)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Adminzugang (0ptional)"
        'Button1
        Me.Button1.Location = New System.Drawing.Point(230, 23)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "speichern"
        Me.Button1.UseVisualStyleBackColor = True
        'TextBox1
        Me.TextBox1.Location = New System.Drawing.Point(65, 25)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox1.Size = New System.Drawing.Size(159, 20)
        Me.TextBox1.TabIndex = 1
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Passwort:"
        'TabPage2
        Me.TabPage2.Controls.Add(Me.DGV)
        Me.TabPage2.Controls.Add(Me.ToolStrip1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(688, 363)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Adressbuch"
        Me.TabPage2.UseVisualStyleBackColor = True
        'DGV
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.BackgroundColor = System.Drawing.Color.White
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Location = New System.Drawing.Point(0, 39)
        Me.DGV.Name = "DGV"
        Me.DGV.RowHeadersVisible = False
        Me.DGV.Size = New System.Drawing.Size(688, 303)
        Me.DGV.TabIndex = 7
        'ToolStrip1
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_neu, Me.ToolStripSeparator1})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(682, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        'ts_neu
        Me.ts_neu.Image = CType(resources.GetObject("ts_neu.Image"), System.Drawing.Image)
        Me.ts_neu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_neu.Name = "ts_neu"
        Me.ts_neu.Size = New System.Drawing.Size(124, 22)
        Me.ts_neu.Tag = ""
        Me.ts_neu.Text = "Email neu anlegen"
        Me.ts_neu.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        'TabPage3
        Me.TabPage3.Controls.Add(Me.PictureBox14)
        Me.TabPage3.Controls.Add(Me.PictureBox13)
        Me.TabPage3.Controls.Add(Me.GroupBox13)
        Me.TabPage3.Controls.Add(Me.GroupBox12)
        Me.TabPage3.Controls.Add(Me.GroupBox11)
        Me.TabPage3.Controls.Add(Me.GroupBox10)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(688, 363)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Kontroll-Center"
        Me.TabPage3.UseVisualStyleBackColor = True
        'PictureBox14
        Me.PictureBox14.Image = CType(resources.GetObject("PictureBox14.Image"), System.Drawing.Image)
        Me.PictureBox14.Location = New System.Drawing.Point(615, 68)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(19, 22)
        Me.PictureBox14.TabIndex = 5
        Me.PictureBox14.TabStop = False
        'PictureBox13
        Me.PictureBox13.Image = CType(resources.GetObject("PictureBox13.Image"), System.Drawing.Image)
        Me.PictureBox13.Location = New System.Drawing.Point(590, 68)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(19, 22)
        Me.PictureBox13.TabIndex = 1
        Me.PictureBox13.TabStop = False
        'GroupBox13
        Me.GroupBox13.Controls.Add(Me.DGV_gesperrt)
        Me.GroupBox13.Location = New System.Drawing.Point(271, 86)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(397, 261)
        Me.GroupBox13.TabIndex = 4
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "gesperrte Emails"
        'DGV_gesperrt
        Me.DGV_gesperrt.AllowUserToAddRows = False
        Me.DGV_gesperrt.BackgroundColor = System.Drawing.Color.White
        Me.DGV_gesperrt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_gesperrt.Location = New System.Drawing.Point(6, 19)
        Me.DGV_gesperrt.Name = "DGV_gesperrt"
        Me.DGV_gesperrt.RowHeadersVisible = False
        Me.DGV_gesperrt.Size = New System.Drawing.Size(385, 236)
        Me.DGV_gesperrt.TabIndex = 0
        'GroupBox12
        Me.GroupBox12.Controls.Add(Me.Button7)
        Me.GroupBox12.Controls.Add(Me.ComboBox1)
        Me.GroupBox12.Location = New System.Drawing.Point(271, 6)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(397, 67)
        Me.GroupBox12.TabIndex = 3
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Email sperren"
        'Button7
        Me.Button7.Location = New System.Drawing.Point(271, 23)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(120, 23)
        Me.Button7.TabIndex = 1
        Me.Button7.Text = "sperren"
        Me.Button7.UseVisualStyleBackColor = True
        'ComboBox1
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(9, 25)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(256, 21)
        Me.ComboBox1.TabIndex = 0
        'GroupBox11
        Me.GroupBox11.Controls.Add(Me.Label13)
        Me.GroupBox11.Controls.Add(Me.DGV_smtp)
        Me.GroupBox11.Controls.Add(Me.PictureBox11)
        Me.GroupBox11.Location = New System.Drawing.Point(6, 7)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(244, 160)
        Me.GroupBox11.TabIndex = 2
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "SMTP-Verbindungen seit Start"
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(31, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(13, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "0"
        'DGV_smtp
        Me.DGV_smtp.AllowUserToAddRows = False
        Me.DGV_smtp.BackgroundColor = System.Drawing.Color.White
        Me.DGV_smtp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_smtp.Location = New System.Drawing.Point(6, 47)
        Me.DGV_smtp.Name = "DGV_smtp"
        Me.DGV_smtp.RowHeadersVisible = False
        Me.DGV_smtp.Size = New System.Drawing.Size(232, 105)
        Me.DGV_smtp.TabIndex = 2
        'PictureBox11
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(19, 22)
        Me.PictureBox11.TabIndex = 1
        Me.PictureBox11.TabStop = False
        'GroupBox10
        Me.GroupBox10.Controls.Add(Me.Label12)
        Me.GroupBox10.Controls.Add(Me.PictureBox12)
        Me.GroupBox10.Controls.Add(Me.DGV_pop)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 173)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(244, 171)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "POP-Verbindungen seit Start"
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(31, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "0"
        'PictureBox12
        Me.PictureBox12.Image = CType(resources.GetObject("PictureBox12.Image"), System.Drawing.Image)
        Me.PictureBox12.Location = New System.Drawing.Point(6, 24)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(19, 22)
        Me.PictureBox12.TabIndex = 2
        Me.PictureBox12.TabStop = False
        'DGV_pop
        Me.DGV_pop.AllowUserToAddRows = False
        Me.DGV_pop.BackgroundColor = System.Drawing.Color.White
        Me.DGV_pop.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_pop.Location = New System.Drawing.Point(6, 52)
        Me.DGV_pop.Name = "DGV_pop"
        Me.DGV_pop.RowHeadersVisible = False
        Me.DGV_pop.Size = New System.Drawing.Size(232, 111)
        Me.DGV_pop.TabIndex = 0
        'TabPage7
        Me.TabPage7.Controls.Add(Me.emailsyncpop_on)
        Me.TabPage7.Controls.Add(Me.emailsyncsmtp_on)
        Me.TabPage7.Controls.Add(Me.GroupBox17)
        Me.TabPage7.Controls.Add(Me.GroupBox14)
        Me.TabPage7.Controls.Add(Me.RichTextBox3)
        Me.TabPage7.Controls.Add(Me.GroupBox16)
        Me.TabPage7.Controls.Add(Me.GroupBox15)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(688, 363)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "www-Connect"
        Me.TabPage7.UseVisualStyleBackColor = True
        'emailsyncpop_on
        Me.emailsyncpop_on.AutoSize = True
        Me.emailsyncpop_on.Location = New System.Drawing.Point(552, 211)
        Me.emailsyncpop_on.Name = "emailsyncpop_on"
        Me.emailsyncpop_on.Size = New System.Drawing.Size(105, 17)
        Me.emailsyncpop_on.TabIndex = 70
        Me.emailsyncpop_on.Text = "POP-Sync immer"
        Me.emailsyncpop_on.UseVisualStyleBackColor = True
        'emailsyncsmtp_on
        Me.emailsyncsmtp_on.AutoSize = True
        Me.emailsyncsmtp_on.Location = New System.Drawing.Point(38, 209)
        Me.emailsyncsmtp_on.Name = "emailsyncsmtp_on"
        Me.emailsyncsmtp_on.Size = New System.Drawing.Size(113, 17)
        Me.emailsyncsmtp_on.TabIndex = 69
        Me.emailsyncsmtp_on.Text = "SMTP-Sync immer"
        Me.emailsyncsmtp_on.UseVisualStyleBackColor = True
        'GroupBox17
        Me.GroupBox17.Controls.Add(Me.Label34)
        Me.GroupBox17.Controls.Add(Me.emailsyncpop_zeitvon)
        Me.GroupBox17.Controls.Add(Me.emailsyncpop_wtbis)
        Me.GroupBox17.Controls.Add(Me.emailsyncpop_wtvon)
        Me.GroupBox17.Controls.Add(Me.emailsyncpop_zeitbis)
        Me.GroupBox17.Controls.Add(Me.Label17)
        Me.GroupBox17.Controls.Add(Me.Label30)
        Me.GroupBox17.Controls.Add(Me.emailsyncpop_last)
        Me.GroupBox17.Controls.Add(Me.Label33)
        Me.GroupBox17.Controls.Add(Me.emailsyncpop_inteval)
        Me.GroupBox17.Location = New System.Drawing.Point(364, 234)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(293, 113)
        Me.GroupBox17.TabIndex = 16
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "POP/IMAP -Synchronisation"
        'Label34
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(15, 20)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(164, 13)
        Me.Label34.TabIndex = 69
        Me.Label34.Text = "Synchronisations-Interval in Sek.:"
        'emailsyncpop_zeitvon
        Me.emailsyncpop_zeitvon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.emailsyncpop_zeitvon.FormattingEnabled = True
        Me.emailsyncpop_zeitvon.Location = New System.Drawing.Point(247, 36)
        Me.emailsyncpop_zeitvon.Name = "emailsyncpop_zeitvon"
        Me.emailsyncpop_zeitvon.Size = New System.Drawing.Size(38, 21)
        Me.emailsyncpop_zeitvon.TabIndex = 68
        'emailsyncpop_wtbis
        Me.emailsyncpop_wtbis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.emailsyncpop_wtbis.FormattingEnabled = True
        Me.emailsyncpop_wtbis.Location = New System.Drawing.Point(156, 59)
        Me.emailsyncpop_wtbis.Name = "emailsyncpop_wtbis"
        Me.emailsyncpop_wtbis.Size = New System.Drawing.Size(85, 21)
        Me.emailsyncpop_wtbis.TabIndex = 67
        'emailsyncpop_wtvon
        Me.emailsyncpop_wtvon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.emailsyncpop_wtvon.FormattingEnabled = True
        Me.emailsyncpop_wtvon.Location = New System.Drawing.Point(156, 36)
        Me.emailsyncpop_wtvon.Name = "emailsyncpop_wtvon"
        Me.emailsyncpop_wtvon.Size = New System.Drawing.Size(85, 21)
        Me.emailsyncpop_wtvon.TabIndex = 66
        'emailsyncpop_zeitbis
        Me.emailsyncpop_zeitbis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.emailsyncpop_zeitbis.FormattingEnabled = True
        Me.emailsyncpop_zeitbis.Location = New System.Drawing.Point(247, 59)
        Me.emailsyncpop_zeitbis.Name = "emailsyncpop_zeitbis"
        Me.emailsyncpop_zeitbis.Size = New System.Drawing.Size(38, 21)
        Me.emailsyncpop_zeitbis.TabIndex = 65
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(15, 60)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(23, 13)
        Me.Label17.TabIndex = 64
        Me.Label17.Text = "bis:"
        'Label30
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(13, 39)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(28, 13)
        Me.Label30.TabIndex = 63
        Me.Label30.Text = "von:"
        'emailsyncpop_last
        Me.emailsyncpop_last.Enabled = False
        Me.emailsyncpop_last.Location = New System.Drawing.Point(128, 83)
        Me.emailsyncpop_last.Name = "emailsyncpop_last"
        Me.emailsyncpop_last.Size = New System.Drawing.Size(157, 20)
        Me.emailsyncpop_last.TabIndex = 62
        'Label33
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(15, 84)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(86, 13)
        Me.Label33.TabIndex = 61
        Me.Label33.Text = "letzter Synchron:"
        'emailsyncpop_inteval
        Me.emailsyncpop_inteval.Location = New System.Drawing.Point(199, 13)
        Me.emailsyncpop_inteval.Name = "emailsyncpop_inteval"
        Me.emailsyncpop_inteval.Size = New System.Drawing.Size(86, 20)
        Me.emailsyncpop_inteval.TabIndex = 60
        'GroupBox14
        Me.GroupBox14.Controls.Add(Me.emailsyncsmtp_zeitvon)
        Me.GroupBox14.Controls.Add(Me.emailsyncsmtp_wtbis)
        Me.GroupBox14.Controls.Add(Me.emailsyncsmtp_wtvon)
        Me.GroupBox14.Controls.Add(Me.emailsyncsmtp_zeitbis)
        Me.GroupBox14.Controls.Add(Me.Label31)
        Me.GroupBox14.Controls.Add(Me.Label32)
        Me.GroupBox14.Controls.Add(Me.emailsyncsmtp_last)
        Me.GroupBox14.Controls.Add(Me.Label29)
        Me.GroupBox14.Controls.Add(Me.emailsyncsmtp_interval)
        Me.GroupBox14.Controls.Add(Me.Label25)
        Me.GroupBox14.Location = New System.Drawing.Point(22, 234)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(291, 113)
        Me.GroupBox14.TabIndex = 2
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "SMTP -Synchronisation"
        'emailsyncsmtp_zeitvon
        Me.emailsyncsmtp_zeitvon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.emailsyncsmtp_zeitvon.FormattingEnabled = True
        Me.emailsyncsmtp_zeitvon.Location = New System.Drawing.Point(246, 36)
        Me.emailsyncsmtp_zeitvon.Name = "emailsyncsmtp_zeitvon"
        Me.emailsyncsmtp_zeitvon.Size = New System.Drawing.Size(38, 21)
        Me.emailsyncsmtp_zeitvon.TabIndex = 68
        'emailsyncsmtp_wtbis
        Me.emailsyncsmtp_wtbis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.emailsyncsmtp_wtbis.FormattingEnabled = True
        Me.emailsyncsmtp_wtbis.Location = New System.Drawing.Point(155, 59)
        Me.emailsyncsmtp_wtbis.Name = "emailsyncsmtp_wtbis"
        Me.emailsyncsmtp_wtbis.Size = New System.Drawing.Size(85, 21)
        Me.emailsyncsmtp_wtbis.TabIndex = 67
        'emailsyncsmtp_wtvon
        Me.emailsyncsmtp_wtvon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.emailsyncsmtp_wtvon.FormattingEnabled = True
        Me.emailsyncsmtp_wtvon.Location = New System.Drawing.Point(155, 36)
        Me.emailsyncsmtp_wtvon.Name = "emailsyncsmtp_wtvon"
        Me.emailsyncsmtp_wtvon.Size = New System.Drawing.Size(85, 21)
        Me.emailsyncsmtp_wtvon.TabIndex = 66
        'emailsyncsmtp_zeitbis
        Me.emailsyncsmtp_zeitbis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.emailsyncsmtp_zeitbis.FormattingEnabled = True
        Me.emailsyncsmtp_zeitbis.Location = New System.Drawing.Point(246, 59)
        Me.emailsyncsmtp_zeitbis.Name = "emailsyncsmtp_zeitbis"
        Me.emailsyncsmtp_zeitbis.Size = New System.Drawing.Size(38, 21)
        Me.emailsyncsmtp_zeitbis.TabIndex = 65
        'Label31
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(15, 60)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(23, 13)
        Me.Label31.TabIndex = 64
        Me.Label31.Text = "bis:"
        'Label32
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(13, 39)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(28, 13)
        Me.Label32.TabIndex = 63
        Me.Label32.Text = "von:"
        'emailsyncsmtp_last
        Me.emailsyncsmtp_last.Enabled = False
        Me.emailsyncsmtp_last.Location = New System.Drawing.Point(126, 83)
        Me.emailsyncsmtp_last.Name = "emailsyncsmtp_last"
        Me.emailsyncsmtp_last.Size = New System.Drawing.Size(159, 20)
        Me.emailsyncsmtp_last.TabIndex = 62
        'Label29
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(15, 84)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(86, 13)
        Me.Label29.TabIndex = 61
        Me.Label29.Text = "letzter Synchron:"
        'emailsyncsmtp_interval
        Me.emailsyncsmtp_interval.Location = New System.Drawing.Point(199, 13)
        Me.emailsyncsmtp_interval.Name = "emailsyncsmtp_interval"
        Me.emailsyncsmtp_interval.Size = New System.Drawing.Size(86, 20)
        Me.emailsyncsmtp_interval.TabIndex = 60
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(13, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(164, 13)
        Me.Label25.TabIndex = 59
        Me.Label25.Text = "Synchronisations-Interval in Sek.:"
        'RichTextBox3
        Me.RichTextBox3.BackColor = System.Drawing.Color.LightGreen
        Me.RichTextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox3.Location = New System.Drawing.Point(166, 209)
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.Size = New System.Drawing.Size(369, 19)
        Me.RichTextBox3.TabIndex = 15
        Me.RichTextBox3.Text = "Erst 'speichern' dann 'TEST'. Das Resultat wird in einem Fenster dargestellt."
        'GroupBox16
        Me.GroupBox16.Controls.Add(Me.button_sync_pop)
        Me.GroupBox16.Controls.Add(Me.rb_imap)
        Me.GroupBox16.Controls.Add(Me.rb_pop)
        Me.GroupBox16.Controls.Add(Me.emailserverpop)
        Me.GroupBox16.Controls.Add(Me.Label24)
        Me.GroupBox16.Controls.Add(Me.Label16)
        Me.GroupBox16.Controls.Add(Me.emailportpop)
        Me.GroupBox16.Controls.Add(Me.Label19)
        Me.GroupBox16.Controls.Add(Me.emailtestpop)
        Me.GroupBox16.Controls.Add(Me.emailspeicherpop)
        Me.GroupBox16.Controls.Add(Me.emailemailpop)
        Me.GroupBox16.Controls.Add(Me.Label20)
        Me.GroupBox16.Controls.Add(Me.emailkennwortpop)
        Me.GroupBox16.Controls.Add(Me.emailanmeldenamepop)
        Me.GroupBox16.Controls.Add(Me.Label21)
        Me.GroupBox16.Controls.Add(Me.Label22)
        Me.GroupBox16.Location = New System.Drawing.Point(364, 13)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(293, 190)
        Me.GroupBox16.TabIndex = 14
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "POP/IMAP"
        'button_sync_pop
        Me.button_sync_pop.Location = New System.Drawing.Point(128, 157)
        Me.button_sync_pop.Name = "button_sync_pop"
        Me.button_sync_pop.Size = New System.Drawing.Size(75, 21)
        Me.button_sync_pop.TabIndex = 48
        Me.button_sync_pop.Text = "Sync"
        Me.button_sync_pop.UseVisualStyleBackColor = True
        'rb_imap
        Me.rb_imap.AutoSize = True
        Me.rb_imap.Location = New System.Drawing.Point(240, 8)
        Me.rb_imap.Name = "rb_imap"
        Me.rb_imap.Size = New System.Drawing.Size(51, 17)
        Me.rb_imap.TabIndex = 46
        Me.rb_imap.TabStop = True
        Me.rb_imap.Text = "IMAP"
        Me.rb_imap.UseVisualStyleBackColor = True
        'rb_pop
        Me.rb_pop.AutoSize = True
        Me.rb_pop.Checked = True
        Me.rb_pop.Location = New System.Drawing.Point(131, 9)
        Me.rb_pop.Name = "rb_pop"
        Me.rb_pop.Size = New System.Drawing.Size(47, 17)
        Me.rb_pop.TabIndex = 45
        Me.rb_pop.TabStop = True
        Me.rb_pop.Text = "POP"
        Me.rb_pop.UseVisualStyleBackColor = True
        'emailserverpop
        Me.emailserverpop.AcceptsReturn = True
        Me.emailserverpop.Location = New System.Drawing.Point(128, 26)
        Me.emailserverpop.Name = "emailserverpop"
        Me.emailserverpop.Size = New System.Drawing.Size(159, 20)
        Me.emailserverpop.TabIndex = 44
        'Label24
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(15, 32)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(69, 13)
        Me.Label24.TabIndex = 43
        Me.Label24.Text = "eMail-Server:"
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(172, 55)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(125, 13)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "( voreingestellt 110/143 )"
        'emailportpop
        Me.emailportpop.AcceptsReturn = True
        Me.emailportpop.Location = New System.Drawing.Point(128, 52)
        Me.emailportpop.Name = "emailportpop"
        Me.emailportpop.Size = New System.Drawing.Size(43, 20)
        Me.emailportpop.TabIndex = 41
        Me.emailportpop.Text = "110"
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(15, 57)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(57, 13)
        Me.Label19.TabIndex = 40
        Me.Label19.Text = "eMail-Port:"
        'emailtestpop
        Me.emailtestpop.Location = New System.Drawing.Point(214, 157)
        Me.emailtestpop.Name = "emailtestpop"
        Me.emailtestpop.Size = New System.Drawing.Size(73, 21)
        Me.emailtestpop.TabIndex = 30
        Me.emailtestpop.Text = "TEST"
        Me.emailtestpop.UseVisualStyleBackColor = True
        'emailspeicherpop
        Me.emailspeicherpop.Location = New System.Drawing.Point(14, 157)
        Me.emailspeicherpop.Name = "emailspeicherpop"
        Me.emailspeicherpop.Size = New System.Drawing.Size(69, 21)
        Me.emailspeicherpop.TabIndex = 37
        Me.emailspeicherpop.Text = "speichern"
        Me.emailspeicherpop.UseVisualStyleBackColor = True
        'emailemailpop
        Me.emailemailpop.Location = New System.Drawing.Point(128, 127)
        Me.emailemailpop.Name = "emailemailpop"
        Me.emailemailpop.Size = New System.Drawing.Size(159, 20)
        Me.emailemailpop.TabIndex = 36
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(15, 128)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(105, 13)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "eMail des Postfachs:"
        'emailkennwortpop
        Me.emailkennwortpop.Location = New System.Drawing.Point(128, 102)
        Me.emailkennwortpop.Name = "emailkennwortpop"
        Me.emailkennwortpop.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.emailkennwortpop.Size = New System.Drawing.Size(159, 20)
        Me.emailkennwortpop.TabIndex = 34
        'emailanmeldenamepop
        Me.emailanmeldenamepop.Location = New System.Drawing.Point(128, 78)
        Me.emailanmeldenamepop.Name = "emailanmeldenamepop"
        Me.emailanmeldenamepop.Size = New System.Drawing.Size(159, 20)
        Me.emailanmeldenamepop.TabIndex = 33
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(15, 84)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(82, 13)
        Me.Label21.TabIndex = 31
        Me.Label21.Text = "Anmelde-Name:"
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(15, 106)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(99, 13)
        Me.Label22.TabIndex = 32
        Me.Label22.Text = "Anmelde-Kennwort:"
        'GroupBox15
        Me.GroupBox15.Controls.Add(Me.button_sync_smtp)
        Me.GroupBox15.Controls.Add(Me.emailemailsmtp)
        Me.GroupBox15.Controls.Add(Me.Label26)
        Me.GroupBox15.Controls.Add(Me.emailkennwortsmtp)
        Me.GroupBox15.Controls.Add(Me.emailanmeldenamesmtp)
        Me.GroupBox15.Controls.Add(Me.Label27)
        Me.GroupBox15.Controls.Add(Me.Label28)
        Me.GroupBox15.Controls.Add(Me.emailtestsmtp)
        Me.GroupBox15.Controls.Add(Me.emailspeichersmtp)
        Me.GroupBox15.Controls.Add(Me.Label23)
        Me.GroupBox15.Controls.Add(Me.emailserversmtp)
        Me.GroupBox15.Controls.Add(Me.Label18)
        Me.GroupBox15.Controls.Add(Me.emailportsmtp)
        Me.GroupBox15.Controls.Add(Me.Label15)
        Me.GroupBox15.Location = New System.Drawing.Point(22, 13)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(291, 190)
        Me.GroupBox15.TabIndex = 13
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "SMTP"
        'button_sync_smtp
        Me.button_sync_smtp.Location = New System.Drawing.Point(126, 154)
        Me.button_sync_smtp.Name = "button_sync_smtp"
        Me.button_sync_smtp.Size = New System.Drawing.Size(75, 22)
        Me.button_sync_smtp.TabIndex = 49
        Me.button_sync_smtp.Text = "Sync"
        Me.button_sync_smtp.UseVisualStyleBackColor = True
        'emailemailsmtp
        Me.emailemailsmtp.Location = New System.Drawing.Point(126, 125)
        Me.emailemailsmtp.Name = "emailemailsmtp"
        Me.emailemailsmtp.Size = New System.Drawing.Size(159, 20)
        Me.emailemailsmtp.TabIndex = 42
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(13, 126)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(105, 13)
        Me.Label26.TabIndex = 41
        Me.Label26.Text = "eMail des Postfachs:"
        'emailkennwortsmtp
        Me.emailkennwortsmtp.Location = New System.Drawing.Point(126, 100)
        Me.emailkennwortsmtp.Name = "emailkennwortsmtp"
        Me.emailkennwortsmtp.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.emailkennwortsmtp.Size = New System.Drawing.Size(159, 20)
        Me.emailkennwortsmtp.TabIndex = 40
        'emailanmeldenamesmtp
        Me.emailanmeldenamesmtp.Location = New System.Drawing.Point(126, 76)
        Me.emailanmeldenamesmtp.Name = "emailanmeldenamesmtp"
        Me.emailanmeldenamesmtp.Size = New System.Drawing.Size(159, 20)
        Me.emailanmeldenamesmtp.TabIndex = 39
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(13, 82)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(82, 13)
        Me.Label27.TabIndex = 37
        Me.Label27.Text = "Anmelde-Name:"
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(13, 104)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(99, 13)
        Me.Label28.TabIndex = 38
        Me.Label28.Text = "Anmelde-Kennwort:"
        'emailtestsmtp
        Me.emailtestsmtp.Location = New System.Drawing.Point(212, 154)
        Me.emailtestsmtp.Name = "emailtestsmtp"
        Me.emailtestsmtp.Size = New System.Drawing.Size(73, 22)
        Me.emailtestsmtp.TabIndex = 25
        Me.emailtestsmtp.Text = "TEST"
        Me.emailtestsmtp.UseVisualStyleBackColor = True
        'emailspeichersmtp
        Me.emailspeichersmtp.Location = New System.Drawing.Point(18, 154)
        Me.emailspeichersmtp.Name = "emailspeichersmtp"
        Me.emailspeichersmtp.Size = New System.Drawing.Size(69, 22)
        Me.emailspeichersmtp.TabIndex = 26
        Me.emailspeichersmtp.Text = "speichern"
        Me.emailspeichersmtp.UseVisualStyleBackColor = True
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(13, 31)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(102, 13)
        Me.Label23.TabIndex = 4
        Me.Label23.Text = "eMail-Server-SMTP:"
        'emailserversmtp
        Me.emailserversmtp.AcceptsReturn = True
        Me.emailserversmtp.Location = New System.Drawing.Point(126, 25)
        Me.emailserversmtp.Name = "emailserversmtp"
        Me.emailserversmtp.Size = New System.Drawing.Size(159, 20)
        Me.emailserversmtp.TabIndex = 7
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(13, 55)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 13)
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "eMail-Port-SMTP:"
        'emailportsmtp
        Me.emailportsmtp.AcceptsReturn = True
        Me.emailportsmtp.Location = New System.Drawing.Point(126, 50)
        Me.emailportsmtp.Name = "emailportsmtp"
        Me.emailportsmtp.Size = New System.Drawing.Size(43, 20)
        Me.emailportsmtp.TabIndex = 17
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(175, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 13)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "( voreingestellt 25 )"
        'TabPage6
        Me.TabPage6.Controls.Add(Me.ListBox1)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(688, 363)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Protokoll"
        Me.TabPage6.UseVisualStyleBackColor = True
        'ListBox1
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(3, 3)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(682, 355)
        Me.ListBox1.TabIndex = 0
        'TabPage5
        Me.TabPage5.Controls.Add(Me.GroupBox5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(688, 363)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Empfohlene Einstellung"
        Me.TabPage5.UseVisualStyleBackColor = True
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.PictureBox7)
        Me.GroupBox5.Controls.Add(Me.PictureBox8)
        Me.GroupBox5.Controls.Add(Me.PictureBox6)
        Me.GroupBox5.Controls.Add(Me.PictureBox5)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(649, 231)
        Me.GroupBox5.TabIndex = 14
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Empfohlene Einstellung der Email-Clients"
        'PictureBox7
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(68, 49)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(386, 40)
        Me.PictureBox7.TabIndex = 12
        Me.PictureBox7.TabStop = False
        'PictureBox8
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(55, 127)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(329, 80)
        Me.PictureBox8.TabIndex = 13
        Me.PictureBox8.TabStop = False
        'PictureBox6
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(27, 49)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(22, 23)
        Me.PictureBox6.TabIndex = 8
        Me.PictureBox6.TabStop = False
        'PictureBox5
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(27, 127)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(22, 23)
        Me.PictureBox5.TabIndex = 9
        Me.PictureBox5.TabStop = False
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(24, 111)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Microsoft LiveMail"
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Mozilla Thunderbird"
        'TabPage4
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(688, 363)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Hilfe/Info"
        Me.TabPage4.UseVisualStyleBackColor = True
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.PictureBox9)
        Me.GroupBox4.Controls.Add(Me.Label58)
        Me.GroupBox4.Controls.Add(Me.RichTextBox1)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.PictureBox3)
        Me.GroupBox4.Controls.Add(Me.PictureBox4)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(637, 315)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Hilfe/Info"
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(399, 270)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(22, 13)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "an:"
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(422, 270)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "spenden@mailhost.example"
        'PictureBox9
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(240, 234)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(153, 49)
        Me.PictureBox9.TabIndex = 12
        Me.PictureBox9.TabStop = False
        'Label58
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(138, 175)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(19, 13)
        Me.Label58.TabIndex = 11
        Me.Label58.Text = "33"
        'RichTextBox1
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Location = New System.Drawing.Point(6, 32)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(625, 189)
        Me.RichTextBox1.TabIndex = 1
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 256)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(177, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Mit folgenden Email-Clients getestet:"
        'PictureBox3
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(36, 272)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(22, 23)
        Me.PictureBox3.TabIndex = 9
        Me.PictureBox3.TabStop = False
        'PictureBox4
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(8, 272)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(22, 23)
        Me.PictureBox4.TabIndex = 8
        Me.PictureBox4.TabStop = False
        'checkIP
        Me.checkIP.Enabled = True
        Me.checkIP.Interval = 21600000
        'Panel1
        Me.Panel1.Controls.Add(Me.RichTextBox2)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Location = New System.Drawing.Point(6, 434)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(702, 389)
        Me.Panel1.TabIndex = 1
        Me.Panel1.Visible = False
        'RichTextBox2
        Me.RichTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox2.Location = New System.Drawing.Point(62, 114)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(493, 134)
        Me.RichTextBox2.TabIndex = 1
        Me.RichTextBox2.Text = resources.GetString("RichTextBox2.Text")
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(63, 82)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(172, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "mailhost.example bittet um etwas Geduld"
        'ContextMenuStrip1
        Me.ContextMenuStrip1.BackColor = System.Drawing.Color.White
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.remindanzeigenToolStripMenuItem, Me.ProgrammBeendenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(181, 48)
        'remindanzeigenToolStripMenuItem
        Me.remindanzeigenToolStripMenuItem.Name = "remindanzeigenToolStripMenuItem"
        Me.remindanzeigenToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.remindanzeigenToolStripMenuItem.Text = "anzeigen"
        'ProgrammBeendenToolStripMenuItem
        Me.ProgrammBeendenToolStripMenuItem.Name = "ProgrammBeendenToolStripMenuItem"
        Me.ProgrammBeendenToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ProgrammBeendenToolStripMenuItem.Text = "programm beenden"
        'NotifyIcon1
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        'ImageList1
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "de_off.jpg")
        Me.ImageList1.Images.SetKeyName(1, "gb_off.jpg")
        Me.ImageList1.Images.SetKeyName(2, "de.png")
        Me.ImageList1.Images.SetKeyName(3, "gb.png")
        'emailControll
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(707, 400)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "emailControll"
        Me.Text = "ixriro_emailserver"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        CType(Me.DGV_gesperrt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.DGV_smtp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_pop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents DGV_gesperrt As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_pop As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox4 As System.Windows.Forms.RichTextBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents checkIP As System.Windows.Forms.Timer
    Friend WithEvents email_crypt_ja As System.Windows.Forms.RadioButton
    Friend WithEvents email_crypt_nein As System.Windows.Forms.RadioButton
    Friend WithEvents emailsyncpop_inteval As System.Windows.Forms.TextBox
    Friend WithEvents emailsyncpop_last As System.Windows.Forms.TextBox
    Friend WithEvents emailsyncpop_wtbis As System.Windows.Forms.ComboBox
    Friend WithEvents emailsyncpop_wtvon As System.Windows.Forms.ComboBox
    Friend WithEvents emailsyncpop_zeitbis As System.Windows.Forms.ComboBox
    Friend WithEvents emailsyncpop_zeitvon As System.Windows.Forms.ComboBox
    Friend WithEvents emailsyncsmtp_on As System.Windows.Forms.CheckBox
    Friend WithEvents timer_hole_www As System.Windows.Forms.Timer
    Friend WithEvents timer_sende_www As System.Windows.Forms.Timer
    Friend WithEvents ts_neu As System.Windows.Forms.ToolStripButton
End Class
