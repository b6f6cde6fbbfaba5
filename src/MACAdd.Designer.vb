<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MACAdd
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
        Me.Label4 = New System.Windows.Forms.Label()
        Me.m1 = New System.Windows.Forms.TextBox()
        Me.m2 = New System.Windows.Forms.TextBox()
        Me.m3 = New System.Windows.Forms.TextBox()
        Me.m4 = New System.Windows.Forms.TextBox()
        Me.m5 = New System.Windows.Forms.TextBox()
        Me.m6 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(89, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "MAC Address"
        '
        'm1
        '
        Me.m1.Location = New System.Drawing.Point(24, 43)
        Me.m1.Name = "m1"
        Me.m1.Size = New System.Drawing.Size(28, 20)
        Me.m1.TabIndex = 1
        '
        'm2
        '
        Me.m2.Location = New System.Drawing.Point(58, 43)
        Me.m2.Name = "m2"
        Me.m2.Size = New System.Drawing.Size(28, 20)
        Me.m2.TabIndex = 2
        '
        'm3
        '
        Me.m3.Location = New System.Drawing.Point(92, 43)
        Me.m3.Name = "m3"
        Me.m3.Size = New System.Drawing.Size(28, 20)
        Me.m3.TabIndex = 3
        '
        'm4
        '
        Me.m4.Location = New System.Drawing.Point(126, 43)
        Me.m4.Name = "m4"
        Me.m4.Size = New System.Drawing.Size(28, 20)
        Me.m4.TabIndex = 4
        '
        'm5
        '
        Me.m5.Location = New System.Drawing.Point(160, 43)
        Me.m5.Name = "m5"
        Me.m5.Size = New System.Drawing.Size(28, 20)
        Me.m5.TabIndex = 5
        '
        'm6
        '
        Me.m6.Location = New System.Drawing.Point(194, 43)
        Me.m6.Name = "m6"
        Me.m6.Size = New System.Drawing.Size(28, 20)
        Me.m6.TabIndex = 6
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(73, 80)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 35)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'MACAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(246, 132)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.m6)
        Me.Controls.Add(Me.m5)
        Me.Controls.Add(Me.m4)
        Me.Controls.Add(Me.m3)
        Me.Controls.Add(Me.m2)
        Me.Controls.Add(Me.m1)
        Me.Controls.Add(Me.Label4)
        Me.Name = "MACAdd"
        Me.Text = "MACAdd"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents m1 As System.Windows.Forms.TextBox
    Friend WithEvents m2 As System.Windows.Forms.TextBox
    Friend WithEvents m3 As System.Windows.Forms.TextBox
    Friend WithEvents m4 As System.Windows.Forms.TextBox
    Friend WithEvents m5 As System.Windows.Forms.TextBox
    Friend WithEvents m6 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
