Imports System.Net
Imports System.Net.Sockets

Public Class GraSieciowa

    ''' <summary>
    ''' One of our placed ships. rect holds its grid cells (one to four), statekFocus its type 0 to
    ''' 3, mojObrazek the rotated image, and rotacja the pozycjaStatku it was placed with. When the
    ''' ship sinks, wybierz sends rotacja and the type back to the shooter.
    ''' </summary>
    Private Structure warship
        Dim rect As List(Of Rectangle)
        Dim statekFocus As Integer
        Dim mojObrazek As Image
        Dim rotacja As Integer

    End Structure
    ''' <summary>
    ''' Entry for one opponent ship. Only statekFocus is ever read, and rect stays empty. wybierz2
    ''' removes one entry of a type each time a ship of that type is reported sunk, so the number of
    ''' entries left is the number of enemy ships still afloat.
    ''' </summary>
    Private Structure warship2
        Dim rect As List(Of Rectangle)
        Dim statekFocus As Integer
        Dim mojObrazek As Image

    End Structure
    ''' <summary>
    ''' Set from outside before the form loads. mojadresIp is used only by StopListening to wake the
    ''' blocking Accept; adresIpKlienta and gport are the target of every message we send.
    ''' </summary>
    Public mojadresIp As String
    Public adresIpKlienta As String
    Public gport As Integer
    ''' <summary>
    ''' Decides the ready flag and tag sent by Button3, whether this side runs the connection check
    ''' and the who-starts draw on load (only when False), and the colour shown when the opponent
    ''' resigns.
    ''' </summary>
    Public serwerczynie As Boolean
    Public mojaksywa As String
    Public ksywkaPrzeciwnika As String
    ''' <summary>
    ''' Read only on load: any value above 0 sets granaczas.
    ''' </summary>
    Public czasNaRuch As Integer = 0
    ''' <summary>
    ''' Once True, placement, hover previews and shot clicks are ignored. It is set on either side's
    ''' resignation and when either fleet strip finds no ship left.
    ''' </summary>
    Dim koniecgry As Boolean = False


