Public Class Form2

    ' Die Auswahl geht als Produktcode (100, 101, 102) über Form1.Label2 zurück an Form1.
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If RadioButton1.Checked Then
            Form1.Label2.Text = "100"
        ElseIf RadioButton2.Checked Then
            Form1.Label2.Text = "101"
        ElseIf RadioButton3.Checked Then
            Form1.Label2.Text = "102"
        End If
        Me.Close()
    End Sub

End Class
