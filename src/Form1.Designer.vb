<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.sn1 = New System.Windows.Forms.TextBox()
        Me.n1 = New System.Windows.Forms.TextBox()
        Me.sn2 = New System.Windows.Forms.TextBox()
        Me.n2 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.ip1 = New System.Windows.Forms.TextBox()
        Me.ip2 = New System.Windows.Forms.TextBox()
        Me.sn3 = New System.Windows.Forms.TextBox()
        Me.n3 = New System.Windows.Forms.TextBox()
        Me.ip3 = New System.Windows.Forms.TextBox()
        Me.b1 = New System.Windows.Forms.Button()
        Me.b2 = New System.Windows.Forms.Button()
        Me.b3 = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.AckTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.DelayTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.crclabel = New System.Windows.Forms.Label()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.OutAddress = New System.Windows.Forms.Label()
        Me.DB1 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(293, 152)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(349, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1162, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "BearLake IP:"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1237, 176)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "BearLake IP:"
        Me.Label2.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1165, 229)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(109, 37)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Find BearLake"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(357, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(230, 19)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Dialog, Launching Webpage!"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(267, 195)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(395, 73)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 2000
        '
        'Timer3
        '
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1162, 194)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "BearLake Name:"
        Me.Label4.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(1252, 195)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "BearLake Name:"
        Me.Label5.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(1162, 211)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "BearLake SN:"
        Me.Label6.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(1242, 211)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "BearLake Name:"
        Me.Label7.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox1.Location = New System.Drawing.Point(12, 27)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(165, 20)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.Text = "Serial Number"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox2.Location = New System.Drawing.Point(177, 27)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(167, 20)
        Me.TextBox2.TabIndex = 7
        Me.TextBox2.Text = "Name"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(270, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Dialog UVHF Access Points discovered are listed below"
        '
        'sn1
        '
        Me.sn1.Location = New System.Drawing.Point(12, 48)
        Me.sn1.Name = "sn1"
        Me.sn1.Size = New System.Drawing.Size(165, 20)
        Me.sn1.TabIndex = 7
        Me.sn1.TabStop = False
        Me.sn1.Text = " "
        Me.sn1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.sn1.Visible = False
        '
        'n1
        '
        Me.n1.Location = New System.Drawing.Point(177, 48)
        Me.n1.Name = "n1"
        Me.n1.Size = New System.Drawing.Size(167, 20)
        Me.n1.TabIndex = 7
        Me.n1.TabStop = False
        Me.n1.Text = " "
        Me.n1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.n1.Visible = False
        '
        'sn2
        '
        Me.sn2.Location = New System.Drawing.Point(12, 69)
        Me.sn2.Name = "sn2"
        Me.sn2.Size = New System.Drawing.Size(165, 20)
        Me.sn2.TabIndex = 7
        Me.sn2.TabStop = False
        Me.sn2.Text = " "
        Me.sn2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.sn2.Visible = False
        '
        'n2
        '
        Me.n2.Location = New System.Drawing.Point(177, 69)
        Me.n2.Name = "n2"
        Me.n2.Size = New System.Drawing.Size(167, 20)
        Me.n2.TabIndex = 7
        Me.n2.TabStop = False
        Me.n2.Text = " "
        Me.n2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.n2.Visible = False
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox7.Location = New System.Drawing.Point(344, 27)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(129, 20)
        Me.TextBox7.TabIndex = 7
        Me.TextBox7.Text = "IP Address"
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ip1
        '
        Me.ip1.Location = New System.Drawing.Point(344, 48)
        Me.ip1.Name = "ip1"
        Me.ip1.Size = New System.Drawing.Size(129, 20)
        Me.ip1.TabIndex = 7
        Me.ip1.TabStop = False
        Me.ip1.Text = " "
        Me.ip1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ip1.Visible = False
        '
        'ip2
        '
        Me.ip2.Location = New System.Drawing.Point(344, 69)
        Me.ip2.Name = "ip2"
        Me.ip2.Size = New System.Drawing.Size(129, 20)
        Me.ip2.TabIndex = 7
        Me.ip2.TabStop = False
        Me.ip2.Text = " "
        Me.ip2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ip2.Visible = False
        '
        'sn3
        '
        Me.sn3.Location = New System.Drawing.Point(12, 90)
        Me.sn3.Name = "sn3"
        Me.sn3.Size = New System.Drawing.Size(165, 20)
        Me.sn3.TabIndex = 7
        Me.sn3.TabStop = False
        Me.sn3.Text = " "
        Me.sn3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.sn3.Visible = False
        '
        'n3
        '
        Me.n3.Location = New System.Drawing.Point(177, 90)
        Me.n3.Name = "n3"
        Me.n3.Size = New System.Drawing.Size(167, 20)
        Me.n3.TabIndex = 7
        Me.n3.TabStop = False
        Me.n3.Text = " "
        Me.n3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.n3.Visible = False
        '
        'ip3
        '
        Me.ip3.Location = New System.Drawing.Point(344, 90)
        Me.ip3.Name = "ip3"
        Me.ip3.Size = New System.Drawing.Size(129, 20)
        Me.ip3.TabIndex = 7
        Me.ip3.TabStop = False
        Me.ip3.Text = " "
        Me.ip3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ip3.Visible = False
        '
        'b1
        '
        Me.b1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.b1.Location = New System.Drawing.Point(475, 47)
        Me.b1.Name = "b1"
        Me.b1.Size = New System.Drawing.Size(151, 22)
        Me.b1.TabIndex = 9
        Me.b1.TabStop = False
        Me.b1.Text = "Launch Webpage"
        Me.b1.UseVisualStyleBackColor = False
        Me.b1.Visible = False
        '
        'b2
        '
        Me.b2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.b2.Location = New System.Drawing.Point(475, 68)
        Me.b2.Name = "b2"
        Me.b2.Size = New System.Drawing.Size(151, 22)
        Me.b2.TabIndex = 9
        Me.b2.TabStop = False
        Me.b2.Text = "Launch Webpage"
        Me.b2.UseVisualStyleBackColor = False
        Me.b2.Visible = False
        '
        'b3
        '
        Me.b3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.b3.Location = New System.Drawing.Point(475, 89)
        Me.b3.Name = "b3"
        Me.b3.Size = New System.Drawing.Size(151, 22)
        Me.b3.TabIndex = 9
        Me.b3.TabStop = False
        Me.b3.Text = "Launch Webpage"
        Me.b3.UseVisualStyleBackColor = False
        Me.b3.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox3.Location = New System.Drawing.Point(475, 27)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(151, 20)
        Me.TextBox3.TabIndex = 7
        Me.TextBox3.Text = "Click Below to Open"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(971, 24)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(93, 23)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "Send BF Mondo"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(983, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "0"
        '
        'AckTimeout
        '
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(1070, 24)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(111, 23)
        Me.Button4.TabIndex = 10
        Me.Button4.Text = "Send FPGA Mondo"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(1163, 269)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Timeouts:"
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(1081, 279)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(13, 13)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "0"
        Me.Label11.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(1163, 243)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 14
        Me.Button5.Text = "listen"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(1070, 54)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(111, 23)
        Me.Button6.TabIndex = 15
        Me.Button6.Text = "Send Webpage data"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button7.Location = New System.Drawing.Point(702, 47)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(111, 22)
        Me.Button7.TabIndex = 15
        Me.Button7.Tag = "0"
        Me.Button7.Text = "Send FullMondo"
        Me.Button7.UseVisualStyleBackColor = False
        Me.Button7.Visible = False
        '
        'DelayTimer
        '
        Me.DelayTimer.Interval = 1000
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(971, 145)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(150, 23)
        Me.Button8.TabIndex = 16
        Me.Button8.Text = "SetDockSN"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(971, 174)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(150, 23)
        Me.Button9.TabIndex = 17
        Me.Button9.Text = "Set Dock MAC Address"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(971, 200)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(150, 23)
        Me.Button10.TabIndex = 17
        Me.Button10.Text = "Set AP MAC Address"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(971, 229)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(150, 23)
        Me.Button11.TabIndex = 17
        Me.Button11.Text = "Set AP SN"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(1070, 112)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "CRC: "
        '
        'crclabel
        '
        Me.crclabel.AutoSize = True
        Me.crclabel.Location = New System.Drawing.Point(1099, 112)
        Me.crclabel.Name = "crclabel"
        Me.crclabel.Size = New System.Drawing.Size(0, 13)
        Me.crclabel.TabIndex = 18
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(1136, 145)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(150, 23)
        Me.Button12.TabIndex = 16
        Me.Button12.Text = "Set Dante Interface SN"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(1136, 174)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(150, 23)
        Me.Button13.TabIndex = 17
        Me.Button13.Text = "Set Dante Interface MAC"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(1148, 155)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(115, 23)
        Me.Button14.TabIndex = 19
        Me.Button14.Text = "Set Repeater SN"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(1148, 185)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(115, 23)
        Me.Button15.TabIndex = 20
        Me.Button15.Text = "Set Repeater MAC"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button16.Location = New System.Drawing.Point(702, 68)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(111, 22)
        Me.Button16.TabIndex = 15
        Me.Button16.Tag = "1"
        Me.Button16.Text = "Send FullMondo"
        Me.Button16.UseVisualStyleBackColor = False
        Me.Button16.Visible = False
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button17.Location = New System.Drawing.Point(702, 89)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(111, 22)
        Me.Button17.TabIndex = 15
        Me.Button17.Tag = "2"
        Me.Button17.Text = "Send FullMondo"
        Me.Button17.UseVisualStyleBackColor = False
        Me.Button17.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox4.Location = New System.Drawing.Point(626, 27)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(76, 20)
        Me.TextBox4.TabIndex = 7
        Me.TextBox4.Text = "Identify"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox5.Location = New System.Drawing.Point(702, 27)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(112, 20)
        Me.TextBox5.TabIndex = 7
        Me.TextBox5.Text = "Mondo File"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button1.Location = New System.Drawing.Point(626, 47)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(76, 22)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "Identify"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button18.Location = New System.Drawing.Point(626, 68)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(76, 22)
        Me.Button18.TabIndex = 21
        Me.Button18.Text = "Identify"
        Me.Button18.UseVisualStyleBackColor = False
        Me.Button18.Visible = False
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button19.Location = New System.Drawing.Point(626, 89)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(76, 22)
        Me.Button19.TabIndex = 21
        Me.Button19.Text = "Identify"
        Me.Button19.UseVisualStyleBackColor = False
        Me.Button19.Visible = False
        '
        'OutAddress
        '
        Me.OutAddress.AutoSize = True
        Me.OutAddress.Location = New System.Drawing.Point(12, 255)
        Me.OutAddress.Name = "OutAddress"
        Me.OutAddress.Size = New System.Drawing.Size(141, 13)
        Me.OutAddress.TabIndex = 22
        Me.OutAddress.Text = "Broadcasting to 192.168.1.1"
        '
        'DB1
        '
        Me.DB1.AutoSize = True
        Me.DB1.Location = New System.Drawing.Point(12, 208)
        Me.DB1.Name = "DB1"
        Me.DB1.Size = New System.Drawing.Size(37, 13)
        Me.DB1.TabIndex = 23
        Me.DB1.Text = "debug"
        Me.DB1.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(719, 152)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Last Response Time: "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(719, 175)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Missed: "
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(722, 206)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 13)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "Sent: "
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(722, 228)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Received: "
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button20.Location = New System.Drawing.Point(814, 89)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(111, 22)
        Me.Button20.TabIndex = 27
        Me.Button20.Tag = "2"
        Me.Button20.Text = "Click to Reset"
        Me.Button20.UseVisualStyleBackColor = False
        Me.Button20.Visible = False
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button21.Location = New System.Drawing.Point(814, 68)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(111, 22)
        Me.Button21.TabIndex = 28
        Me.Button21.Tag = "1"
        Me.Button21.Text = "Click to Reset"
        Me.Button21.UseVisualStyleBackColor = False
        Me.Button21.Visible = False
        '
        'Button22
        '
        Me.Button22.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button22.Location = New System.Drawing.Point(814, 47)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(111, 22)
        Me.Button22.TabIndex = 29
        Me.Button22.Tag = "0"
        Me.Button22.Text = "Click to Reset"
        Me.Button22.UseVisualStyleBackColor = False
        Me.Button22.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox6.Location = New System.Drawing.Point(814, 27)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(112, 20)
        Me.TextBox6.TabIndex = 26
        Me.TextBox6.Text = "Reset Device"
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(938, 281)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.DB1)
        Me.Controls.Add(Me.OutAddress)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.crclabel)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.b3)
        Me.Controls.Add(Me.b2)
        Me.Controls.Add(Me.b1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ip3)
        Me.Controls.Add(Me.ip2)
        Me.Controls.Add(Me.ip1)
        Me.Controls.Add(Me.n3)
        Me.Controls.Add(Me.n2)
        Me.Controls.Add(Me.sn3)
        Me.Controls.Add(Me.n1)
        Me.Controls.Add(Me.sn2)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.sn1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dialog UVHF Discovery App"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents sn1 As System.Windows.Forms.TextBox
    Friend WithEvents n1 As System.Windows.Forms.TextBox
    Friend WithEvents sn2 As System.Windows.Forms.TextBox
    Friend WithEvents n2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ip1 As System.Windows.Forms.TextBox
    Friend WithEvents ip2 As System.Windows.Forms.TextBox
    Friend WithEvents sn3 As System.Windows.Forms.TextBox
    Friend WithEvents n3 As System.Windows.Forms.TextBox
    Friend WithEvents ip3 As System.Windows.Forms.TextBox
    Friend WithEvents b1 As System.Windows.Forms.Button
    Friend WithEvents b2 As System.Windows.Forms.Button
    Friend WithEvents b3 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents AckTimeout As System.Windows.Forms.Timer
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents DelayTimer As System.Windows.Forms.Timer
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents crclabel As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents OutAddress As System.Windows.Forms.Label
    Friend WithEvents DB1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

End Class
