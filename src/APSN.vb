''' <summary>
''' Collects a PCB version, a model, a serial number and a MAC address from the form and writes them
''' into fields of UDP. Load fills the two lists. The button handler first checks that twelve
''' characters are typed and that both lists have a selection, and writes nothing if a check fails.
''' It then clears UDP.apsnopen and closes the form.
''' </summary>
Public Class APSN

    Private Sub APSN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.Items.Add("00.30")
        ComboBox1.Items.Add("00.51")
        ComboBox1.Items.Add("01.00")

        ComboBox2.Items.Add("Dranono Access Point MHAP-8P")
        ComboBox2.Items.Add("Dranono Access Point MHAP-4P")
        ComboBox2.Items.Add("Dranono Access Point MHAP-8D")
        ComboBox2.Items.Add("Dranono Access Point MHAP-4D")

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' SendAPSN sends the 12 characters as typed, dashes included.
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

        Dim st As String = ComboBox1.SelectedItem
        ' Each character is stored as its character code, so "00.30" gives 48, 48, 46, 51, 48.
        UDP.PCBRev(0) = Asc(Mid(st, 1, 1))
        UDP.PCBRev(1) = Asc(Mid(st, 2, 1))
        UDP.PCBRev(2) = Asc(Mid(st, 3, 1))
        UDP.PCBRev(3) = Asc(Mid(st, 4, 1))
        UDP.PCBRev(4) = Asc(Mid(st, 5, 1))

        ' Model numbers start at 1, so MHAP-8P is 1 and MHAP-4D is 4.
        UDP.Model(0) = ComboBox2.SelectedIndex + 1
        UDP.ModelString = ComboBox2.SelectedItem


        ' Positions 5 and 10 are skipped as separators, so "1234-5678-90" gives 1 to 9 then 0; any
        ' non-digit yields 0.
        UDP.SN(0) = Val(Mid(TextBox1.Text, 1, 1))
        UDP.SN(1) = Val(Mid(TextBox1.Text, 2, 1))
        UDP.SN(2) = Val(Mid(TextBox1.Text, 3, 1))
        UDP.SN(3) = Val(Mid(TextBox1.Text, 4, 1))
        UDP.SN(4) = Val(Mid(TextBox1.Text, 6, 1))
        UDP.SN(5) = Val(Mid(TextBox1.Text, 7, 1))
        UDP.SN(6) = Val(Mid(TextBox1.Text, 8, 1))
        UDP.SN(7) = Val(Mid(TextBox1.Text, 9, 1))
        UDP.SN(8) = Val(Mid(TextBox1.Text, 11, 1))
        UDP.SN(9) = Val(Mid(TextBox1.Text, 12, 1))

        UDP.SNString = TextBox1.Text
        ' Each field is a hexadecimal octet, so "20" gives 32 and "AB" 171.
        UDP.MacAddress(0) = Val("&H" & m1.Text)
        UDP.MacAddress(1) = Val("&H" & m2.Text)
        UDP.MacAddress(2) = Val("&H" & m3.Text)
        UDP.MacAddress(3) = Val("&H" & m4.Text)
        UDP.MacAddress(4) = Val("&H" & m5.Text)
        UDP.MacAddress(5) = Val("&H" & m6.Text)

        UDP.apsnopen = False
        Me.Close()


    End Sub

End Class