#Region "Serwer"
    'Moduł nasłichiwania
    Public gListeningSocket As Socket = Nothing   'Socket serwera 
    ''' <summary>
    ''' True while the accept thread runs. startserver treats it as a toggle, so calling it again
    ''' stops listening instead of starting a second thread.
    ''' </summary>
    Private gListening As Boolean = False         'aby znac stan
    ''' <summary>
    ''' The accept loop reads this only after each Accept returns, which is why StopListening also
    ''' has to make a connection to our own port.
    ''' </summary>
    Private gStopListening As Boolean = False     'Czy czekamy na połączenie
    Private gConnectionIndex As Integer = -1      'Indeks połączenia

    'Funkcja uruchamiająca serwer
    Private Sub startserver()
        'Jeżeli już nasłuchujemy to skończ
        If gListening Then
            ' A call made while already listening goes to StopListening, so startserver works as
            ' an on/off switch.
            StopListening()
        Else 'Jeżeli nie to zacznij
            Dim wt As Threading.Thread
            ' When the held socket reports Connected, a new socket is bound to every local
            ' interface on gport. Otherwise Listen is called on the socket already held in
            ' gListeningSocket, which must then already exist and be bound.
            If gListeningSocket.Connected Then
                Dim sd As IPEndPoint = New IPEndPoint(IPAddress.Any, gport)
                gListeningSocket = New Socket _
                  (AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                gListeningSocket.Bind(sd)

                ' A backlog of 1000 lets pending connections queue while the single accept thread
                ' is busy handling one message.
                gListeningSocket.Listen(1000)

            Else


                gListeningSocket.Listen(1000)

            End If


            ' Both flags are set before the thread starts, so the loop in ListenBackground does
            ' not exit on its first check when an earlier StopListening left gStopListening True.
            gListening = True
            gStopListening = False

            TextBox2.AppendText("Trwa nasłuchiwanie...." & vbCrLf)

            'tworzymy nowy wątek dla nasłuchiwania
            wt = New Threading.Thread(AddressOf ListenBackground)

            'uruchamiamy wątek
            With wt
                ' As a background thread it does not keep the process running once the foreground
                ' threads have ended.
                .IsBackground = True
                .Name = "Nasłuchiwanie na porcie: " & gport
            End With
            wt.Start()

        End If
    End Sub

    'Funkcja nasłuchująca 
    Private Sub ListenBackground()

        ' Handles one connection at a time. Accept blocks, and the accepted socket is then fully
        ' processed (read, UI dispatch, echo, close) before the next Accept, so a slow UI handler
        ' delays every later message. A stop request is seen only after some connection has
        ' arrived.
        While Not gStopListening
            'Bloking call
            publicznyjedensocked = gListeningSocket.Accept()
            'Wracamy po zakończeniu

            If publicznyjedensocked.Connected Then
                'Obsłuż połączenie, odbierz wiadomość i odeślij ją
                ReceiveBackground(publicznyjedensocked)

            End If

        End While

        ' Reached only after a connection arrives while gStopListening is set. Closing the socket
        ' and clearing gListening here lets startserver start listening again.
        gListeningSocket.Close()
        gListening = False
    End Sub
    ''' <summary>
    ''' Last connection accepted by the listener thread; it is written and used only on that thread.
    ''' </summary>
    Dim publicznyjedensocked As Socket

    'Funkcja odpowiedzialna za obsługę połączeń z klientami
    Private Sub ReceiveBackground(klient As Socket)
        With klient
            ' With a 500 ms receive timeout, a peer that connects but sends nothing in time makes
            ' Receive throw below, and its socket is closed without anything being dispatched.
            .ReceiveTimeout = 500
        End With
        'Proste implementacje nieblokujące dla pojedyńczych klientów
        Dim maxBuffSize As Integer = 1024
        ' Only one Receive is made. A message longer than 1024 bytes, or one split across TCP
        ' segments, is handled as just the bytes of that first read.
        Dim recBuff(maxBuffSize - 1) As Byte
        Dim recBytes As Integer = 0
        Try
            recBytes = klient.Receive _
                (recBuff, 0, maxBuffSize, SocketFlags.None)
        Catch ex As Exception
            If klient.Connected Then
                klient.Close()
            End If
            Exit Sub
        End Try
        ' Zero bytes means the peer closed without sending. Such connections, StopListening's
        ' wake-up connection among them, are closed without reaching the UI.
        If recBytes < 1 OrElse Not klient.Connected Then
            If klient.Connected Then
                klient.Close()
            End If
            Exit Sub
        End If
        ' Copies exactly recBytes bytes so decoding does not see the unused zero tail of the
        ' buffer. For example, a 9-byte message gives a 9-element array.
        Dim actualMessage(recBytes - 1) As Byte
        Array.Copy(recBuff, actualMessage, recBytes)
        Dim wysDaneOdbier As New SentOrReceivedData
        wysDaneOdbier.ActualBytes = actualMessage

        ' Runs on the UI thread through Invoke, which blocks, so the echo below is sent only after
        ' the message has been fully handled there.
        ReportDoneReceiving_CrossThread(wysDaneOdbier)

        ' The echoed bytes are what ConnectSendReceive waits for. Its probes treat a reply as the
        ' only proof that the peer is alive.
        Try
            'odsylamy 
            klient.Send(actualMessage)
            klient.Close()

        Catch ex As Exception
            'Not important 
            If klient.Connected Then klient.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Sets the stop flag, then connects to our own address on gport so the blocking Accept returns
    ''' and the loop can see the flag, and closes the listening socket. Any exception, for example
    ''' from an unparsable mojadresIp, is swallowed, so the caller cannot tell whether listening
    ''' really stopped.
    ''' </summary>
    Private Sub StopListening()
        'Zatrzymanie nasłuchiwania
        gStopListening = True
        'Ale socket ew. nadal czeka
        Try
            'Kończymy połączenie z socketem: budzimy Accept na naszym własnym adresie
            Dim ip As IPAddress = IPAddress.Parse(mojadresIp)
            Dim ep As IPEndPoint = New IPEndPoint(ip, gport)
            ' The Using block closes the wake-up socket at once. The listener then reads zero
            ' bytes from it and drops the connection.
            Using s As New Socket _
              (AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                s.Connect(ep)
            End Using
            gListeningSocket.Close()
        Catch ex As Exception
            'Not important 
        End Try
    End Sub

    'Funkcja zarządzająca wiadomościami odbieranymi od klientów TCO
    Private Delegate Sub ReportDoneReceiving_Delegate(ByVal pArg As Object)
    ''' <summary>
    ''' Called from the listener thread, where InvokeRequired is True. The delegate is then
    ''' marshalled to the form's thread, and Invoke waits until ReportDoneReceiving returns. The
    ''' direct call covers use from the UI thread.
    ''' </summary>
    Private Sub ReportDoneReceiving_CrossThread(ByVal pArg As Object)
        If Me.InvokeRequired Then
            Me.Invoke(New ReportDoneReceiving_Delegate(AddressOf ReportDoneReceiving), New Object() {(pArg)})
        Else
            ReportDoneReceiving(pArg)
        End If
    End Sub
    'funkcja sprawdzająca rodzaj wiadomosci i procesujaca ja 
    Private Sub ReportDoneReceiving(ByVal pArg As Object)
        'sprzatanie konwer
        Dim actualBytes() As Byte
        Dim cc() As Char
        Dim Answer As String
        Dim wysDane As SentOrReceivedData
        ' A Nothing argument is replaced by a new SentOrReceivedData instead of being rejected.
        If pArg Is Nothing Then
            wysDane = New SentOrReceivedData
        Else
            wysDane = DirectCast(pArg, SentOrReceivedData)
        End If

        actualBytes = wysDane.ActualBytes
        'Konwertujemy bajty na znaki 
        ReDim cc(kodowanie.GetCharCount(actualBytes, 0, actualBytes.Length) - 1)
        ' Decoded with kodowanie, the same encoding wyslijwiadomosc uses to build messages, so
        ' both instances have to share it for chat text outside ASCII to come through unchanged.
        kodowanie.GetChars(actualBytes, 0, actualBytes.Length, cc, 0)

        'Tworzymy wiadomosc 
        Answer = New String(cc)
        ' The exact probe text "%1" returns here without effect. Every other message is routed
        ' below with Contains, in a fixed order: the first tag found anywhere in the text picks
        ' the branch, and text without any known tag is shown as chat.
        If Answer = "%1" Then    'pominięcie testów 
            Exit Sub
        End If

        'Sprawdzamy treść wiadomości i odpowiednio przekierowujemy
        If Answer.Contains("@$%#$%9899#") Then

            ' The opponent resigned. Our turn animation stops, the game ends and a win banner is
            ' shown. The text is the same on both sides; the background is kolorGracz2 for the
            ' client and kolorGracz1 for the server.
            Timer2.Stop()

            koniecgry = True

            If serwerczynie = False Then

                Label2.Text = "Gracz " + ksywkaPrzeciwnika + " poddał grę. Zwyciężyłeś!"
                Me.BackColor = kolorGracz2

            Else

                Label2.Text = "Gracz " + ksywkaPrzeciwnika + " poddał grę. Zwyciężyłeś!"
                Me.BackColor = kolorGracz1

            End If
            ' AutoSize and BringToFront keep the whole banner visible above the boards.
            Label2.AutoSize = True
            Label2.Visible = True
            Label2.BringToFront()


        ElseIf Answer.Contains("@!!!!#") Then

            ' The opponent closed its form. The intro animation stops, our own listener is shut
            ' down, and chat sending is disabled before the notice appears.
            Timer1.Stop()
            gStopListening = True

            Try
                StopListening()
                gListeningSocket.Close()
            Catch ex As Exception

            End Try

            Button2.Enabled = False
            TextBox3.Enabled = False
            MessageBox.Show("Gracz " + ksywkaPrzeciwnika + " opuścił grę.")
            gListening = False

        ElseIf Answer.Contains("7555#") Then

            ' The server's ready signal. The game starts on whichever side first sees both flags,
            ' either here or in Button3, so each instance starts independently once it has heard
            ' from the other.
            gracz1Gotowy = True 'jesli pierwszy gotowy ale nie drugi
            If gracz1Gotowy = True And gracz2Gotowy = True Then
                graZaczeta = True


                ' Hides the four ship selectors and their labels, restores the placement image
                ' without the hover preview, and starts the Timer1 intro.
                DoubleBufferPanel5.Visible = False
                Label1.Visible = False
                DoubleBufferPanel4.Visible = False
                Label2.Visible = False
                DoubleBufferPanel3.Visible = False
                Label3.Visible = False
                DoubleBufferPanel2.Visible = False
                Label4.Visible = False

                DoubleBufferPanel1.BackgroundImage = bitglowna
                Timer1.Start()


            End If


        ElseIf Answer.Contains("7556#") Then

            ' The client's ready signal, followed by the same start sequence as the server's.
            gracz2Gotowy = True 'jesli drugi  niegotowy ale druugi gotowy
            If gracz1Gotowy = True And gracz2Gotowy = True Then
                graZaczeta = True


                DoubleBufferPanel5.Visible = False
                Label1.Visible = False
                DoubleBufferPanel4.Visible = False
                Label2.Visible = False
                DoubleBufferPanel3.Visible = False
                Label3.Visible = False
                DoubleBufferPanel2.Visible = False
                Label4.Visible = False

                DoubleBufferPanel1.BackgroundImage = bitglowna
                Timer1.Start()

            End If


        ElseIf Answer.Contains("7552#") Then

            ' A shot from the opponent, formatted "7552#x|y". x and y are the first and second
            ' index into rects; since rects(i, j) sits at X = 10 + 46·j and Y = 10 + 46·i, the
            ' first index picks the row. Malformed text is dropped silently.
            Dim podziel() As String = Answer.Split(New [Char]() {"#"c})
            If podziel.Length < 2 Then Exit Sub
            Dim podziel2() As String = podziel(1).Split(New [Char]() {"|"c})
            Dim strzalX As Integer
            Dim strzalY As Integer
            If podziel2.Length < 2 OrElse Not Integer.TryParse(podziel2(0), strzalX) OrElse Not Integer.TryParse(podziel2(1), strzalY) Then Exit Sub
            ' GetUpperBound is 9 in both dimensions, so only 0 to 9 pass. For example, "7552#3|10"
            ' is ignored.
            If strzalX < 0 OrElse strzalX > rects.GetUpperBound(0) OrElse strzalY < 0 OrElse strzalY > rects.GetUpperBound(1) Then Exit Sub
            wybierz(strzalX, strzalY)

        ElseIf Answer.Contains("7554#") Then
            ' The client decides who starts and sends the server the opposite result. "7554#"
            ' means the client goes first, so this side does not; "7553#" means the reverse.
            ktozaczyna = False
        ElseIf Answer.Contains("7553#") Then
            ktozaczyna = True

        ElseIf Answer.Contains("7551#") Then

            ' Result of our last shot: 7551 means hit and 7550 means miss. wynikStrzalu parses the
            ' rest of the payload.
            wynikStrzalu(True, Answer)
        ElseIf Answer.Contains("7550#") Then

            wynikStrzalu(False, Answer)

        Else
            'wiadomosc tesktowa
            TextBox2.AppendText(Answer & vbCrLf)
        End If
    End Sub

    'odczytanie wyniku naszego strzału z wiadomości
    Private Sub wynikStrzalu(ByVal trafiony As Boolean, ByVal Answer As String)
        ' Expects "tag#sunk|rotation|type|x|y" exactly as built by wybierz, for example
        ' "7551#True|1|0|148|102". Boolean.TryParse accepts the True or False text that
        ' Boolean.ToString produced on the other side.
        Dim podziel() As String = Answer.Split(New [Char]() {"#"c})
        If podziel.Length < 2 Then Exit Sub
        Dim podziel2() As String = podziel(1).Split(New [Char]() {"|"c})
        If podziel2.Length < 5 Then Exit Sub
        Dim zatopiony As Boolean
        Dim polozenie As Integer
        Dim rodzaj As Integer
        Dim x As Integer
        Dim y As Integer
        ' If any field is missing or cannot be parsed, the whole message is dropped and the board
        ' stays as it was.
        If Not Boolean.TryParse(podziel2(0), zatopiony) OrElse Not Integer.TryParse(podziel2(1), polozenie) OrElse Not Integer.TryParse(podziel2(2), rodzaj) OrElse Not Integer.TryParse(podziel2(3), x) OrElse Not Integer.TryParse(podziel2(4), y) Then Exit Sub
        wybierz2(trafiony, zatopiony, polozenie, rodzaj, x, y)
    End Sub

    'strzał przeciwnika w nasze pole
    Private Sub wybierz(ByVal x As Integer, ByVal y As Integer)
        ' Resolves the opponent's shot at rects(x, y) against our fleet and replies with the
        ' result. A hit is found by matching a ship cell's pixel location with the target's. The
        ' ship's rotation and type are recorded for the reply, and when every cell of that ship is
        ' in trafione, the ship counts as sunk and its first cell's position is sent as well.
        Dim rotacja As Integer = 0
        Dim rodzaj As Integer = 0
        Dim zatopiony As Boolean = False
        Dim pozycjaX As Integer = 0
        Dim pozycjaY As Integer = 0
        ' Draws on a copy of bitglownaGry, which holds the background and our ships without any
        ' overlay, so the overlay is rebuilt from scratch on every shot.
        Dim bitmapa As Bitmap = New Bitmap(bitglownaGry)
        Dim grafika As Graphics = Graphics.FromImage(bitmapa)
        Dim trafiony As Boolean = False
        For q As Integer = 1 To kolekcjaStatkow.Count Step 1
            ' kolekcjaStatkow is a 1-based VB Collection whose members are read late-bound, so the
            ' outer loop runs from 1 and the inner one from 0.
            For s As Integer = 0 To kolekcjaStatkow.Item(q).rect.count - 1 Step 1
                If kolekcjaStatkow.Item(q).rect(s).location = rects(x, y).Location Then
                    trafiony = True
                    ' The box name doubles as a key in listapcboxow1. For example, the cell at X
                    ' 148, Y 102 gives "wybierz148%102%", so a repeated shot on that cell adds no
                    ' second explosion box.
                    If listapcboxow1.Contains("wybierz" & rects(x, y).Location.X.ToString & "%" & rects(x, y).Location.Y.ToString & "%") = False Then
                        Dim obrazekTrafienia As PictureBox = New PictureBox
                        obrazekTrafienia.Size = New Size(40, 40)
                        obrazekTrafienia.Name = "wybierz" & rects(x, y).Location.X.ToString & "%" & rects(x, y).Location.Y.ToString & "%"
                        obrazekTrafienia.SizeMode = PictureBoxSizeMode.Zoom
                        obrazekTrafienia.Location = New Point(rects(x, y).Location.X, rects(x, y).Location.Y)
                        obrazekTrafienia.BackColor = Color.Transparent
                        DoubleBufferPanel1.Controls.Add(obrazekTrafienia)
                        ' Listed in listaPCB so Timer8 animates it with the explosion frames. The
                        ' timer is started with the first such box and keeps running.
                        listaPCB.Add(obrazekTrafienia)
                        If Timer8.Enabled = False Then
                            Timer8.Start()
                        End If
                        obrazekTrafienia.BringToFront()
                        listapcboxow1.Add(obrazekTrafienia.Name)
                    End If
                    ' A repeated shot can add the same rectangle again; the Contains checks that
                    ' read trafione are not affected by duplicates.
                    trafione.Add(rects(x, y))
                    rotacja = kolekcjaStatkow.Item(q).rotacja
                    rodzaj = kolekcjaStatkow.Item(q).statekfocus
                    ' Sunk test: a single cell of this ship missing from trafione keeps it afloat.
                    ' For example, a two-cell ship whose first cell was hit earlier sinks when its
                    ' second cell is hit now.
                    Dim wszystkieTrafione As Boolean = True
                    For k As Integer = 0 To kolekcjaStatkow.Item(q).rect.count - 1 Step 1
                        If trafione.Contains(kolekcjaStatkow.Item(q).rect(k)) = False Then
                            wszystkieTrafione = False
                            Exit For
                        End If
                    Next
                    If wszystkieTrafione = True Then
                        pozycjaX = kolekcjaStatkow.Item(q).rect(0).Location.X
                        pozycjaY = kolekcjaStatkow.Item(q).rect(0).Location.y
                        zatopiony = True
                    End If
                End If
            Next
        Next
        ' No ship cell matched, so the cell is recorded as a miss.
        If trafiony = False Then
            listapudlo.Add(rects(x, y))
        End If
        ' The brushes are alpha 60: white over untouched water and red over hits. Misses and unhit
        ' ship cells stay uncovered, so they show the bare background or the ship image.
        Dim pedzelBialy As SolidBrush = New SolidBrush(Color.FromArgb(60, 255, 255, 255))
        Dim pedzelCzerwony As SolidBrush = New SolidBrush(Color.FromArgb(60, 255, 0, 0))
        For j As Integer = 0 To 9 Step 1
            For i As Integer = 0 To 9 Step 1
                If listapudlo.Contains(rects(i, j)) = False And trafione.Contains(rects(i, j)) = False And isShipPart(i, j) = False Then
                    grafika.FillRectangle(pedzelBialy, rects(i, j))
                End If
                If trafione.Contains(rects(i, j)) Then
                    grafika.FillRectangle(pedzelCzerwony, rects(i, j))
                End If
            Next
        Next
        ' The grid Graphics is disposed after the bitmap is assigned; the bitmap itself stays as
        ' the panel's image.
        DoubleBufferPanel1.BackgroundImage = bitmapa
        grafika.Dispose()
        Refresh()
        ' The opponent missed, so the turn passes to us. Both boards are locked. zwingracza2 makes
        ' Timer3 slide the opponent's markers out, and zwingracza1 being False makes Timer2 slide
        ' ours in and then call Gracz1Strzela, which enables the enemy board. The streak flags are
        ' cleared and the result goes back with tag 7550.
        If trafiony = False Then
            DoubleBufferPanel1.Enabled = False
            DoubleBufferPanel6.Enabled = False
            My.Computer.Audio.Play(My.Resources.Hit, AudioPlayMode.Background)
            zwingracza1 = False
            zwingracza2 = True
            gracz1trafil = False
            gracz2trafil = False
            Timer4.Start()
            Timer5.Start()
            Timer2.Start()
            Timer3.Start()
            wyslijwiadomosc("7550#" & zatopiony.ToString & "|" & rotacja.ToString & "|" & rodzaj.ToString & "|" & pozycjaX.ToString & "|" & pozycjaY.ToString)
        Else
            ' The opponent hit, so it shoots again. On the first hit of a streak, Timer5 slides
            ' PictureBox5 in and then re-enables our board; later hits in the same streak
            ' re-enable it at once. The result goes back with tag 7551.
            DoubleBufferPanel1.Enabled = False
            My.Computer.Audio.Play(My.Resources.Bomb_SoundBible_com_891110113, AudioPlayMode.Background)
            If gracz2trafil = False Then
                gracz2trafil = True
                Timer5.Start()
            Else
                DoubleBufferPanel1.Enabled = True
            End If
            wyslijwiadomosc("7551#" & zatopiony.ToString & "|" & rotacja.ToString & "|" & rodzaj.ToString & "|" & pozycjaX.ToString & "|" & pozycjaY.ToString)
        End If
        ' Redraws both fleet strips. generujstatkiGracza1 also ends the game once none of our
        ' ships is afloat.
        generujstatkiGracza1()
        generujstatkiGracza2()
    End Sub

    'wynik naszego strzału w pole przeciwnika
    Private Sub wybierz2(ByVal trafiony As Boolean, ByVal zatopiony As Boolean, ByVal polozenie As Integer, ByVal rodzaj As Integer, ByVal x As Integer, ByVal y As Integer)
        ' Applies the opponent's verdict on our last shot, which is the cell that
        ' DoubleBufferPanel6_MouseClick stored in aktualnieKlikniety. The x and y parameters only
        ' set where a sunk ship's image is drawn. Drawing starts from czystabitmapa2, the enemy
        ' background without any overlay.
        Dim bitmapa As Bitmap = New Bitmap(czystabitmapa2)
        Dim grafika As Graphics = Graphics.FromImage(bitmapa)
        ' A second Graphics draws on czystabitmapa2 itself, so a sunk ship drawn through it stays
        ' in every later redraw built from that bitmap, including Gracz1Strzela's.
        Dim grafikaCzysta As Graphics = Graphics.FromImage(czystabitmapa2)
        Dim obrazekStatku As Image = Nothing
        If trafiony = True Then
            Dim obrazekTrafienia As PictureBox = New PictureBox
            obrazekTrafienia.Size = New Size(40, 40)
            obrazekTrafienia.BackColor = Color.White
            obrazekTrafienia.SizeMode = PictureBoxSizeMode.Zoom
            ' The marker is placed at the pixel position of the stored target cell, not at the x
            ' and y from the message.
            obrazekTrafienia.Location = New Point(aktualnieKlikniety.Location.X, aktualnieKlikniety.Location.Y)
            obrazekTrafienia.BackColor = Color.Transparent
            listaPCB.Add(obrazekTrafienia)
            If Timer8.Enabled = False Then
                Timer8.Start()
            End If
            DoubleBufferPanel6.Controls.Add(obrazekTrafienia)
            trafione2.Add(aktualnieKlikniety)
            If zatopiony = True Then
                ' The type codes match placement: 0 is four cells, 1 three, 2 one and 3 two.
                ' Rotations 1 to 3 use the same RotateFlip mapping as the placement preview, and 0
                ' leaves the image unrotated.
                If rodzaj = 0 Then
                    obrazekStatku = My.Resources.statek4_mini
                ElseIf rodzaj = 1 Then
                    obrazekStatku = My.Resources.statek3_mini
                ElseIf rodzaj = 2 Then
                    obrazekStatku = My.Resources.Statek1_min
                ElseIf rodzaj = 3 Then
                    obrazekStatku = My.Resources.statek2_mini
                End If
                If polozenie = 1 Then
                    obrazekStatku.RotateFlip(RotateFlipType.Rotate270FlipX)
                ElseIf polozenie = 2 Then
                    obrazekStatku.RotateFlip(RotateFlipType.Rotate180FlipX)
                ElseIf polozenie = 3 Then
                    obrazekStatku.RotateFlip(RotateFlipType.Rotate90FlipX)
                End If
                grafika.DrawImage(obrazekStatku, x, y)
                grafikaCzysta.DrawImage(obrazekStatku, x, y)
                ' Removes the first opponent entry of that type. Exit For is needed because the
                ' 1-based Collection shifts after Remove, and one message reports only one sunk
                ' ship. For example, with three type-3 entries left, a sunk type-3 report leaves
                ' two, and generujstatkiGracza2 then draws two.
                For k As Integer = 1 To kolekcjaStatkow2.Count Step 1
                    If kolekcjaStatkow2.Item(k).statekFocus = rodzaj Then
                        kolekcjaStatkow2.Remove(k)
                        Exit For
                    End If
                Next
            End If
        Else
            ' A miss is recorded so the cell is no longer highlighted or accepted as a target.
            listapudlo2.Add(aktualnieKlikniety)
        End If
        Dim pedzelBialy As SolidBrush = New SolidBrush(Color.FromArgb(60, 255, 255, 255))
        Dim pedzelCzerwony As SolidBrush = New SolidBrush(Color.FromArgb(60, 255, 0, 0))
        For j As Integer = 0 To 9 Step 1
            For i As Integer = 0 To 9 Step 1
                ' Unlike our own board, no isShipPart test is needed here, because enemy ships
                ' appear only as images drawn into czystabitmapa2 when sunk.
                If listapudlo2.Contains(rects2(i, j)) = False And trafione2.Contains(rects2(i, j)) = False Then
                    grafika.FillRectangle(pedzelBialy, rects2(i, j))
                End If
                If trafione2.Contains(rects2(i, j)) Then
                    grafika.FillRectangle(pedzelCzerwony, rects2(i, j))
                End If
            Next
        Next
        DoubleBufferPanel6.BackgroundImage = bitmapa
        grafika.Dispose()
        grafikaCzysta.Dispose()
        Refresh()
        ' Our miss passes the turn. zwingracza1 makes Timer2 slide our markers out, and
        ' zwingracza2 being False makes Timer3 slide the opponent's in and then call
        ' Gracz2Strzela, which locks the enemy board.
        If trafiony = False Then
            My.Computer.Audio.Play(My.Resources.Hit, AudioPlayMode.Background)
            DoubleBufferPanel1.Enabled = False
            DoubleBufferPanel6.Enabled = False
            zwingracza1 = True
            zwingracza2 = False
            gracz1trafil = False
            Timer4.Start()
            gracz2trafil = False
            Timer5.Start()
            Timer2.Start()
            Timer3.Start()
            generujstatkiGracza1()
            generujstatkiGracza2()
        Else
            ' Our hit, so we shoot again. On the first hit of a streak, Timer4 runs and re-enables
            ' the enemy board when PictureBox3 arrives; later hits re-enable it immediately.
            DoubleBufferPanel6.Enabled = False
            My.Computer.Audio.Play(My.Resources.Bomb_SoundBible_com_891110113, AudioPlayMode.Background)
            If gracz1trafil = False Then
                gracz1trafil = True
                Timer4.Start()
            Else
                DoubleBufferPanel6.Enabled = True
            End If
            generujstatkiGracza1()
            generujstatkiGracza2()
        End If
    End Sub

    ''' <summary>
    ''' Chat send. It first probes the peer with "%1" and waits for the echo, so a dead link shows
    ''' an error instead of losing the text silently.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim odpowiedz As Byte() = ConnectSendReceive(System.Text.Encoding.UTF8.GetBytes("%1"), adresIpKlienta, gport)
        If odpowiedz Is Nothing Then
            MessageBox.Show("Nastąpił problem z połączeniem.....")
        Else
            wyslijwiadomosc(mojaksywa & ": " & TextBox3.Text)
            ' Our own line is added here because wyslijwiadomosc reads no reply, so nothing comes
            ' back into our chat box.
            TextBox2.AppendText(mojaksywa & ": " & TextBox3.Text & vbCrLf)
            TextBox3.Text = ""
        End If
    End Sub

    'wysyłanie wiadomości do przeciwnika
    Private Sub wyslijwiadomosc(ByVal msg As String)
        ' Sends one message without waiting for an answer: a new TCP connection is opened, used
        ' for one Send, and closed at the end of the Using block. A failed connect returns
        ' silently, so callers never learn whether the message arrived.
        Dim ip As IPAddress = IPAddress.Parse(adresIpKlienta)
        Dim ep As IPEndPoint = New IPEndPoint(ip, gport)
        Dim timeout As Integer = 500
        Using s As New Socket _
          (AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            Try
                s.Connect(ep)
            Catch ex As Exception
                Exit Sub
            End Try
            If Not s.Connected Then Exit Sub
            s.SendTimeout = timeout
            s.Send(kodowanie.GetBytes(msg))
            s.ReceiveTimeout = timeout
        End Using
    End Sub

    'wysyłanie danych i odbiór odpowiedzi
    Private Function ConnectSendReceive(ByVal pSendData As Byte(), ByVal pIp As String, ByVal pPort As Integer) As Byte()
        ' A round trip used as a liveness check. It returns Nothing for an empty or invalid
        ' address, a failed connect, or no reply within 500 ms; otherwise it returns the bytes of
        ' a single Receive of up to 1024 bytes.
        If String.IsNullOrEmpty(pIp) Then Return Nothing
        Dim testIp As IPAddress = Nothing
        ' TryParse guards the Parse below, so a bad address yields Nothing instead of an
        ' exception.
        If Not IPAddress.TryParse(pIp, testIp) Then Return Nothing
        Dim ip As IPAddress = IPAddress.Parse(pIp)
        Dim ep As IPEndPoint = New IPEndPoint(ip, pPort)
        Dim timeout As Integer = 500
        Dim maxBuffSize As Integer = 1024
        Dim odpowiedz() As Byte = Nothing
        Using s As New Socket _
          (AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            Try
                s.Connect(ep)
            Catch ex As Exception
                Return Nothing
            End Try
            If Not s.Connected Then Return Nothing
            s.SendTimeout = timeout
            s.Send(pSendData)
            s.ReceiveTimeout = timeout
            Dim recBuff(maxBuffSize - 1) As Byte
            Dim recBytes As Integer = 0
            Try
                recBytes = s.Receive(recBuff, 0, maxBuffSize, SocketFlags.None)
            Catch ex As Exception
                Return Nothing
            End Try
            ' If the peer closes without replying, Receive returns 0, and ReDim with an upper
            ' bound of -1 gives an empty array. The load loop treats that the same as Nothing.
            ReDim odpowiedz(recBytes - 1)
            Array.Copy(recBuff, odpowiedz, recBytes)
        End Using
        Return odpowiedz
    End Function

    'zmienne wspomagające TE TĘCZĘ
    Dim myfocuspanel As Panel
    Dim imiegracz1 As String = "Gracz 1"
    Dim imiegracz2 As String = "Gracz 2"
    ''' <summary>
    ''' Names of the explosion boxes already placed on our board, keyed by cell pixel position; see
    ''' wybierz.
    ''' </summary>
    Dim listapcboxow1 As List(Of String) = New List(Of String)
    Dim gSocket As Socket = Nothing
    ''' <summary>
    ''' Encoding for every game and chat message sent or received by this form. The "%1" probes are
    ''' built with UTF8 instead.
    ''' </summary>
    Dim kodowanie As System.Text.Encoding = System.Text.Encoding.Default

#End Region

    ''' <summary>
    ''' Both grids are built before startserver, because a message can arrive as soon as listening
    ''' starts and the handlers index rects and rects2.
    ''' </summary>
    Private Sub GraSieciowa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        initRectangles()
        initRectangles2()
        startserver()

        ' Only the client checks the link. It sends "9991#" until an echo comes back, letting the
        ' player retry or cancel back to the menu. Close raises FormClosing, which also sends the
        ' leave tag to the peer.
        If serwerczynie = False Then

            Dim odpHost2 As Byte() = ConnectSendReceive(kodowanie.GetBytes("9991#"), adresIpKlienta, gport)
            While odpHost2 Is Nothing OrElse odpHost2.Length <= 0
                'Gracz ponawia próbę albo rezygnuje i wraca do menu
                If MessageBox.Show("Nastąpił problem z połączeniem.....", "", MessageBoxButtons.RetryCancel) = DialogResult.Cancel Then
                    Close()
                    Exit Sub
                End If
                odpHost2 = ConnectSendReceive(kodowanie.GetBytes("9991#"), adresIpKlienta, gport)
            End While

        End If


        ' The client decides who starts with an even draw. For example, 37 gives the client the
        ' first turn and sends "7554#", which makes the server set ktozaczyna False. The server
        ' keeps its default until that message arrives.
        If serwerczynie = False Then
            Dim randomowa_liczba As Integer = ran.Next(0, 100)
            If randomowa_liczba < 50 Then
                ktozaczyna = True
                wyslijwiadomosc("7554#")

            Else

                ktozaczyna = False
                wyslijwiadomosc("7553#")

            End If
        End If
        ' granaczas is set only here, from czasNaRuch.
        If czasNaRuch > 0 Then
            granaczas = True
        End If
    End Sub

#Region "Elementy wspomągające"
    ''' <summary>
    ''' Player colours, used as the form background when the opponent resigns.
    ''' </summary>
    Public kolorGracz1 As Color = Color.Orange
    Public kolorGracz2 As Color = Color.Blue
    Dim listaLokalizacji As List(Of List(Of Panel)) = New List(Of List(Of Panel))
    Dim listaLokalizacjiaSpecjalna As List(Of Panel) = New List(Of Panel)
    Dim listakliknietych As List(Of List(Of Panel)) = New List(Of List(Of Panel))
    Dim listaLokalizacjiaGol As List(Of Panel) = New List(Of Panel)
    Dim miejscaSpecjalnePrzyPramce_lewa As List(Of Panel) = New List(Of Panel)
    Dim miejscaSpecjalnePrzyPramce_prawa As List(Of Panel) = New List(Of Panel)
    Dim bramki_1 As Panel = New Panel
    Dim bramki_2 As Panel = New Panel
    Dim wiel As Integer
    Dim wysokosc As Integer = 7
    Dim szerokosc As Integer = 11

    'Niektóre zmienne potrzebne do rysowania naszej planszy, kolory
    Dim bit As Bitmap
    Dim g As Graphics
    Dim pola As SolidBrush = New SolidBrush(Color.FromArgb(150, Color.White))
    Dim bramka As SolidBrush = New SolidBrush(Color.Red)
    Dim aut As SolidBrush = New SolidBrush(Color.White)
    Dim kolejczyja As Boolean = True
    Dim naStarcie As Double = 0
    'PRELUDIUM DO ZABAWY 
#Region "Preludium11"


    ''' <summary>
    ''' Placement preview before the game starts. It finds the cell under the mouse, allowing 2
    ''' pixels of slack around each 41-pixel cell, and draws the selected ship there on a copy of
    ''' bitglowna. With cells 46 pixels apart, the slack never covers two cells: mouse X 55 matches
    ''' only column 1 (54 to 99), because column 0 ends at 53.
    ''' </summary>
    Private Sub DoubleBufferPanel1_MouseMove(sender As Object, e As MouseEventArgs) Handles DoubleBufferPanel1.MouseMove
        If koniecgry = False Then

            If graZaczeta = False Then
                Dim bitmapa As Bitmap = New Bitmap(bitglowna)
                Dim grafika As Graphics = Graphics.FromImage(bitmapa)

                Dim czy_potwierdzona_wedycja As Boolean = False

                For j As Integer = 0 To 9 Step 1
                    For i As Integer = 0 To 9 Step 1

                        If rects(i, j).Location.X - 2 <= e.X And rects(i, j).Location.X + rects(i, j).Width + 2 >= e.X And rects(i, j).Location.Y - 2 <= e.Y And rects(i, j).Location.Y + rects(i, j).Height + 2 >= e.Y Then
                            ' Occupied cells get no preview, so the cursor turns to the arrow and
                            ' allowleftclick keeps its last value.
                            If isShipPart(i, j) = False Then
                                Dim obrazek As Bitmap = New Bitmap(wybranyStatek)
                                ' sprawdezczymozna returns False when the ship fits, so False here
                                ' means placeable. Clicks are then allowed and transparent pixels
                                ' turn half-opaque green; otherwise they turn red and left clicks
                                ' are refused.
                                Dim czymozna As Boolean = sprawdezczymozna(i, j)
                                If czymozna = False Then
                                    allowleftclick = True
                                    For x As Integer = 0 To obrazek.Width - 1
                                        For y As Integer = 0 To obrazek.Height - 1
                                            Dim kolor As Color = obrazek.GetPixel(x, y)
                                            ' Only fully transparent black pixels are recoloured,
                                            ' so the ship keeps its own colours while the rest of
                                            ' its bounding box shows the tint.
                                            If kolor = Color.FromArgb(0, 0, 0, 0) Then
                                                obrazek.SetPixel(x, y, Color.FromArgb(100, 0, 255, 0))
                                            End If
                                        Next
                                    Next
                                Else
                                    allowleftclick = False
                                    For x As Integer = 0 To obrazek.Width - 1
                                        For y As Integer = 0 To obrazek.Height - 1
                                            Dim kolor As Color = obrazek.GetPixel(x, y)
                                            If kolor = Color.FromArgb(0, 0, 0, 0) Then
                                                obrazek.SetPixel(x, y, Color.FromArgb(100, 255, 0, 0))
                                            End If
                                        Next
                                    Next
                                End If
                                ' Rotation happens after tinting, so the tint turns with the
                                ' image; rotation 0 draws it unrotated.
                                If pozycjaStatku = 1 Then
                                    obrazek.RotateFlip(RotateFlipType.Rotate270FlipX)

                                ElseIf pozycjaStatku = 2 Then
                                    obrazek.RotateFlip(RotateFlipType.Rotate180FlipX)

                                ElseIf pozycjaStatku = 3 Then
                                    obrazek.RotateFlip(RotateFlipType.Rotate90FlipX)

                                End If

                                grafika.DrawImage(obrazek, rects(i, j).Location.X, rects(i, j).Location.Y)
                                obrazek.Dispose()

                                czy_potwierdzona_wedycja = True
                            End If
                        End If

                    Next
                Next
                If czy_potwierdzona_wedycja Then

                    Cursor = Cursors.Hand
                    jestemwedycji = True
                Else

                    Cursor = Cursors.Arrow
                    jestemwedycji = False
                End If
                ' The previous preview bitmap is disposed before it is replaced, except for
                ' bitglowna, which is the base image every preview and placement copies from.
                If DoubleBufferPanel1.BackgroundImage IsNot bitglowna Then DoubleBufferPanel1.BackgroundImage.Dispose()
                DoubleBufferPanel1.BackgroundImage = bitmapa
                grafika.Dispose()
                Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Before the game starts, the right button cycles the selected ship type and redraws the
    ''' preview. The left button places the selected ship, provided the last preview allowed it.
    ''' </summary>
    Private Sub DoubleBufferPanel1_MouseClick(sender As Object, e As MouseEventArgs) Handles DoubleBufferPanel1.MouseClick
        If koniecgry = False Then
            If graZaczeta = False Then
                If e.Button = MouseButtons.Right Then
                    ' For example, type 3 plus one gives 4, so it wraps to 0, the four-cell ship.
                    If statekFocus + 1 = 4 Then
                        statekFocus = 0
                    Else
                        statekFocus += 1
                    End If
                    If statekFocus = 3 Then
                        wybranyStatek = My.Resources.statek2_mini
                    ElseIf statekFocus = 2 Then
                        wybranyStatek = My.Resources.Statek1_min
                    ElseIf statekFocus = 1 Then
                        wybranyStatek = My.Resources.statek3_mini
                    ElseIf statekFocus = 0 Then
                        wybranyStatek = My.Resources.statek4_mini
                    End If
                    Dim bitmapa As Bitmap = New Bitmap(bitglowna)
                    Dim grafika As Graphics = Graphics.FromImage(bitmapa)

                    Dim czy_potwierdzona_wedycja As Boolean = False

                    For j As Integer = 0 To 9 Step 1
                        For i As Integer = 0 To 9 Step 1

                            ' Same hit test as the hover preview, so the redrawn preview lands on
                            ' the same cell with the new type.
                            If rects(i, j).Location.X - 2 <= e.X And rects(i, j).Location.X + rects(i, j).Width + 2 >= e.X And rects(i, j).Location.Y - 2 <= e.Y And rects(i, j).Location.Y + rects(i, j).Height + 2 >= e.Y Then
                                If isShipPart(i, j) = False Then
                                    Dim obrazek As Bitmap = New Bitmap(wybranyStatek)
                                    Dim czymozna As Boolean = sprawdezczymozna(i, j)
                                    If czymozna = False Then
                                        allowleftclick = True
                                        For x As Integer = 0 To obrazek.Width - 1
                                            For y As Integer = 0 To obrazek.Height - 1
                                                Dim kolor As Color = obrazek.GetPixel(x, y)
                                                If kolor = Color.FromArgb(0, 0, 0, 0) Then
                                                    obrazek.SetPixel(x, y, Color.FromArgb(100, 0, 255, 0))
                                                End If
                                            Next
                                        Next
                                    Else
                                        allowleftclick = False
                                        For x As Integer = 0 To obrazek.Width - 1
                                            For y As Integer = 0 To obrazek.Height - 1
                                                Dim kolor As Color = obrazek.GetPixel(x, y)
                                                If kolor = Color.FromArgb(0, 0, 0, 0) Then
                                                    obrazek.SetPixel(x, y, Color.FromArgb(100, 255, 0, 0))
                                                End If
                                            Next
                                        Next
                                    End If
                                    If pozycjaStatku = 1 Then
                                        obrazek.RotateFlip(RotateFlipType.Rotate270FlipX)

                                    ElseIf pozycjaStatku = 2 Then
                                        obrazek.RotateFlip(RotateFlipType.Rotate180FlipX)

                                    ElseIf pozycjaStatku = 3 Then
                                        obrazek.RotateFlip(RotateFlipType.Rotate90FlipX)

                                    End If

                                    grafika.DrawImage(obrazek, rects(i, j).Location.X, rects(i, j).Location.Y)

                                    czy_potwierdzona_wedycja = True
                                End If
                            End If

                        Next
                    Next
                    If czy_potwierdzona_wedycja Then

                        Cursor = Cursors.Hand
                        jestemwedycji = True
                    Else

                        Cursor = Cursors.Arrow
                        jestemwedycji = False
                    End If
                    DoubleBufferPanel1.BackgroundImage = bitmapa
                    grafika.Dispose()
                    Refresh()
                ElseIf e.Button = MouseButtons.Left Then
                    ' allowleftclick comes from the last preview, so a click places a ship only
                    ' where the preview last showed green.
                    If allowleftclick = True Then

                        ' Placement draws into fresh copies of both base images and then replaces
                        ' them, so the new ship becomes part of every later preview and game view.
                        Dim bitmapa As Bitmap = New Bitmap(bitglowna)
                        Dim bitmapa2 As Bitmap = New Bitmap(bitglownaGry)
                        Dim grafika As Graphics = Graphics.FromImage(bitmapa)
                        Dim grafika2 As Graphics = Graphics.FromImage(bitmapa2)

                        Dim czy_potwierdzona_wedycja As Boolean = False
                        For j As Integer = 0 To 9 Step 1
                            For i As Integer = 0 To 9 Step 1

                                If rects(i, j).Location.X - 2 <= e.X And rects(i, j).Location.X + rects(i, j).Width + 2 >= e.X And rects(i, j).Location.Y - 2 <= e.Y And rects(i, j).Location.Y + rects(i, j).Height + 2 >= e.Y Then
                                    If isShipPart(i, j) = False Then
                                        Dim obrazek As Bitmap = New Bitmap(wybranyStatek)
                                        Dim obrazek2 As Bitmap = New Bitmap(wybranyStatek)
                                        ' Only obrazek is rotated; obrazek2 stays unrotated for
                                        ' the opponent-side entry.
                                        If pozycjaStatku = 0 Then

                                        ElseIf pozycjaStatku = 1 Then
                                            obrazek.RotateFlip(RotateFlipType.Rotate270FlipX)

                                        ElseIf pozycjaStatku = 2 Then
                                            obrazek.RotateFlip(RotateFlipType.Rotate180FlipX)

                                        ElseIf pozycjaStatku = 3 Then
                                            obrazek.RotateFlip(RotateFlipType.Rotate90FlipX)

                                        End If
                                        ' Marks the occupied and blocked cells before the ship is
                                        ' recorded. blokujPanele reads the same statekFocus and
                                        ' pozycjaStatku.
                                        blokujPanele(i, j)
                                        If statekFocus = 0 Then 'czteromasztowiec

                                            Dim struktura As warship
                                            struktura.statekFocus = 0
                                            Dim polaStatku As List(Of Rectangle) = New List(Of Rectangle)
                                            polaStatku.Add(rects(i, j))
                                            ' Rotations 1 and 3 extend the ship along the second
                                            ' index, 0 and 2 along the first. For example, a
                                            ' four-cell ship at (2, 3) with rotation 1 covers (2,
                                            ' 3) through (2, 6).
                                            If pozycjaStatku = 1 Or pozycjaStatku = 3 Then
                                                polaStatku.Add(rects(i, j + 1))
                                                polaStatku.Add(rects(i, j + 2))
                                                polaStatku.Add(rects(i, j + 3))
                                            Else
                                                polaStatku.Add(rects(i + 1, j))
                                                polaStatku.Add(rects(i + 2, j))
                                                polaStatku.Add(rects(i + 3, j))
                                            End If
                                            struktura.rect = polaStatku
                                            struktura.mojObrazek = obrazek
                                            struktura.rotacja = pozycjaStatku
                                            kolekcjaStatkow.Add(struktura)

                                            ' Every ship we place also adds an opponent entry of
                                            ' the same type, so both fleets start with the same
                                            ' make-up. wybierz2 later removes entries from it.
                                            Dim struktura2 As warship2
                                            struktura2.statekFocus = 0
                                            Dim polaStatku2 As List(Of Rectangle) = New List(Of Rectangle)
                                            struktura2.rect = polaStatku2
                                            struktura2.mojObrazek = obrazek2

                                            kolekcjaStatkow2.Add(struktura2)





                                        ElseIf statekFocus = 1 Then 'trzymasztowiec

                                            Dim struktura As warship
                                            struktura.statekFocus = 1
                                            Dim polaStatku As List(Of Rectangle) = New List(Of Rectangle)
                                            polaStatku.Add(rects(i, j))
                                            If pozycjaStatku = 1 Or pozycjaStatku = 3 Then

                                                polaStatku.Add(rects(i, j + 1))
                                                polaStatku.Add(rects(i, j + 2))
                                            Else

                                                polaStatku.Add(rects(i + 1, j))
                                                polaStatku.Add(rects(i + 2, j))
                                            End If
                                            struktura.rect = polaStatku
                                            struktura.mojObrazek = obrazek
                                            struktura.rotacja = pozycjaStatku
                                            kolekcjaStatkow.Add(struktura)

                                            Dim struktura2 As warship2
                                            struktura2.statekFocus = 1
                                            Dim polaStatku2 As List(Of Rectangle) = New List(Of Rectangle)
                                            struktura2.rect = polaStatku2
                                            struktura2.mojObrazek = obrazek2
                                            kolekcjaStatkow2.Add(struktura2)



                                        ElseIf statekFocus = 2 Then 'jednomasztowiec

                                            Dim struktura As warship
                                            struktura.statekFocus = 2
                                            Dim polaStatku As List(Of Rectangle) = New List(Of Rectangle)
                                            polaStatku.Add(rects(i, j))

                                            struktura.rect = polaStatku
                                            struktura.mojObrazek = obrazek
                                            struktura.rotacja = pozycjaStatku
                                            kolekcjaStatkow.Add(struktura)

                                            Dim struktura2 As warship2
                                            struktura2.statekFocus = 2
                                            Dim polaStatku2 As List(Of Rectangle) = New List(Of Rectangle)
                                            struktura2.rect = polaStatku2
                                            struktura2.mojObrazek = obrazek2

                                            kolekcjaStatkow2.Add(struktura2)



                                        ElseIf statekFocus = 3 Then ' dwumasztowiec


                                            Dim struktura As warship
                                            struktura.statekFocus = 3
                                            Dim polaStatku As List(Of Rectangle) = New List(Of Rectangle)
                                            polaStatku.Add(rects(i, j))
                                            If pozycjaStatku = 1 Or pozycjaStatku = 3 Then
                                                polaStatku.Add(rects(i, j + 1))

                                            Else
                                                polaStatku.Add(rects(i + 1, j))

                                            End If
                                            struktura.rect = polaStatku
                                            struktura.mojObrazek = obrazek
                                            struktura.rotacja = pozycjaStatku
                                            kolekcjaStatkow.Add(struktura)
                                            Dim struktura2 As warship2
                                            struktura2.statekFocus = 3
                                            Dim polaStatku2 As List(Of Rectangle) = New List(Of Rectangle)
                                            struktura2.rect = polaStatku2
                                            struktura2.mojObrazek = obrazek2
                                            kolekcjaStatkow2.Add(struktura2)

                                        End If

                                        ' Drawn into both the placement image and bitglownaGry,
                                        ' the base of the in-game view of our board.
                                        grafika.DrawImage(obrazek, rects(i, j).Location.X, rects(i, j).Location.Y)
                                        grafika2.DrawImage(obrazek, rects(i, j).Location.X, rects(i, j).Location.Y)

                                        czy_potwierdzona_wedycja = True
                                    End If
                                End If

                            Next
                        Next
                        If czy_potwierdzona_wedycja Then

                            Cursor = Cursors.Hand
                            jestemwedycji = True
                        Else

                            Cursor = Cursors.Arrow
                            jestemwedycji = False
                        End If
                        bitglowna = bitmapa

                        DoubleBufferPanel1.BackgroundImage = bitglowna
                        bitglownaGry = bitmapa2
                        grafika.Dispose()
                        grafika2.Dispose()
                        Refresh()


                        My.Computer.Audio.Play(My.Resources.Shot, AudioPlayMode.Background)
                        ' Ten ships complete the fleet: 1 + 2 + 4 + 3 across types 0 to 3. Only
                        ' then is the ready button shown and every selector painted red.
                        If kolekcjaStatkow.Count = 10 Then
                            Button3.Enabled = True
                            Button3.Visible = True
                            Me.DoubleBufferPanel2.BackColor = Color.Red
                            Me.DoubleBufferPanel3.BackColor = Color.Red
                            Me.DoubleBufferPanel4.BackColor = Color.Red
                            Me.DoubleBufferPanel5.BackColor = Color.Red
                        End If
                        ' Called for its side effect. With the current type, it disables that
                        ' type's selector and paints it red once its quota is reached, for example
                        ' right after the second three-cell ship.
                        sprawdezczymozna(0, 0)
                    End If

                End If
            End If
        End If
    End Sub

#End Region
#Region "wybranie statku"
    ''' <summary>
    ''' Selector for type 3, two cells. It resets the rotation, selects the image and highlights
    ''' itself green. The other selectors go back to transparent unless they are red, which marks a
    ''' type whose quota is used up.
    ''' </summary>
    Private Sub DoubleBufferPanel2_MouseClick(sender As Object, e As MouseEventArgs) Handles DoubleBufferPanel2.MouseClick
        pozycjaStatku = 0
        statekFocus = 3
        wybranyStatek = My.Resources.statek2_mini
        wybranyStatek2 = My.Resources.statek2_mini
        Me.DoubleBufferPanel2.BackColor = Color.FromArgb(128, 255, 128)
        If DoubleBufferPanel3.BackColor = Color.Red Then

        Else
            DoubleBufferPanel3.BackColor = Color.Transparent
        End If
        If DoubleBufferPanel4.BackColor = Color.Red Then

        Else
            DoubleBufferPanel4.BackColor = Color.Transparent
        End If
        If DoubleBufferPanel5.BackColor = Color.Red Then

        Else
            DoubleBufferPanel5.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Selector for type 2, one cell, with the same highlighting rule.
    ''' </summary>
    Private Sub DoubleBufferPanel3_MouseClick(sender As Object, e As MouseEventArgs) Handles DoubleBufferPanel3.MouseClick
        pozycjaStatku = 0
        statekFocus = 2
        wybranyStatek = My.Resources.Statek1_min
        wybranyStatek2 = My.Resources.Statek1_min

        If DoubleBufferPanel2.BackColor = Color.Red Then
        Else
            DoubleBufferPanel2.BackColor = Color.Transparent


        End If
        Me.DoubleBufferPanel3.BackColor = Color.FromArgb(128, 255, 128)
        If DoubleBufferPanel4.BackColor = Color.Red Then

        Else
            DoubleBufferPanel4.BackColor = Color.Transparent
        End If
        If DoubleBufferPanel5.BackColor = Color.Red Then

        Else
            DoubleBufferPanel5.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Selector for type 1, three cells, with the same highlighting rule.
    ''' </summary>
    Private Sub DoubleBufferPanel4_MouseClick(sender As Object, e As MouseEventArgs) Handles DoubleBufferPanel4.MouseClick
        pozycjaStatku = 0
        statekFocus = 1
        wybranyStatek = My.Resources.statek3_mini
        wybranyStatek2 = My.Resources.statek3_mini

        If DoubleBufferPanel2.BackColor = Color.Red Then
        Else
            DoubleBufferPanel2.BackColor = Color.Transparent

        End If
        If DoubleBufferPanel3.BackColor = Color.Red Then

        Else
            DoubleBufferPanel3.BackColor = Color.Transparent

        End If
        Me.DoubleBufferPanel4.BackColor = Color.FromArgb(128, 255, 128)
        If DoubleBufferPanel5.BackColor = Color.Red Then

        Else
            DoubleBufferPanel5.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Selector for type 0, four cells, with the same highlighting rule.
    ''' </summary>
    Private Sub DoubleBufferPanel5_MouseClick(sender As Object, e As MouseEventArgs) Handles DoubleBufferPanel5.MouseClick
        pozycjaStatku = 0
        statekFocus = 0
        wybranyStatek = My.Resources.statek4_mini
        wybranyStatek2 = My.Resources.statek4_mini


        If DoubleBufferPanel2.BackColor = Color.Red Then
        Else
            DoubleBufferPanel2.BackColor = Color.Transparent

        End If
        If DoubleBufferPanel3.BackColor = Color.Red Then

        Else
            DoubleBufferPanel3.BackColor = Color.Transparent

        End If
        If DoubleBufferPanel4.BackColor = Color.Red Then

        Else
            DoubleBufferPanel4.BackColor = Color.Transparent

        End If
        Me.DoubleBufferPanel5.BackColor = Color.FromArgb(128, 255, 128)
    End Sub
    ''' <summary>
    ''' Records a ship placed at (x, y) for the current type and rotation. isShipPart gets the
    ''' ship's own cells, and rectsgranicy gets those cells plus every neighbour, diagonals
    ''' included, clipped to 0 through 9, so later ships can neither overlap nor touch it. Ship
    ''' cells are written without bound checks because sprawdezczymozna has already refused
    ''' placements that would leave the grid.
    ''' </summary>
    Private Sub blokujPanele(ByVal x As Integer, ByVal y As Integer)
        ' For example, a one-cell ship at (0, 0) blocks (0, 0), (1, 0), (0, 1) and (1, 1); its
        ' other five neighbours fall outside the grid.
        If statekFocus = 2 Then
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True

            If x + 1 <= 9 Then
                rectsgranicy(x + 1, y) = True

            Else

            End If
            If x - 1 >= 0 Then

                rectsgranicy(x - 1, y) = True
            End If

            If y - 1 >= 0 Then

                rectsgranicy(x, y - 1) = True
            End If
            If y + 1 <= 9 Then

                rectsgranicy(x, y + 1) = True
            End If
            If x + 1 <= 9 And y - 1 >= 0 Then

                rectsgranicy(x + 1, y - 1) = True
            End If
            If x - 1 >= 0 And y - 1 >= 0 Then

                rectsgranicy(x - 1, y - 1) = True
            End If
            If x - 1 >= 0 And y + 1 <= 9 Then

                rectsgranicy(x - 1, y + 1) = True
            End If
            If y + 1 <= 9 And x + 1 <= 9 Then

                rectsgranicy(x + 1, y + 1) = True
            End If

        ElseIf statekFocus = 3 Then
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True
            ' Rotations 0 and 2 extend the ship along the first index to x + 1, and 1 and 3 along
            ' the second to y + 1. The blocked area is the 4 by 3 block around the two cells,
            ' clipped to the grid.
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                rectsgranicy(x + 1, y) = True
                isShipPart(x + 1, y) = True
                If y + 1 <= 9 Then

                    rectsgranicy(x, y + 1) = True
                    rectsgranicy(x + 1, y + 1) = True
                End If
                If y - 1 >= 0 Then

                    rectsgranicy(x, y - 1) = True
                    rectsgranicy(x + 1, y - 1) = True
                End If


                If x + 2 <= 9 Then

                    rectsgranicy(x + 2, y) = True

                End If
                If x + 2 <= 9 And y + 1 <= 9 Then

                    rectsgranicy(x + 2, y + 1) = True
                End If

                If x + 2 <= 9 And y - 1 >= 0 Then

                    rectsgranicy(x + 2, y - 1) = True
                End If
                If x - 1 >= 0 Then

                    rectsgranicy(x - 1, y) = True
                End If
                If x - 1 >= 0 And y + 1 <= 9 Then

                    rectsgranicy(x - 1, y + 1) = True
                End If
                If x - 1 >= 0 And y - 1 >= 0 Then

                    rectsgranicy(x - 1, y - 1) = True
                End If
            Else
                rectsgranicy(x, y + 1) = True
                isShipPart(x, y + 1) = True

                If x + 1 <= 9 Then

                    rectsgranicy(x + 1, y) = True
                    rectsgranicy(x + 1, y + 1) = True
                End If
                If x - 1 >= 0 Then

                    rectsgranicy(x - 1, y) = True
                    rectsgranicy(x - 1, y + 1) = True
                End If


                If y + 2 <= 9 Then

                    rectsgranicy(x, y + 2) = True

                End If
                If y + 2 <= 9 And x - 1 >= 0 Then

                    rectsgranicy(x - 1, y + 2) = True
                End If

                If y + 2 <= 9 And x + 1 <= 9 Then

                    rectsgranicy(x + 1, y + 2) = True
                End If
                If y - 1 >= 0 Then

                    rectsgranicy(x, y - 1) = True
                End If
                If y - 1 >= 0 And x - 1 >= 0 Then

                    rectsgranicy(x - 1, y - 1) = True
                End If

                If y - 1 >= 0 And x + 1 <= 9 Then

                    rectsgranicy(x + 1, y - 1) = True
                End If

            End If

        ElseIf statekFocus = 1 Then
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True
            ' Same pattern for three cells: the ship reaches x + 2 or y + 2 and the blocked area
            ' is 5 by 3.
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                rectsgranicy(x + 1, y) = True
                isShipPart(x + 1, y) = True
                rectsgranicy(x + 2, y) = True
                isShipPart(x + 2, y) = True

                If y + 1 <= 9 Then

                    rectsgranicy(x, y + 1) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 2, y + 1) = True
                End If
                If y - 1 >= 0 Then

                    rectsgranicy(x, y - 1) = True
                    rectsgranicy(x + 1, y - 1) = True
                    rectsgranicy(x + 2, y - 1) = True
                End If


                If x + 3 <= 9 Then

                    rectsgranicy(x + 3, y) = True

                End If
                If x + 3 <= 9 And y + 1 <= 9 Then

                    rectsgranicy(x + 3, y + 1) = True
                End If

                If x + 3 <= 9 And y - 1 >= 0 Then

                    rectsgranicy(x + 3, y - 1) = True
                End If
                If x - 1 >= 0 Then

                    rectsgranicy(x - 1, y) = True
                End If
                If x - 1 >= 0 And y + 1 <= 9 Then

                    rectsgranicy(x - 1, y + 1) = True
                End If
                If x - 1 >= 0 And y - 1 >= 0 Then

                    rectsgranicy(x - 1, y - 1) = True
                End If
            Else
                rectsgranicy(x, y + 1) = True
                isShipPart(x, y + 1) = True
                rectsgranicy(x, y + 2) = True
                isShipPart(x, y + 2) = True
                If x + 1 <= 9 Then

                    rectsgranicy(x + 1, y) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 1, y + 2) = True
                End If
                If x - 1 >= 0 Then

                    rectsgranicy(x - 1, y) = True
                    rectsgranicy(x - 1, y + 1) = True
                    rectsgranicy(x - 1, y + 2) = True
                End If


                If y + 3 <= 9 Then

                    rectsgranicy(x, y + 3) = True

                End If
                If y + 3 <= 9 And x - 1 >= 0 Then

                    rectsgranicy(x - 1, y + 3) = True
                End If

                If y + 3 <= 9 And x + 1 <= 9 Then

                    rectsgranicy(x + 1, y + 3) = True
                End If
                If y - 1 >= 0 Then

                    rectsgranicy(x, y - 1) = True
                End If
                If y - 1 >= 0 And x - 1 >= 0 Then

                    rectsgranicy(x - 1, y - 1) = True
                End If

                If y - 1 >= 0 And x + 1 <= 9 Then

                    rectsgranicy(x + 1, y - 1) = True
                End If
            End If

        ElseIf statekFocus = 0 Then
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True


            ' Four cells reach x + 3 or y + 3, and the blocked area is 6 by 3.
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                rectsgranicy(x + 1, y) = True
                isShipPart(x + 1, y) = True
                rectsgranicy(x + 2, y) = True
                isShipPart(x + 2, y) = True
                rectsgranicy(x + 3, y) = True
                isShipPart(x + 3, y) = True
                If y + 1 <= 9 Then

                    rectsgranicy(x, y + 1) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 2, y + 1) = True
                    rectsgranicy(x + 3, y + 1) = True
                End If
                If y - 1 >= 0 Then

                    rectsgranicy(x, y - 1) = True
                    rectsgranicy(x + 1, y - 1) = True
                    rectsgranicy(x + 2, y - 1) = True
                    rectsgranicy(x + 3, y - 1) = True
                End If


                If x + 4 <= 9 Then

                    rectsgranicy(x + 4, y) = True

                End If
                If x + 4 <= 9 And y + 1 <= 9 Then

                    rectsgranicy(x + 4, y + 1) = True
                End If

                If x + 4 <= 9 And y - 1 >= 0 Then

                    rectsgranicy(x + 4, y - 1) = True
                End If
                If x - 1 >= 0 Then

                    rectsgranicy(x - 1, y) = True
                End If
                If x - 1 >= 0 And y + 1 <= 9 Then

                    rectsgranicy(x - 1, y + 1) = True
                End If
                If x - 1 >= 0 And y - 1 >= 0 Then

                    rectsgranicy(x - 1, y - 1) = True
                End If

            Else
                rectsgranicy(x, y + 1) = True
                isShipPart(x, y + 1) = True
                rectsgranicy(x, y + 2) = True
                isShipPart(x, y + 2) = True
                rectsgranicy(x, y + 3) = True
                isShipPart(x, y + 3) = True
                If x + 1 <= 9 Then

                    rectsgranicy(x + 1, y) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 1, y + 2) = True
                    rectsgranicy(x + 1, y + 3) = True
                End If
                If x - 1 >= 0 Then

                    rectsgranicy(x - 1, y) = True
                    rectsgranicy(x - 1, y + 1) = True
                    rectsgranicy(x - 1, y + 2) = True
                    rectsgranicy(x - 1, y + 3) = True
                End If


                If y + 4 <= 9 Then

                    rectsgranicy(x, y + 4) = True

                End If
                If y + 4 <= 9 And x - 1 >= 0 Then

                    rectsgranicy(x - 1, y + 4) = True
                End If

                If y + 4 <= 9 And x + 1 <= 9 Then

                    rectsgranicy(x + 1, y + 4) = True
                End If
                If y - 1 >= 0 Then

                    rectsgranicy(x, y - 1) = True
                End If
                If y - 1 >= 0 And x - 1 >= 0 Then

                    rectsgranicy(x - 1, y - 1) = True
                End If

                If y - 1 >= 0 And x + 1 <= 9 Then

                    rectsgranicy(x + 1, y - 1) = True
                End If
            End If
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Current placement rotation, 0 to 3. The mouse wheel changes it, and each selector resets it
    ''' to 0.
    ''' </summary>
    Dim pozycjaStatku As Integer = 0
    ''' <summary>
    ''' True while a preview is shown under the cursor; written by the preview handlers.
    ''' </summary>
    Dim jestemwedycji As Boolean = False
    ''' <summary>
    ''' Returns False when the current type and rotation fit at (i, j), and True when they do not.
    ''' It first enforces the per-type quotas by counting placed ships: one of type 0, two of type
    ''' 1, four of type 2 and three of type 3. Reaching a quota also disables that type's selector
    ''' and paints it red. It then checks every cell the ship would cover against rectsgranicy.
    ''' </summary>
    Private Function sprawdezczymozna(ByVal i As Integer, ByVal j As Integer) As Boolean
        Dim ileTegoTypu As Integer = 0
        For h As Integer = 1 To kolekcjaStatkow.Count Step 1


            If statekFocus = 0 Then
                If kolekcjaStatkow.Item(h).statekFocus = 0 Then

                    Me.DoubleBufferPanel5.Enabled = False
                    Me.DoubleBufferPanel5.BackColor = Color.Red
                    Return True


                End If
            End If
            If statekFocus = 1 Then

                If kolekcjaStatkow.Item(h).statekFocus = 1 Then

                    ileTegoTypu += 1
                End If

                ' The count is tested inside the loop, so the method returns as soon as the quota
                ' is seen, for example on meeting the second type-1 ship.
                If ileTegoTypu = 2 Then
                    Me.DoubleBufferPanel4.Enabled = False
                    Me.DoubleBufferPanel4.BackColor = Color.Red
                    Return True

                End If
            End If
            If statekFocus = 2 Then
                If kolekcjaStatkow.Item(h).statekFocus = 2 Then

                    ileTegoTypu += 1
                End If
                If ileTegoTypu = 4 Then
                    Me.DoubleBufferPanel3.Enabled = False
                    Me.DoubleBufferPanel3.BackColor = Color.Red
                    Return True

                End If
            End If
            If statekFocus = 3 Then
                If kolekcjaStatkow.Item(h).statekFocus = 3 Then

                    ileTegoTypu += 1
                End If
                If ileTegoTypu = 3 Then
                    Me.DoubleBufferPanel2.Enabled = False
                    Me.DoubleBufferPanel2.BackColor = Color.Red
                    Return True

                End If
            End If


        Next
        ' For example, a three-cell ship (type 1) with rotation 0 at (8, 4) would need index 10
        ' and is refused. At (7, 4) it fits when (7, 4), (8, 4) and (9, 4) are all unblocked.
        If statekFocus = 2 Then
            If rectsgranicy(i, j) = False Then
                Return False
            Else
                Return True
            End If
        ElseIf statekFocus = 3 Then
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                If i + 1 <= 9 Then

                    If rectsgranicy(i, j) = False And rectsgranicy(i + 1, j) = False Then

                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else


                If j + 1 <= 9 Then


                    If rectsgranicy(i, j + 1) = False And rectsgranicy(i, j) = False Then

                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
        ElseIf statekFocus = 1 Then
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then

                If i + 2 <= 9 Then


                    If rectsgranicy(i, j) = False And rectsgranicy(i + 1, j) = False And rectsgranicy(i + 2, j) = False Then

                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else

                If j + 2 <= 9 Then

                    If rectsgranicy(i, j + 1) = False And rectsgranicy(i, j) = False And rectsgranicy(i, j + 2) = False Then

                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
        ElseIf statekFocus = 0 Then
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then

                If i + 3 <= 9 Then


                    If rectsgranicy(i, j) = False And rectsgranicy(i + 1, j) = False And rectsgranicy(i + 2, j) = False And rectsgranicy(i + 3, j) = False Then

                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else

                If j + 3 <= 9 Then

                    If rectsgranicy(i, j + 1) = False And rectsgranicy(i, j) = False And rectsgranicy(i, j + 2) = False And rectsgranicy(i, j + 3) = False Then

                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
        Else
            ' Any type value outside 0 to 3 is refused.
            Return True
        End If

    End Function
    ''' <summary>
    ''' Turns the placement one step per wheel notch, up for a positive Delta and down otherwise,
    ''' wrapping 3 to 0 and 0 to 3. pozycjaStatku2 is kept in step. The preview is then redrawn
    ''' under the cursor.
    ''' </summary>
    Private Sub GraSieciowa_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If koniecgry = False Then

            If graZaczeta = False Then
                If e.Delta > 0 Then
                    If pozycjaStatku + 1 = 4 Then
                        pozycjaStatku = 0
                    Else
                        pozycjaStatku += 1
                    End If

                    If pozycjaStatku2 + 1 = 4 Then
                        pozycjaStatku2 = 0
                    Else
                        pozycjaStatku2 += 1
                    End If

                Else

                    If pozycjaStatku - 1 = -1 Then
                        pozycjaStatku = 3
                    Else
                        pozycjaStatku -= 1
                    End If
                    If pozycjaStatku2 - 1 = -1 Then
                        pozycjaStatku2 = 3
                    Else
                        pozycjaStatku2 -= 1
                    End If


                End If
                Dim bitmapa As Bitmap = New Bitmap(bitglowna)
                Dim grafika As Graphics = Graphics.FromImage(bitmapa)

                Dim czy_potwierdzona_wedycja As Boolean = False
                ' The wheel event is raised on the form, so the screen cursor position is
                ' converted into the board panel's own coordinates before the hit test.
                Dim m As Point = DoubleBufferPanel1.PointToClient(Cursor.Position)

                For j As Integer = 0 To 9 Step 1
                    For i As Integer = 0 To 9 Step 1
                        If rects(i, j).Location.X - 2 <= m.X And rects(i, j).Location.X + rects(i, j).Width + 2 >= m.X And rects(i, j).Location.Y - 2 <= m.Y And rects(i, j).Location.Y + rects(i, j).Height + 2 >= m.Y Then
                            If isShipPart(i, j) = False Then
                                Dim obrazek As Bitmap = New Bitmap(wybranyStatek)
                                Dim czymozna As Boolean = sprawdezczymozna(i, j)
                                If czymozna = False Then
                                    allowleftclick = True
                                    For x As Integer = 0 To obrazek.Width - 1
                                        For y As Integer = 0 To obrazek.Height - 1
                                            Dim kolor As Color = obrazek.GetPixel(x, y)
                                            If kolor = Color.FromArgb(0, 0, 0, 0) Then
                                                obrazek.SetPixel(x, y, Color.FromArgb(100, 0, 255, 0))
                                            End If
                                        Next
                                    Next
                                Else
                                    allowleftclick = False
                                    For x As Integer = 0 To obrazek.Width - 1
                                        For y As Integer = 0 To obrazek.Height - 1
                                            Dim kolor As Color = obrazek.GetPixel(x, y)
                                            If kolor = Color.FromArgb(0, 0, 0, 0) Then
                                                obrazek.SetPixel(x, y, Color.FromArgb(100, 255, 0, 0))
                                            End If
                                        Next
                                    Next
                                End If
                                If pozycjaStatku = 1 Then
                                    obrazek.RotateFlip(RotateFlipType.Rotate270FlipX)

                                ElseIf pozycjaStatku = 2 Then
                                    obrazek.RotateFlip(RotateFlipType.Rotate180FlipX)

                                ElseIf pozycjaStatku = 3 Then
                                    obrazek.RotateFlip(RotateFlipType.Rotate90FlipX)

                                End If
                                grafika.DrawImage(obrazek, rects(i, j).Location.X, rects(i, j).Location.Y)

                                czy_potwierdzona_wedycja = True
                            End If
                        End If

                    Next
                Next
                If czy_potwierdzona_wedycja Then

                    Cursor = Cursors.Hand
                    jestemwedycji = True
                Else

                    Cursor = Cursors.Arrow
                    jestemwedycji = False
                End If
                DoubleBufferPanel1.BackgroundImage = bitmapa
                grafika.Dispose()
                Refresh()
            End If
        End If
    End Sub
#Region "Rectangles"
    ''' <summary>
    ''' Our 10 by 10 grid. rects(i, j) is a 41-pixel square at X = 10 + 46·j, Y = 10 + 46·i; for
    ''' example, rects(2, 3) sits at (148, 102).
    ''' </summary>
    Dim rects(,) As Rectangle
    ''' <summary>
    ''' VB Collection of warship values, indexed from 1.
    ''' </summary>
    Dim kolekcjaStatkow As Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Cells a new ship may not use, meaning placed ships and their neighbours; isShipPart, below,
    ''' marks only the cells actually occupied.
    ''' </summary>
    Dim rectsgranicy(,) As Boolean
    Dim isShipPart(,) As Boolean
    ''' <summary>
    ''' bitglowna is the placement image and bitglownaGry the in-game image of our board. Both are
    ''' copied before any overlay is drawn, so they stay free of overlays. czystabitmapa gets only
    ''' the background.
    ''' </summary>
    Dim bitglowna As Bitmap = New Bitmap(478, 478)
    Dim bitglownaGry As Bitmap = New Bitmap(478, 478)
    Dim czystabitmapa As Bitmap = New Bitmap(478, 478)
    Dim statekFocus As Integer = 0
    ''' <summary>
    ''' The opponent's misses and hits on our board. trafione also drives the sunk test and the
    ''' afloat count.
    ''' </summary>
    Dim listapudlo As List(Of Rectangle) = New List(Of Rectangle)
    Dim trafione As List(Of Rectangle) = New List(Of Rectangle)
    Dim ran As Random = New Random
    ''' <summary>
    ''' Creates an empty fleet, draws one of four backgrounds chosen at random into all three
    ''' bitmaps, sizes the grid arrays and paints a faint white square for each cell on the
    ''' placement image only.
    ''' </summary>
    Private Sub initRectangles()
        kolekcjaStatkow = New Microsoft.VisualBasic.Collection
        kolekcjaStatkow.Clear()
        Dim g As Graphics = Graphics.FromImage(bitglowna)
        Dim gGry As Graphics = Graphics.FromImage(bitglownaGry)
        Dim grafikaCzysta As Graphics = Graphics.FromImage(czystabitmapa)
        ' ran.Next(0, 4) returns 0 to 3, matching the four branches.
        Dim wybierzTlo As Integer = ran.Next(0, 4)
        If wybierzTlo = 0 Then
            g.DrawImage(My.Resources.tlo1, 0, 0)
            gGry.DrawImage(My.Resources.tlo1, 0, 0)
            grafikaCzysta.DrawImage(My.Resources.tlo1, 0, 0)
        ElseIf wybierzTlo = 1 Then
            g.DrawImage(My.Resources.tlo2, 0, 0)
            gGry.DrawImage(My.Resources.tlo2, 0, 0)
            grafikaCzysta.DrawImage(My.Resources.tlo2, 0, 0)
        ElseIf wybierzTlo = 2 Then
            g.DrawImage(My.Resources.tlo3, 0, 0)
            gGry.DrawImage(My.Resources.tlo3, 0, 0)
            grafikaCzysta.DrawImage(My.Resources.tlo3, 0, 0)
        ElseIf wybierzTlo = 3 Then
            g.DrawImage(My.Resources.tlo4, 0, 0)
            gGry.DrawImage(My.Resources.tlo4, 0, 0)
            grafikaCzysta.DrawImage(My.Resources.tlo4, 0, 0)
        End If
        ReDim rects(9, 9)
        ReDim rectsgranicy(9, 9)
        ReDim isShipPart(9, 9)


        Dim bg As SolidBrush = New SolidBrush(Color.FromArgb(60, Color.White))

        For j As Integer = 0 To 9 Step 1
            For i As Integer = 0 To 9 Step 1
                ' The first index moves the square down and the second moves it right, one
                ' 46-pixel step each (41-pixel cell plus a 5-pixel gap).
                rects(i, j) = New Rectangle(10 + 46 * j, 10 + 46 * i, 41, 41)
                isShipPart(i, j) = False
                rectsgranicy(i, j) = False
                g.FillRectangle(bg, rects(i, j))


            Next
        Next
        DoubleBufferPanel1.BackgroundImage = bitglowna
        g.Dispose()
        gGry.Dispose()
        grafikaCzysta.Dispose()
        Refresh()
    End Sub
    Dim wybranyStatek As Image = My.Resources.statek4_mini
    Dim allowleftclick As Boolean = True
    Dim graZaczeta As Boolean = False


    '##############################################WROGRAC

    Dim bitglowna2 As Bitmap = New Bitmap(478, 478)
    Dim bitglownaGry2 As Bitmap = New Bitmap(478, 478)
    ''' <summary>
    ''' Enemy-board background with no overlay. wybierz2 draws sunk ships into it, so they stay
    ''' visible.
    ''' </summary>
    Dim czystabitmapa2 As Bitmap = New Bitmap(478, 478)


    ''' <summary>
    ''' Our misses and hits on the enemy board; a cell in either list is no longer a valid target.
    ''' </summary>
    Dim listapudlo2 As List(Of Rectangle) = New List(Of Rectangle)
    Dim trafione2 As List(Of Rectangle) = New List(Of Rectangle)
    ''' <summary>
    ''' The opponent's fleet entries (warship2), filled while we place our own ships.
    ''' </summary>
    Public kolekcjaStatkow2 As Microsoft.VisualBasic.Collection
    Dim pozycjaStatku2 As Integer = 0
    Dim jestemwedycji2 As Boolean = False
    ''' <summary>
    ''' Same as initRectangles, but for the enemy board: 40-pixel cells at offset 12, and no in-game
    ''' copy. The background is drawn separately, so the two boards may get different ones.
    ''' </summary>
    Private Sub initRectangles2()
        kolekcjaStatkow2 = New Microsoft.VisualBasic.Collection
        kolekcjaStatkow2.Clear()
        Dim g As Graphics = Graphics.FromImage(bitglowna2)
        Dim grafikaCzysta As Graphics = Graphics.FromImage(czystabitmapa2)
        Dim wybierzTlo As Integer = ran.Next(0, 4)
        If wybierzTlo = 0 Then
            g.DrawImage(My.Resources.tlo1, 0, 0)
            grafikaCzysta.DrawImage(My.Resources.tlo1, 0, 0)
        ElseIf wybierzTlo = 1 Then
            g.DrawImage(My.Resources.tlo2, 0, 0)
            grafikaCzysta.DrawImage(My.Resources.tlo2, 0, 0)
        ElseIf wybierzTlo = 2 Then
            g.DrawImage(My.Resources.tlo3, 0, 0)
            grafikaCzysta.DrawImage(My.Resources.tlo3, 0, 0)
        ElseIf wybierzTlo = 3 Then
            g.DrawImage(My.Resources.tlo4, 0, 0)
            grafikaCzysta.DrawImage(My.Resources.tlo4, 0, 0)
        End If
        ReDim rects2(9, 9)
        ReDim rectsgranicy2(9, 9)
        ReDim isShipPart2(9, 9)


        Dim bg As SolidBrush = New SolidBrush(Color.FromArgb(60, Color.White))

        For j As Integer = 0 To 9 Step 1
            For i As Integer = 0 To 9 Step 1
                ' For example, rects2(2, 3) sits at (150, 104).
                rects2(i, j) = New Rectangle(12 + 46 * j, 12 + 46 * i, 40, 40)
                isShipPart2(i, j) = False
                rectsgranicy2(i, j) = False
                g.FillRectangle(bg, rects2(i, j))


            Next
        Next
        DoubleBufferPanel6.BackgroundImage = bitglowna2
        g.Dispose()
        Refresh()
    End Sub
    Dim wybranyStatek2 As Image = My.Resources.statek4_mini
    Dim allowleftclick2 As Boolean = True
    Public rects2(,) As Rectangle
    Dim rectsgranicy2(,) As Boolean
    Dim isShipPart2(,) As Boolean

    ''' <summary>
    ''' Shows the hand cursor only over enemy cells not yet shot at. Unlike the click handler, no
    ''' 2-pixel slack is added.
    ''' </summary>
    Private Sub DoubleBufferPanel6_MouseMove(sender As Object, e As MouseEventArgs) Handles DoubleBufferPanel6.MouseMove
        Dim czy_potwierdzona_wedycja As Boolean = False
        For j As Integer = 0 To 9 Step 1
            For i As Integer = 0 To 9 Step 1
                If rects2(i, j).Location.X <= e.X And rects2(i, j).Location.X + rects2(i, j).Width >= e.X And rects2(i, j).Location.Y <= e.Y And rects2(i, j).Location.Y + rects2(i, j).Height >= e.Y Then

                    If listapudlo2.Contains(rects2(i, j)) = False And trafione2.Contains(rects2(i, j)) = False Then

                        czy_potwierdzona_wedycja = True
                    End If
                End If

            Next
        Next
        If czy_potwierdzona_wedycja Then
            Cursor = Cursors.Hand
            jestemwedycji2 = True
        Else
            Cursor = Cursors.Arrow
            jestemwedycji2 = False
        End If


    End Sub

    ''' <summary>
    ''' Our shot. After a "%1" probe confirms the peer is there, the clicked cell (if not yet tried)
    ''' is stored in aktualnieKlikniety and sent as "7552#i|j". The verdict comes back later as 7550
    ''' or 7551 and is applied to aktualnieKlikniety, so that field must still hold this cell then.
    ''' </summary>
    Private Sub DoubleBufferPanel6_MouseClick(sender As Object, e As MouseEventArgs) Handles DoubleBufferPanel6.MouseClick
        If graZaczeta = True And koniecgry = False Then
            If e.Button = MouseButtons.Left Then

                Dim odpowiedz As Byte() = ConnectSendReceive(System.Text.Encoding.UTF8.GetBytes("%1"), adresIpKlienta, gport)

                If odpowiedz Is Nothing Then

                    MessageBox.Show("Nastąpił problem z połączeniem.....")

                    Exit Sub
                End If


                Dim czy_potwierdzona_wedycja As Boolean = False
                Dim wspolrzednaX As Integer = 0
                Dim wspolrzednaY As Integer = 0
                For j As Integer = 0 To 9 Step 1
                    For i As Integer = 0 To 9 Step 1
                        If rects2(i, j).Location.X - 2 <= e.X And rects2(i, j).Location.X + rects2(i, j).Width + 2 >= e.X And rects2(i, j).Location.Y - 2 <= e.Y And rects2(i, j).Location.Y + rects2(i, j).Height + 2 >= e.Y Then
                            If listapudlo2.Contains(rects2(i, j)) = False And trafione2.Contains(rects2(i, j)) = False Then
                                czy_potwierdzona_wedycja = True
                                wspolrzednaX = i
                                wspolrzednaY = j
                                aktualnieKlikniety = rects2(i, j)
                            End If
                        End If

                    Next
                Next
                If czy_potwierdzona_wedycja Then

                    ' No shot is sent when the click falls between cells or on a cell already
                    ' tried.
                    wyslijwiadomosc("7552#" & wspolrzednaX.ToString & "|" & wspolrzednaY.ToString)

                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' The cell of our last shot, read by wybierz2 when the verdict arrives.
    ''' </summary>
    Dim aktualnieKlikniety As Rectangle
#End Region
    ''' <summary>
    ''' Alternates the 3-pixel up and down shake in Timer1.
    ''' </summary>
    Dim tikacz As Boolean = False
    ''' <summary>
    ''' Set when the two boards meet during the intro; after that, Timer1 moves them apart.
    ''' </summary>
    Dim zderzenie As Boolean = False
    ''' <summary>
    ''' True when this side shoots first. Set by the client's draw, or on the server by the 7553 and
    ''' 7554 messages.
    ''' </summary>
    Dim ktozaczyna As Boolean = True
    ''' <summary>
    ''' Redraws the strip in DoubleBufferPanel7 with our ships still afloat (any cell not in
    ''' trafione) and counts them. Each type has fixed icon positions, and three-, one- and two-cell
    ''' icons step sideways per ship. With no ship afloat the game is lost: koniecgry is set, Timer7
    ''' slides in the defeat marker and our whole board is tinted red.
    ''' </summary>
    Private Sub generujstatkiGracza1()
        Dim bitmapaPaska As Bitmap = New Bitmap(DoubleBufferPanel7.Width, DoubleBufferPanel7.Height)
        Dim grafikaPaska As Graphics = Graphics.FromImage(bitmapaPaska)
        Dim jednomasztowce As Integer = 0
        Dim trzymasztowce As Integer = 0
        Dim dwumasztowce As Integer = 0
        Dim ileStatkow As Integer = 0
        For i As Integer = 1 To kolekcjaStatkow.Count Step 1

            Dim plywa As Boolean = False
            For j As Integer = 0 To kolekcjaStatkow.Item(i).rect.count - 1 Step 1
                If trafione.Contains(kolekcjaStatkow.Item(i).rect(j)) = False Then
                    plywa = True
                    Exit For
                End If
            Next
            If plywa = True Then
                If kolekcjaStatkow.Item(i).statekFocus = 0 Then
                    ileStatkow += 1
                    Dim gragrafik As Image = My.Resources.statek4_mini
                    gragrafik.RotateFlip(RotateFlipType.Rotate270FlipX)
                    ' CInt rounds halves to even in VB, so a strip height of 45 gives 45 / 2 =
                    ' 22.5, which becomes 22.
                    grafikaPaska.DrawImage(gragrafik, 5, CInt((bitmapaPaska.Height) / 2) - gragrafik.Height)
                ElseIf kolekcjaStatkow.Item(i).statekFocus = 1 Then
                    ileStatkow += 1
                    Dim gragrafik As Image = My.Resources.statek3_mini
                    gragrafik.RotateFlip(RotateFlipType.Rotate270FlipX)
                    grafikaPaska.DrawImage(gragrafik, 5 + trzymasztowce * (gragrafik.Width + 5), 2)
                    trzymasztowce += 1
                ElseIf kolekcjaStatkow.Item(i).statekFocus = 2 Then
                    ileStatkow += 1
                    Dim gragrafik As Image = My.Resources.Statek1_min
                    gragrafik.RotateFlip(RotateFlipType.Rotate270FlipX)
                    ' One-cell icons step leftward from the right edge, one image width at a time.
                    ' For example, the third one starts three widths from the edge.
                    grafikaPaska.DrawImage(gragrafik, bitmapaPaska.Width - gragrafik.Width - jednomasztowce * gragrafik.Width, 2 + gragrafik.Height)
                    jednomasztowce += 1
                ElseIf kolekcjaStatkow.Item(i).statekFocus = 3 Then
                    ileStatkow += 1
                    Dim gragrafik As Image = My.Resources.statek2_mini
                    gragrafik.RotateFlip(RotateFlipType.Rotate270FlipX)
                    grafikaPaska.DrawImage(gragrafik, bitmapaPaska.Width - gragrafik.Width - dwumasztowce * gragrafik.Width, CInt((bitmapaPaska.Height) / 2))
                    dwumasztowce += 1
                End If
            End If
        Next
        DoubleBufferPanel7.BackgroundImage = bitmapaPaska
        grafikaPaska.Dispose()

        ' An empty collection also counts as zero, which is why DoubleBufferPanel7_MouseClick
        ' checks Count first.
        If ileStatkow = 0 Then
            koniecgry = True
            Timer7.Start()
            Dim bitmapa As Bitmap = New Bitmap(bitglownaGry)
            Dim grafika As Graphics = Graphics.FromImage(bitmapa)
            Dim pedzelCzerwony As SolidBrush = New SolidBrush(Color.FromArgb(60, 255, 0, 0))
            For j As Integer = 0 To 9 Step 1
                For i As Integer = 0 To 9 Step 1


                    ' Once the fleet is gone, every ship cell is in trafione, so these three
                    ' conditions together cover every cell of the board.
                    If listapudlo.Contains(rects(i, j)) = False And trafione.Contains(rects(i, j)) = False And isShipPart(i, j) = False Then
                        grafika.FillRectangle(pedzelCzerwony, rects(i, j))
                    End If

                    If trafione.Contains(rects(i, j)) Then
                        grafika.FillRectangle(pedzelCzerwony, rects(i, j))
                    End If
                    If listapudlo.Contains(rects(i, j)) Then

                        grafika.FillRectangle(pedzelCzerwony, rects(i, j))
                    End If
                Next
            Next

            DoubleBufferPanel1.BackgroundImage = bitmapa
            My.Computer.Audio.Play(My.Resources.Game_Start, AudioPlayMode.Background)
            grafika.Dispose()
        Else

        End If


    End Sub
    ''' <summary>
    ''' Same strip for the opponent, built from kolekcjaStatkow2 and mirrored: icons are rotated the
    ''' other way and laid out from the opposite edges. An empty collection means every enemy ship
    ''' was reported sunk, so we win: Timer6 slides in the winner marker and the enemy board is
    ''' tinted red.
    ''' </summary>
    Private Sub generujstatkiGracza2()
        Dim bitmapaPaska As Bitmap = New Bitmap(DoubleBufferPanel8.Width, DoubleBufferPanel8.Height)
        Dim grafikaPaska As Graphics = Graphics.FromImage(bitmapaPaska)
        Dim jednomasztowce As Integer = 0
        Dim trzymasztowce As Integer = 0
        Dim dwumasztowce As Integer = 0
        Dim ileStatkow As Integer = 0
        For i As Integer = 1 To kolekcjaStatkow2.Count Step 1
            If kolekcjaStatkow2.Item(i).statekFocus = 0 Then
                ileStatkow += 1
                Dim gragrafik As Image = My.Resources.statek4_mini
                gragrafik.RotateFlip(RotateFlipType.Rotate90FlipX)
                grafikaPaska.DrawImage(gragrafik, bitmapaPaska.Width - gragrafik.Width - 5, CInt((bitmapaPaska.Height) / 2) - gragrafik.Height)
            ElseIf kolekcjaStatkow2.Item(i).statekFocus = 1 Then
                ileStatkow += 1
                Dim gragrafik As Image = My.Resources.statek3_mini
                gragrafik.RotateFlip(RotateFlipType.Rotate90FlipX)
                grafikaPaska.DrawImage(gragrafik, bitmapaPaska.Width - gragrafik.Width - 5 - trzymasztowce * (gragrafik.Width + 5), 2)
                trzymasztowce += 1
            ElseIf kolekcjaStatkow2.Item(i).statekFocus = 2 Then
                ileStatkow += 1
                Dim gragrafik As Image = My.Resources.Statek1_min
                gragrafik.RotateFlip(RotateFlipType.Rotate90FlipX)
                grafikaPaska.DrawImage(gragrafik, jednomasztowce * gragrafik.Width, 2 + gragrafik.Height)
                jednomasztowce += 1
            ElseIf kolekcjaStatkow2.Item(i).statekFocus = 3 Then
                ileStatkow += 1
                Dim gragrafik As Image = My.Resources.statek2_mini
                gragrafik.RotateFlip(RotateFlipType.Rotate90FlipX)
                grafikaPaska.DrawImage(gragrafik, dwumasztowce * gragrafik.Width, CInt((bitmapaPaska.Height) / 2))
                dwumasztowce += 1
            End If
        Next
        DoubleBufferPanel8.BackgroundImage = bitmapaPaska
        grafikaPaska.Dispose()

        If ileStatkow = 0 Then
            koniecgry = True
            ' Our strip is redrawn too, so both strips show the final state.
            generujstatkiGracza1()
            Timer6.Start()
            Dim bitmapa As Bitmap = New Bitmap(czystabitmapa2)
            Dim grafika As Graphics = Graphics.FromImage(bitmapa)
            Dim pedzelCzerwony As SolidBrush = New SolidBrush(Color.FromArgb(60, 255, 0, 0))
            For j As Integer = 0 To 9 Step 1
                For i As Integer = 0 To 9 Step 1


                    If listapudlo2.Contains(rects2(i, j)) = False And trafione2.Contains(rects2(i, j)) = False Then
                        grafika.FillRectangle(pedzelCzerwony, rects2(i, j))
                    End If

                    If trafione2.Contains(rects2(i, j)) Then
                        grafika.FillRectangle(pedzelCzerwony, rects2(i, j))
                    End If
                    If listapudlo2.Contains(rects2(i, j)) Then

                        grafika.FillRectangle(pedzelCzerwony, rects2(i, j))
                    End If
                Next
            Next

            DoubleBufferPanel6.BackgroundImage = bitmapa
            My.Computer.Audio.Play(My.Resources.Game_Start, AudioPlayMode.Background)
            grafika.Dispose()
        Else

        End If


    End Sub
    ''' <summary>
    ''' Direction flags for Timer2 and Timer3, set by the shot handlers to say whose turn markers
    ''' slide out and whose slide in.
    ''' </summary>
    Dim zwingracza1 As Boolean = False

    Dim zwingracza2 As Boolean = False
    ''' <summary>
    ''' Our turn. It locks our board, enables the enemy board, stamps the first player's icon on our
    ''' board image, and redraws the enemy board from czystabitmapa2 with white over untried cells
    ''' and red over hits.
    ''' </summary>
    Private Sub Gracz1Strzela()

        DoubleBufferPanel1.Enabled = False
        DoubleBufferPanel6.Enabled = True
        ' Copies the current background, so the icon lands on top of whatever overlay is already
        ' shown.
        Dim bitmapa As Bitmap = New Bitmap(DoubleBufferPanel1.BackgroundImage)
        Dim grafika As Graphics = Graphics.FromImage(bitmapa)
        Dim obrazekGracza As Image = My.Resources.gracz1
        grafika.DrawImage(obrazekGracza, 4, 4)
        DoubleBufferPanel1.BackgroundImage = bitmapa
        DoubleBufferPanel1.Enabled = False
        DoubleBufferPanel6.Enabled = True
        Dim bitmapa2 As Bitmap = New Bitmap(czystabitmapa2)
        Dim grafika2 As Graphics = Graphics.FromImage(bitmapa2)

        Dim pedzelBialy As SolidBrush = New SolidBrush(Color.FromArgb(60, 255, 255, 255))
        Dim pedzelCzerwony As SolidBrush = New SolidBrush(Color.FromArgb(60, 255, 0, 0))


        For j As Integer = 0 To 9 Step 1
            For i As Integer = 0 To 9 Step 1

                If listapudlo2.Contains(rects2(i, j)) = False And trafione2.Contains(rects2(i, j)) = False Then
                    grafika2.FillRectangle(pedzelBialy, rects2(i, j))
                End If
                If trafione2.Contains(rects2(i, j)) Then
                    grafika2.FillRectangle(pedzelCzerwony, rects2(i, j))
                End If

            Next
        Next
        DoubleBufferPanel6.BackgroundImage = bitmapa2
        grafika2.Dispose()
        grafika.Dispose()
        Refresh()
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' The opponent's turn, mirroring Gracz1Strzela. It locks the enemy board, stamps the second
    ''' player's icon on it, and rebuilds our board's overlay from bitglownaGry.
    ''' </summary>
    Private Sub Gracz2Strzela()
        DoubleBufferPanel6.Enabled = False
        DoubleBufferPanel1.Enabled = True
        Dim bitmapa As Bitmap = New Bitmap(DoubleBufferPanel6.BackgroundImage)
        Dim grafika As Graphics = Graphics.FromImage(bitmapa)
        Dim obrazekGracza As Image = My.Resources.gracz2
        grafika.DrawImage(obrazekGracza, 4, 4)

        DoubleBufferPanel6.BackgroundImage = bitmapa


        Dim bitmapa2 As Bitmap = New Bitmap(bitglownaGry)
        Dim grafika2 As Graphics = Graphics.FromImage(bitmapa2)

        Dim pedzelBialy As SolidBrush = New SolidBrush(Color.FromArgb(60, 255, 255, 255))
        Dim pedzelCzerwony As SolidBrush = New SolidBrush(Color.FromArgb(60, 255, 0, 0))


        For j As Integer = 0 To 9 Step 1
            For i As Integer = 0 To 9 Step 1


                ' Our unhit ship cells are left uncovered so their images show through the
                ' overlay.
                If listapudlo.Contains(rects(i, j)) = False And trafione.Contains(rects(i, j)) = False And isShipPart(i, j) = False Then
                    grafika2.FillRectangle(pedzelBialy, rects(i, j))
                End If

                If trafione.Contains(rects(i, j)) Then
                    grafika2.FillRectangle(pedzelCzerwony, rects(i, j))
                End If

            Next
        Next
        DoubleBufferPanel1.BackgroundImage = bitmapa2
        grafika2.Dispose()
        grafika.Dispose()
        Refresh()
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Both FormClosing handlers run when the form closes, and each of them shows menuForm.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        menuForm.Show()
    End Sub
    ''' <summary>
    ''' Sends the leave tag before stopping the listener, so the peer disables its chat and shows a
    ''' notice.
    ''' </summary>
    Private Sub GraSieciowa_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Stop()
        wyslijwiadomosc("@!!!!#")
        gStopListening = True
        StopListening()
        menuForm.Show()

    End Sub
    'Poddanie się: przeciwnik wygrywa, a gra kończy się po obu stronach
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Resignation. The peer shows its win banner on receipt; here the turn animation stops,
        ' koniecgry locks input and Timer7 slides in the defeat marker.
        wyslijwiadomosc("@$%#$%9899#")
        Timer2.Stop()
        koniecgry = True
        Timer7.Start()
    End Sub
    ''' <summary>
    ''' Ready button. The server sets gracz1Gotowy and sends 7555; the client sets gracz2Gotowy and
    ''' sends 7556. If the peer's flag has already arrived, the game starts here; otherwise it
    ''' starts in ReportDoneReceiving when the peer's signal comes in.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If serwerczynie = True Then
            gracz1Gotowy = True
            wyslijwiadomosc("7555#")
        Else
            gracz2Gotowy = True
            wyslijwiadomosc("7556#")
        End If

        Button3.Visible = False
        If gracz1Gotowy = True And gracz2Gotowy = True Then
            graZaczeta = True

            DoubleBufferPanel5.Visible = False
            Label1.Visible = False
            DoubleBufferPanel4.Visible = False
            Label2.Visible = False
            DoubleBufferPanel3.Visible = False
            Label3.Visible = False
            DoubleBufferPanel2.Visible = False
            Label4.Visible = False

            DoubleBufferPanel1.BackgroundImage = bitglowna
            Timer1.Start()


        End If

    End Sub
    Dim gracz As Boolean = True
    Dim blokada As Boolean = False
    ''' <summary>
    ''' Ready flags for the server side (1) and the client side (2), set locally by Button3 and
    ''' remotely by 7555 and 7556.
    ''' </summary>
    Dim gracz1Gotowy As Boolean = False
    Dim gracz2Gotowy As Boolean = False
    Dim granaczas As Boolean = False
    ''' <summary>
    ''' Intro animation. The boards move toward each other 10 pixels per tick until the enemy
    ''' board's left edge, less one pixel, reaches our board's right edge. Then a sound plays and
    ''' they move apart 5 pixels per tick, shaking up and down, until our board is back at X 13.
    ''' There both are snapped home, the strips are drawn, and the starting side's timer begins.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If zderzenie = False Then

            DoubleBufferPanel1.Location = New Point(DoubleBufferPanel1.Location.X + 10, DoubleBufferPanel1.Location.Y)
            DoubleBufferPanel6.Location = New Point(DoubleBufferPanel6.Location.X - 10, DoubleBufferPanel6.Location.Y)
            If DoubleBufferPanel6.Location.X - 1 <= DoubleBufferPanel1.Location.X + DoubleBufferPanel1.Width Then


                zderzenie = True
                My.Computer.Audio.Play(My.Resources.Bomb_SoundBible_com_891110113, AudioPlayMode.Background)


            End If

        Else

            If DoubleBufferPanel1.Location.X <= 13 Then
                Timer1.Stop()
                DoubleBufferPanel1.Location = New Point(13, 13)
                DoubleBufferPanel1.Enabled = False
                DoubleBufferPanel6.Location = New Point(666, 13)
                DoubleBufferPanel6.Enabled = False
                generujstatkiGracza1()
                generujstatkiGracza2()
                ' When ktozaczyna is True, Timer2 starts with zwingracza1 still False and ends in
                ' Gracz1Strzela. Otherwise Timer3 starts and ends in Gracz2Strzela.
                If ktozaczyna = True Then
                    Timer2.Start()
                Else
                    Timer3.Start()
                End If

                Exit Sub
            End If
            ' The 5-pixel step back is half the approach step, so the boards leave more slowly
            ' than they came together.
            DoubleBufferPanel1.Location = New Point(DoubleBufferPanel1.Location.X - 5, DoubleBufferPanel1.Location.Y)
            DoubleBufferPanel6.Location = New Point(DoubleBufferPanel6.Location.X + 5, DoubleBufferPanel6.Location.Y)

            If tikacz = True Then

                ' Up and down moves alternate, so the vertical offset returns to zero every two
                ' ticks; the final snap sets Y to 13 anyway.
                DoubleBufferPanel1.Location = New Point(DoubleBufferPanel1.Location.X, DoubleBufferPanel1.Location.Y + 3)
                DoubleBufferPanel6.Location = New Point(DoubleBufferPanel6.Location.X, DoubleBufferPanel6.Location.Y + 3)
                tikacz = False
            Else
                DoubleBufferPanel1.Location = New Point(DoubleBufferPanel1.Location.X, DoubleBufferPanel1.Location.Y - 3)
                DoubleBufferPanel6.Location = New Point(DoubleBufferPanel6.Location.X, DoubleBufferPanel6.Location.Y - 3)
                tikacz = True
            End If

        End If

    End Sub
    ''' <summary>
    ''' Hit-streak flags: set after the first hit of a turn so the streak animation runs only once,
    ''' and cleared on every miss.
    ''' </summary>
    Dim gracz1trafil As Boolean = False
    Dim gracz2trafil As Boolean = False
    ''' <summary>
    ''' Slides our turn markers 20 pixels per tick. When zwingracza1 is set they go left to X 139
    ''' and our board is then enabled; otherwise they go right to 311 and Gracz1Strzela hands us the
    ''' turn. For example, moving right from 139, the ninth tick reaches 319, passes 311, and both
    ''' boxes are snapped to 311.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Both boards are locked on every tick, so no click lands while a marker is moving.
        DoubleBufferPanel1.Enabled = False
        DoubleBufferPanel6.Enabled = False
        If zwingracza1 = True Then
            PictureBox1.Location = New Point(PictureBox1.Location.X - 20, PictureBox1.Location.Y)
            PictureBox2.Location = New Point(PictureBox2.Location.X - 20, PictureBox2.Location.Y)
            If PictureBox1.Location.X <= 139 Then
                Timer2.Stop()
                DoubleBufferPanel1.Enabled = True
                PictureBox1.Location = New Point(139, 18)
                PictureBox2.Location = New Point(139, 269)
            End If

        Else
            PictureBox1.Location = New Point(PictureBox1.Location.X + 20, PictureBox1.Location.Y)
            PictureBox2.Location = New Point(PictureBox2.Location.X + 20, PictureBox2.Location.Y)
            If PictureBox1.Location.X >= 311 Then
                Timer2.Stop()
                Gracz1Strzela()

                PictureBox1.Location = New Point(311, 18)
                PictureBox2.Location = New Point(311, 269)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Streak marker for our shots. On a streak, PictureBox3 slides right to 311 and then unlocks
    ''' the enemy board; otherwise it slides back left to 139 and unlocks our board.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        DoubleBufferPanel1.Enabled = False
        DoubleBufferPanel6.Enabled = False
        If gracz1trafil = True Then
            PictureBox3.Location = New Point(PictureBox3.Location.X + 20, PictureBox3.Location.Y)
            If PictureBox3.Location.X >= 311 Then
                Timer4.Stop()
                PictureBox3.Location = New Point(311, 380)

                DoubleBufferPanel6.Enabled = True
            End If

        Else
            PictureBox3.Location = New Point(PictureBox3.Location.X - 20, PictureBox3.Location.Y)
            If PictureBox3.Location.X <= 139 Then
                Timer4.Stop()
                DoubleBufferPanel1.Enabled = True
                PictureBox3.Location = New Point(139, 380)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Winner marker: PictureBox7 slides right 20 pixels per tick and stops at 311.
    ''' </summary>
    Private Sub Timer6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer6.Tick
        PictureBox7.Location = New Point(PictureBox7.Location.X + 20, PictureBox7.Location.Y)
        If PictureBox7.Location.X >= 311 Then
            Timer6.Stop()
            PictureBox7.Location = New Point(311, 158)
        End If
    End Sub


    ''' <summary>
    ''' Opponent's turn markers. With zwingracza2 set they slide right to 671; otherwise they slide
    ''' left to 499 and Gracz2Strzela runs. Unlike Timer2, this timer does not lock the boards on
    ''' each tick.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick

        If zwingracza2 = True Then
            PictureBox6.Location = New Point(PictureBox6.Location.X + 20, PictureBox6.Location.Y)
            PictureBox4.Location = New Point(PictureBox4.Location.X + 20, PictureBox4.Location.Y)
            If PictureBox6.Location.X >= 671 Then
                Timer3.Stop()
                PictureBox6.Location = New Point(671, 18)
                PictureBox4.Location = New Point(671, 269)
            End If

        Else
            PictureBox6.Location = New Point(PictureBox6.Location.X - 20, PictureBox6.Location.Y)
            PictureBox4.Location = New Point(PictureBox4.Location.X - 20, PictureBox4.Location.Y)
            If PictureBox6.Location.X <= 499 Then
                Timer3.Stop()
                Gracz2Strzela()
                PictureBox6.Location = New Point(499, 18)
                PictureBox4.Location = New Point(499, 269)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Streak marker for the opponent's shots. On a streak, PictureBox5 slides left to 499 and
    ''' unlocks our board; otherwise it slides back right to 671.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        If gracz2trafil = True Then
            PictureBox5.Location = New Point(PictureBox5.Location.X - 20, PictureBox5.Location.Y)
            If PictureBox5.Location.X <= 499 Then
                Timer5.Stop()
                DoubleBufferPanel1.Enabled = True
                PictureBox5.Location = New Point(499, 380)
            End If

        Else
            PictureBox5.Location = New Point(PictureBox5.Location.X + 20, PictureBox5.Location.Y)
            If PictureBox5.Location.X >= 671 Then
                Timer5.Stop()
                PictureBox5.Location = New Point(671, 380)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Defeat marker: PictureBox8 slides left 20 pixels per tick and stops at 499.
    ''' </summary>
    Private Sub Timer7_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer7.Tick
        PictureBox8.Location = New Point(PictureBox8.Location.X - 20, PictureBox8.Location.Y)
        If PictureBox8.Location.X <= 499 Then
            Timer7.Stop()
            PictureBox8.Location = New Point(499, 158)
        End If
    End Sub

    ''' <summary>
    ''' Redraws our strip on a click. The Count guard keeps an empty fleet during placement from
    ''' being counted as a lost game.
    ''' </summary>
    Private Sub DoubleBufferPanel7_MouseClick(sender As Object, e As MouseEventArgs) Handles DoubleBufferPanel7.MouseClick
        If kolekcjaStatkow.Count > 0 Then
            generujstatkiGracza1()
        End If
    End Sub
    ''' <summary>
    ''' Explosion boxes from hits on both boards. Timer8 gives every box the same frame on each
    ''' tick.
    ''' </summary>
    Dim listaPCB As List(Of PictureBox) = New List(Of PictureBox)
    ''' <summary>
    ''' Index of the current explosion frame, 0 to 16.
    ''' </summary>
    Dim licznikgifow As Integer = 0
    ''' <summary>
    ''' Moves every explosion box to the next of 17 frames on each tick. The checks run from 16 down
    ''' to 0 and each one raises the counter, so a value set by one check is never matched again in
    ''' the same tick; checking upward would run through every frame at once. At 16, frame 16 is set
    ''' and the counter goes to 0, which the last check then matches, so that tick ends on frame 0
    ''' with the counter at 1.
    ''' </summary>
    Private Sub Timer8_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer8.Tick
        ' With more than 20 boxes, Timer1 is also stopped on every tick; the frame stepping is the
        ' same in both branches.
        If listaPCB.Count > 20 Then
            Timer1.Stop()
            If licznikgifow = 16 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_16_delay_0_01s
                Next
                licznikgifow = 0
            End If
            If licznikgifow = 15 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_15_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 14 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_14_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 13 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_13_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 12 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_12_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 11 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_11_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 10 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_10_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 9 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_9_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 8 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_8_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 7 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_7_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 6 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_6_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 5 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_5_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 4 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_4_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 3 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_3_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 2 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_2_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 1 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_1_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 0 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_0_delay_0_01s
                Next
                licznikgifow += 1
            End If

        Else
            If licznikgifow = 16 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_16_delay_0_01s
                Next
                licznikgifow = 0
            End If

            If licznikgifow = 15 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_15_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 14 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_14_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 13 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_13_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 12 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_12_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 11 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_11_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 10 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_10_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 9 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_9_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 8 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_8_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 7 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_7_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 6 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_6_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 5 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_5_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 4 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_4_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 3 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_3_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 2 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_2_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 1 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_1_delay_0_01s
                Next
                licznikgifow += 1
            End If
            If licznikgifow = 0 Then
                For x As Integer = 0 To listaPCB.Count - 1
                    Me.listaPCB(x).Image = My.Resources.frame_0_delay_0_01s
                Next
                licznikgifow += 1
            End If
        End If
    End Sub

#End Region


End Class
