Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The network game over loopback: the real GraSieciowa, opened from the menu by the joining
''' player Olek on 127.0.0.2, against the host Ala on 127.0.0.1, played from the test with plain
''' sockets (two games in one process would need two UI threads, which Mono's forms do not bear).
''' </summary>
<Collection("UI")>
Public Class NetworkTests

    Private Const Port As Integer = 47813

    ''' <summary>
    ''' The host's side of the protocol: it echoes every message, as GraSieciowa's listener does,
    ''' and keeps what it was sent.
    ''' </summary>
    Private Class Host
        Private ReadOnly nasluch As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Private ReadOnly odebrane As New List(Of String)

        Sub New()
            nasluch.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
            nasluch.Bind(New IPEndPoint(IPAddress.Parse("127.0.0.1"), Port))
            nasluch.Listen(100)
            Dim watek As New Thread(Sub()
                                        While True
                                            Dim s As Socket
                                            Try
                                                s = nasluch.Accept()
                                            Catch ex As Exception
                                                Exit While ' The listener is closed.
                                            End Try
                                            Try
                                                s.ReceiveTimeout = 2000
                                                Dim bufor(1023) As Byte
                                                Dim n = s.Receive(bufor)
                                                If n > 0 Then
                                                    SyncLock odebrane
                                                        odebrane.Add(Text.Encoding.Default.GetString(bufor, 0, n))
                                                    End SyncLock
                                                    s.Send(bufor, n, SocketFlags.None)
                                                End If
                                            Catch ex As SocketException
                                                ' The sender did not wait for the echo.
                                            End Try
                                            s.Close()
                                        End While
                                    End Sub)
            watek.IsBackground = True
            watek.Start()
        End Sub

        ''' <summary>How many of the messages received so far start with poczatek.</summary>
        Function Ile(poczatek As String) As Integer
            SyncLock odebrane
                Return odebrane.Where(Function(m) m.StartsWith(poczatek)).Count()
            End SyncLock
        End Function

        Function Ostatnia() As String
            SyncLock odebrane
                Return odebrane.LastOrDefault()
            End SyncLock
        End Function

        ''' <summary>
        ''' Sends a message to Olek, running his form while it goes; the caller then waits for
        ''' what it does there.
        ''' </summary>
        Sub Wyslij(wiadomosc As String)
            Dim wyslanie = Tasks.Task.Run(Sub()
                                              Using s As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                                                  s.Connect(IPAddress.Parse("127.0.0.2"), Port)
                                                  s.Send(Text.Encoding.Default.GetBytes(wiadomosc))
                                                  s.ReceiveTimeout = 2000
                                                  Try
                                                      s.Receive(New Byte(1023) {})
                                                  Catch ex As SocketException
                                                  End Try
                                              End Using
                                          End Sub)
            Assert.True(Czekaj(Function() wyslanie.IsCompleted, 10), wiadomosc)
            wyslanie.Wait()
        End Sub

        Sub Zamknij()
            nasluch.Close()
        End Sub
    End Class

    ''' <summary>Olek opens the game from the menu, places his fleet and both are ready.</summary>
    Private Shared Function Gra(menu As Statki.menuForm, ala As Host) As Statki.GraSieciowa
        Dim pukania = ala.Ile("9991#")
        GraSieciowaZMenu(menu, "Olek", "Ala", "127.0.0.2", "127.0.0.1", Port.ToString(), False)
        Dim f As Statki.GraSieciowa = Statki.My.MyProject.Forms.GraSieciowa
        Assert.True(f.Visible And Not menu.Visible)
        Assert.Equal(pukania + 1, ala.Ile("9991#"))
        ' A click on the own fleet strip before any ship is placed loses nothing.
        Klik(f, "DoubleBufferPanel7_MouseClick", MouseButtons.Left, 5, 5)
        Assert.False(Pole(f, "koniecgry"))
        UstawFlote(f)
        Dim gotowi = ala.Ile("7556#")
        f.Button3.PerformClick()
        Assert.True(Czekaj(Function() ala.Ile("7556#") > gotowi, 10))
        ala.Wyslij("7555#")
        Assert.True(Czekaj(Function() Pole(f, "graZaczeta"), 10))
        Assert.True(Czekaj(Function() Not f.Timer1.Enabled, 30))
        Return f
    End Function

    <Fact>
    Public Sub TwoPlayersChatPlayToTheEndSurrenderAndLeave()
        NaWatku(Sub()
                    Dim ala As New Host()
                    Dim menu = Statki.My.MyProject.Forms.menuForm
                    menu.Show()
                    ' Message boxes are closed as the player would, and counted.
                    Dim komunikaty As Integer = 0
                    Dim zamykacz As New Windows.Forms.Timer With {.Interval = 100}
                    AddHandler zamykacz.Tick, Sub() komunikaty += ZamknijKomunikaty()
                    zamykacz.Start()

                    ' Game 1: chat both ways, then Olek sinks Ala's fleet, ship by ship.
                    Dim f = Gra(menu, ala)
                    ala.Wyslij("Ala: cześć")
                    Assert.True(Czekaj(Function() f.TextBox2.Text.Contains("Ala: cześć"), 10))
                    f.TextBox3.Text = "hej"
                    f.Button2.PerformClick()
                    Assert.True(Czekaj(Function() ala.Ile("Olek: hej") = 1, 10))
                    If Not Pole(f, "ktozaczyna") Then
                        ala.Wyslij("7552#9|8")
                        Assert.True(Czekaj(Function() ala.Ile("7550#") = 1, 10))
                    End If
                    Dim typy() As Integer = {0, 1, 1, 3, 3, 3, 2, 2, 2, 2}
                    For i As Integer = 0 To 9
                        Assert.True(Czekaj(Function() f.DoubleBufferPanel6.Enabled, 10))
                        Dim p = Srodek(0, i, 12)
                        Klik(f, "DoubleBufferPanel6_MouseClick", MouseButtons.Left, p.X, p.Y)
                        Assert.True(Czekaj(Function() ala.Ile("7552#0|" & i) = 1, 10))
                        ala.Wyslij("7551#True|0|" & typy(i) & "|" & (p.X - 20) & "|" & (p.Y - 20))
                        Assert.True(Czekaj(Function() f.kolekcjaStatkow2.Count = 9 - i, 10))
                        Assert.Equal(i = 9, CBool(Pole(f, "koniecgry")))
                    Next
                    ' No shot after the end, though the board takes the click.
                    Assert.True(Czekaj(Function() f.DoubleBufferPanel6.Enabled, 10))
                    Dim strzal = Srodek(5, 5, 12)
                    Klik(f, "DoubleBufferPanel6_MouseClick", MouseButtons.Left, strzal.X, strzal.Y)
                    Czekaj(Function() False, 1)
                    Assert.Equal(10, ala.Ile("7552#"))
                    ' Closing the window tells Ala, ends Olek's listener on 127.0.0.2 and brings
                    ' the menu back.
                    f.Close()
                    Assert.True(Czekaj(Function() ala.Ile("@!!!!#") = 1, 10))
                    Assert.True(Czekaj(Function() Not Pole(f, "gListening"), 10))
                    Assert.True(menu.Visible)

                    ' Game 2: Ala sinks Olek's whole fleet; the last ship ends his game.
                    f = Gra(menu, ala)
                    For Each c In KomorkiFloty
                        Assert.False(Pole(f, "koniecgry"))
                        Dim odpowiedzi = ala.Ile("7551#")
                        ala.Wyslij("7552#" & c.X & "|" & c.Y)
                        Assert.True(Czekaj(Function() ala.Ile("7551#") > odpowiedzi, 10))
                    Next
                    Assert.StartsWith("7551#True", ala.Ostatnia())
                    Assert.True(Pole(f, "koniecgry"))
                    f.Close()

                    ' Game 3: Ala surrenders, and Olek wins and sees it; Olek's surrender reaches
                    ' Ala; Ala leaves, and Olek is told.
                    f = Gra(menu, ala)
                    ala.Wyslij("@$%#$%9899#")
                    Assert.True(Czekaj(Function() Pole(f, "koniecgry"), 10))
                    Assert.True(f.Label2.Visible)
                    Assert.Equal("Gracz Ala poddał grę. Zwyciężyłeś!", f.Label2.Text)
                    f.Button1.PerformClick()
                    Assert.True(Czekaj(Function() ala.Ile("@$%#$%9899#") = 1, 10))
                    ala.Wyslij("@!!!!#")
                    Assert.True(Czekaj(Function() komunikaty = 1 And Not f.Button2.Enabled, 10))
                    zamykacz.Stop()
                    f.Close()
                    Assert.True(menu.Visible)
                    ala.Zamknij()
                End Sub)
    End Sub
End Class
