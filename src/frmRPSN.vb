''' <summary>
''' Collects a device's serial number, PCB version, model and MAC address and stores them, split
''' into single digits or octets, in fields of UDP. Load fills the two combo boxes,
''' TextBox1_TextChanged inserts dashes as the serial is typed, and Button1_Click checks the
''' entries, writes every UDP field and closes the form. Button2 closes the form without writing
''' anything to UDP.
''' </summary>
Public Class frmRPSN
    Private Sub frmRPSN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.Items.Add("00.30")
        ComboBox1.Items.Add("00.40")
        ComboBox1.Items.Add("00.50")
        ComboBox1.Items.Add("01.00")

        ' A model's list position matters: Button1_Click stores its index plus one, so the MHRP-8
        ' entry becomes model 1 and MHRP-4 becomes 2.
        ComboBox2.Items.Add("Dranono Repeater MHRP-8")
        ComboBox2.Items.Add("Dranono Repeater MHRP-4")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim pcb As String
        ' Only a minimum length is checked, which is the 10 digits plus the two dashes added while
        ' typing.
        If TextBox1.TextLength < 12 Then
            MsgBox("Please enter 12 digit serial number")
            Exit Sub
        End If

        If ComboBox1.SelectedIndex < 0 Then
            MsgBox("Please select PCB version")
            Exit Sub
        End If
        If ComboBox2.SelectedIndex < 0 Then
            MsgBox("Please select Model")
            Exit Sub
        End If

        pcb = ComboBox1.SelectedItem

        ' Each character of the version is read on its own, and Val of the dot gives 0, so "00.40"
        ' becomes 0, 0, 0, 4, 0.
        UDP.DIPCB(0) = Val(Mid(pcb, 1, 1))
        UDP.DIPCB(1) = Val(Mid(pcb, 2, 1))
        UDP.DIPCB(2) = Val(Mid(pcb, 3, 1))
        UDP.DIPCB(3) = Val(Mid(pcb, 4, 1))
        UDP.DIPCB(4) = Val(Mid(pcb, 5, 1))

        UDP.Model(0) = ComboBox2.SelectedIndex + 1
        UDP.ModelString = ComboBox2.SelectedItem

        ' Positions 5 and 10 hold the typed dashes and are skipped, so "1234-5678-90" fills DISN
        ' with 1 to 9 and then 0.
        UDP.DISN(0) = Val(Mid(TextBox1.Text, 1, 1))
        UDP.DISN(1) = Val(Mid(TextBox1.Text, 2, 1))
        UDP.DISN(2) = Val(Mid(TextBox1.Text, 3, 1))
        UDP.DISN(3) = Val(Mid(TextBox1.Text, 4, 1))
        UDP.DISN(4) = Val(Mid(TextBox1.Text, 6, 1))
        UDP.DISN(5) = Val(Mid(TextBox1.Text, 7, 1))
        UDP.DISN(6) = Val(Mid(TextBox1.Text, 8, 1))
        UDP.DISN(7) = Val(Mid(TextBox1.Text, 9, 1))
        UDP.DISN(8) = Val(Mid(TextBox1.Text, 11, 1))
        UDP.DISN(9) = Val(Mid(TextBox1.Text, 12, 1))
        UDP.DISNstring = TextBox1.Text


        ' Each box is a hexadecimal octet, so "20" stores 32 and "AB" 171.
        UDP.DIMacAddress(0) = Val("&H" & m1.Text)
        UDP.DIMacAddress(1) = Val("&H" & m2.Text)
        UDP.DIMacAddress(2) = Val("&H" & m3.Text)
        UDP.DIMacAddress(3) = Val("&H" & m4.Text)
        UDP.DIMacAddress(4) = Val("&H" & m5.Text)
        UDP.DIMacAddress(5) = Val("&H" & m6.Text)
        UDP.disnopen = False
        Close()

    End Sub

    ''' <summary>
    ''' Appending the dash raises this event again, but the new length of 5 or 10 matches neither
    ''' test, so no dash is added twice.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If TextBox1.TextLength = 4 Then
            TextBox1.Text += "-"
            TextBox1.SelectionStart = 6
        End If
        If TextBox1.TextLength = 9 Then
            TextBox1.Text += "-"
            TextBox1.SelectionStart = 10
        End If

    End Sub

    Private Sub m6_TextChanged(sender As Object, e As EventArgs) Handles m6.TextChanged

    End Sub

    Private Sub m5_TextChanged(sender As Object, e As EventArgs) Handles m5.TextChanged

    End Sub

    Private Sub m4_TextChanged(sender As Object, e As EventArgs) Handles m4.TextChanged

    End Sub

    Private Sub m3_TextChanged(sender As Object, e As EventArgs) Handles m3.TextChanged

    End Sub

    Private Sub m2_TextChanged(sender As Object, e As EventArgs) Handles m2.TextChanged

    End Sub

    Private Sub m1_TextChanged(sender As Object, e As EventArgs) Handles m1.TextChanged

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    ''' <summary>
    ''' Leaves UDP and its disnopen flag exactly as they were, unlike Button1.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
End Class
