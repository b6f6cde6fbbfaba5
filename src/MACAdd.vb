Public Class MACAdd

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Val reads each box as decimal, so "20" stores 20.
        UDP.MacAddress(0) = Val(m1.Text)
        UDP.MacAddress(1) = Val(m2.Text)
        UDP.MacAddress(2) = Val(m3.Text)
        UDP.MacAddress(3) = Val(m4.Text)
        UDP.MacAddress(4) = Val(m5.Text)
        UDP.MacAddress(5) = Val(m6.Text)

        UDP.macopen = False
        Me.Close()
    End Sub

End Class
