<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRPSN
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
        Me.Label5 = New System.Windows.Forms.Label()
        Me.m6 = New System.Windows.Forms.TextBox()
        Me.m5 = New System.Windows.Forms.TextBox()
        Me.m4 = New System.Windows.Forms.TextBox()
        Me.m3 = New System.Windows.Forms.TextBox()
        Me.m2 = New System.Windows.Forms.TextBox()
        Me.m1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(57, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(241, 25)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "Dranono Repeater SN"
        '
        'm6
        '
        Me.m6.Location = New System.Drawing.Point(182, 232)
        Me.m6.Name = "m6"
        Me.m6.Size = New System.Drawing.Size(28, 20)
        Me.m6.TabIndex = 50
        Me.m6.Text = "20"
        '
        'm5
        '
        Me.m5.Location = New System.Drawing.Point(148, 232)
        Me.m5.Name = "m5"
        Me.m5.Size = New System.Drawing.Size(28, 20)
        Me.m5.TabIndex = 49
        Me.m5.Text = "10"
        '
        'm4
        '
        Me.m4.Location = New System.Drawing.Point(114, 232)
        Me.m4.Name = "m4"
        Me.m4.Size = New System.Drawing.Size(28, 20)
        Me.m4.TabIndex = 48
        Me.m4.Text = "8"
        '
        'm3
        '
        Me.m3.Location = New System.Drawing.Point(80, 232)
        Me.m3.Name = "m3"
        Me.m3.Size = New System.Drawing.Size(28, 20)
        Me.m3.TabIndex = 47
        Me.m3.Text = "6"
        '
        'm2
        '
        Me.m2.Location = New System.Drawing.Point(46, 232)
        Me.m2.Name = "m2"
        Me.m2.Size = New System.Drawing.Size(28, 20)
        Me.m2.TabIndex = 46
        Me.m2.Text = "4"
        '
        'm1
        '
        Me.m1.Location = New System.Drawing.Point(12, 232)
        Me.m1.Name = "m1"
        Me.m1.Size = New System.Drawing.Size(28, 20)
        Me.m1.TabIndex = 45
        Me.m1.Text = "2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 216)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "MAC Address"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(221, 295)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 43
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(53, 295)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 42
        Me.Button1.Text = "Program"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(12, 173)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(328, 21)
        Me.ComboBox2.TabIndex = 40
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 156)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Model"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(12, 132)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox1.TabIndex = 41
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "PCB Rev"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(12, 70)
        Me.TextBox1.MaxLength = 12
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(159, 31)
        Me.TextBox1.TabIndex = 37
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Serial Number"
        '
        'frmRPSN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(363, 372)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.m6)
        Me.Controls.Add(Me.m5)
        Me.Controls.Add(Me.m4)
        Me.Controls.Add(Me.m3)
        Me.Controls.Add(Me.m2)
        Me.Controls.Add(Me.m1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmRPSN"
        Me.Text = "frmRPsn"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label5 As Label
    Friend WithEvents m6 As TextBox
    Friend WithEvents m5 As TextBox
    Friend WithEvents m4 As TextBox
    Friend WithEvents m3 As TextBox
    Friend WithEvents m2 As TextBox
    Friend WithEvents m1 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label1 As Label
End Class
