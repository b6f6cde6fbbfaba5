''' <summary>
''' Collects a dock's serial number, PCB version, model and six-octet MAC address from the user, and
''' on confirmation writes them into shared fields on UDP. Load fills the two choice lists, and
''' TextBox1_TextChanged inserts dashes as the serial is typed. Button1_Click validates the inputs,
''' splits each one into numeric values, clears UDP.docksnopen and closes the form. Button2 closes
''' without storing anything.
''' </summary>
Public Class frmDockSN
    Private Sub frmDockSN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Versions are kept as five-character text so Button1_Click can split them one character
        ' per DockPCB slot.
        ComboBox1.Items.Add("00.30")
        ComboBox1.Items.Add("00.40")
        ComboBox1.Items.Add("00.50")
        ComboBox1.Items.Add("01.00")

        ' List order matters: Button1_Click stores SelectedIndex + 1 as the model number, so the
        ' first entry becomes 1 and the second 2.
        ComboBox2.Items.Add("Dranono SmartDock MHSD-8")
        ComboBox2.Items.Add("Dranono SmartDock MHSD-4")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Only the minimum length is checked; characters beyond the twelfth are kept in
        ' DockSNstring but never split into DockSN.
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
        Dim s As String = ComboBox1.SelectedItem
        ' Val returns 0 for the dot, so "00.30" yields 0, 0, 0, 3, 0.
        UDP.DockPCB(0) = Val(Mid(s, 1, 1))
        UDP.DockPCB(1) = Val(Mid(s, 2, 1))
        UDP.DockPCB(2) = Val(Mid(s, 3, 1))
        UDP.DockPCB(3) = Val(Mid(s, 4, 1))
        UDP.DockPCB(4) = Val(Mid(s, 5, 1))

        UDP.Model(0) = ComboBox2.SelectedIndex + 1
        UDP.ModelString = ComboBox2.SelectedItem

        ' Positions 5 and 10 hold the dashes added by TextBox1_TextChanged and are skipped, so
        ' "1234-5678-90" becomes the digits 1 through 9 and then 0; any other non-digit becomes 0.
        UDP.DockSN(0) = Val(Mid(TextBox1.Text, 1, 1))
        UDP.DockSN(1) = Val(Mid(TextBox1.Text, 2, 1))
        UDP.DockSN(2) = Val(Mid(TextBox1.Text, 3, 1))
        UDP.DockSN(3) = Val(Mid(TextBox1.Text, 4, 1))
        UDP.DockSN(4) = Val(Mid(TextBox1.Text, 6, 1))
        UDP.DockSN(5) = Val(Mid(TextBox1.Text, 7, 1))
        UDP.DockSN(6) = Val(Mid(TextBox1.Text, 8, 1))
        UDP.DockSN(7) = Val(Mid(TextBox1.Text, 9, 1))
        UDP.DockSN(8) = Val(Mid(TextBox1.Text, 11, 1))
        UDP.DockSN(9) = Val(Mid(TextBox1.Text, 12, 1))
        UDP.DockSNstring = TextBox1.Text

        ' Each box is a hexadecimal octet, so "20" stores 32 and "AB" 171.
        UDP.DockMacAddress(0) = Val("&H" & m1.Text)
        UDP.DockMacAddress(1) = Val("&H" & m2.Text)
        UDP.DockMacAddress(2) = Val("&H" & m3.Text)
        UDP.DockMacAddress(3) = Val("&H" & m4.Text)
        UDP.DockMacAddress(4) = Val("&H" & m5.Text)
        UDP.DockMacAddress(5) = Val("&H" & m6.Text)

        ' Cleared only here, after every field has been written.
        UDP.docksnopen = False
        Close()
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' Appending the dash raises this event again at length 5 or 10, where neither test
        ' matches, so no second dash is added.
        If TextBox1.TextLength = 4 Then
            TextBox1.Text = TextBox1.Text + "-"
            TextBox1.SelectionStart = 6
        End If
        If TextBox1.TextLength = 9 Then
            TextBox1.Text = TextBox1.Text + "-"
            TextBox1.SelectionStart = 10
        End If
    End Sub

    ''' <summary>
    ''' These handlers are empty; the MAC boxes are read only in Button1_Click.
    ''' </summary>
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
    ''' Leaves UDP untouched, including docksnopen.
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
