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

    ''' <summary>
    ''' Opens the network game with this player's settings. The game listens on the player's own
    ''' address and port, and sends to the opponent's address on the same port; the player who
    ''' sets the game up opens it first.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim mojAdres As IPAddress = Nothing, adresPrzeciwnika As IPAddress = Nothing
        Dim port As Integer
        If TextBox1.Text.Trim() = "" Or TextBox2.Text.Trim() = "" Then
            MessageBox.Show("Podaj swoją ksywkę i ksywkę przeciwnika.")
        ElseIf Not IPAddress.TryParse(TextBox3.Text, mojAdres) OrElse Not IPAddress.TryParse(TextBox4.Text, adresPrzeciwnika) Then
            MessageBox.Show("Niepoprawny adres IP.")
        ElseIf Not Integer.TryParse(TextBox5.Text, port) OrElse port < 1 OrElse port > 65535 Then
            MessageBox.Show("Niepoprawny port.")
        Else
            Dim gniazdo As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ' A new game may take the port again while the last one's connections still close.
            gniazdo.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
            Try
                gniazdo.Bind(New IPEndPoint(mojAdres, port))
            Catch ex As SocketException
                gniazdo.Close()
                MessageBox.Show("Nie można nasłuchiwać na " & mojAdres.ToString() & ":" & port & ". " & ex.Message)
                Exit Sub
            End Try
            GraSieciowa.mojaksywa = TextBox1.Text
            GraSieciowa.ksywkaPrzeciwnika = TextBox2.Text
            GraSieciowa.mojadresIp = mojAdres.ToString()
            GraSieciowa.adresIpKlienta = adresPrzeciwnika.ToString()
            GraSieciowa.gport = port
            GraSieciowa.serwerczynie = CheckBox1.Checked
            GraSieciowa.gListeningSocket = gniazdo
            ' Hidden first: a player who gives up joining closes the game while it loads, and
            ' its closing shows the menu again.
            Me.Hide()
            GraSieciowa.Show()
        End If
    End Sub
End Class
