<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class APSN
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.m6 = New System.Windows.Forms.TextBox()
        Me.m5 = New System.Windows.Forms.TextBox()
        Me.m4 = New System.Windows.Forms.TextBox()
        Me.m3 = New System.Windows.Forms.TextBox()
        Me.m2 = New System.Windows.Forms.TextBox()
        Me.m1 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(141, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "SN"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(144, 51)
        Me.TextBox1.MaxLength = 12
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "1234-5678-08"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(141, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "PCB Rev"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(144, 121)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox1.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(35, 174)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Model"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(38, 191)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(328, 21)
        Me.ComboBox2.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(144, 332)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 35)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(119, 240)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "MAC Address"
        '
        'm6
        '
        Me.m6.Location = New System.Drawing.Point(262, 263)
        Me.m6.Name = "m6"
        Me.m6.Size = New System.Drawing.Size(28, 20)
        Me.m6.TabIndex = 11
        Me.m6.Text = "20"
        '
        'm5
        '
        Me.m5.Location = New System.Drawing.Point(228, 263)
        Me.m5.Name = "m5"
        Me.m5.Size = New System.Drawing.Size(28, 20)
        Me.m5.TabIndex = 10
        Me.m5.Text = "10"
        '
        'm4
        '
        Me.m4.Location = New System.Drawing.Point(194, 263)
        Me.m4.Name = "m4"
        Me.m4.Size = New System.Drawing.Size(28, 20)
        Me.m4.TabIndex = 9
        Me.m4.Text = "8"
        '
        'm3
        '
        Me.m3.Location = New System.Drawing.Point(160, 263)
        Me.m3.Name = "m3"
        Me.m3.Size = New System.Drawing.Size(28, 20)
        Me.m3.TabIndex = 8
        Me.m3.Text = "6"
        '
        'm2
        '
        Me.m2.Location = New System.Drawing.Point(126, 263)
        Me.m2.Name = "m2"
        Me.m2.Size = New System.Drawing.Size(28, 20)
        Me.m2.TabIndex = 7
        Me.m2.Text = "4"
        '
        'm1
        '
        Me.m1.Location = New System.Drawing.Point(92, 263)
        Me.m1.Name = "m1"
        Me.m1.Size = New System.Drawing.Size(28, 20)
        Me.m1.TabIndex = 6
        Me.m1.Text = "2"
        '
        'APSN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 422)
        Me.Controls.Add(Me.m6)
        Me.Controls.Add(Me.m5)
        Me.Controls.Add(Me.m4)
        Me.Controls.Add(Me.m3)
        Me.Controls.Add(Me.m2)
        Me.Controls.Add(Me.m1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "APSN"
        Me.Text = "APSN"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents m6 As System.Windows.Forms.TextBox
    Friend WithEvents m5 As System.Windows.Forms.TextBox
    Friend WithEvents m4 As System.Windows.Forms.TextBox
    Friend WithEvents m3 As System.Windows.Forms.TextBox
    Friend WithEvents m2 As System.Windows.Forms.TextBox
    Friend WithEvents m1 As System.Windows.Forms.TextBox
End Class
