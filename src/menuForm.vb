''' <summary>
''' The start window. Each button opens its game through the form's default instance and hides
''' the menu; the games show the menu again when they close.
''' </summary>
Public Class menuForm

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Form1.Show()
        Me.Hide()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form2.Show()
        Me.Hide()
    End Sub
End Class
