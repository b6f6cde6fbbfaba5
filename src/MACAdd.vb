Public Class MACAdd

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Each box is a hexadecimal octet, so "20" stores 32 and "AB" 171.
        UDP.MacAddress(0) = Val("&H" & m1.Text)
        UDP.MacAddress(1) = Val("&H" & m2.Text)
        UDP.MacAddress(2) = Val("&H" & m3.Text)
        UDP.MacAddress(3) = Val("&H" & m4.Text)
        UDP.MacAddress(4) = Val("&H" & m5.Text)
        UDP.MacAddress(5) = Val("&H" & m6.Text)

        UDP.macopen = False
        Me.Close()
    End Sub

End Class
