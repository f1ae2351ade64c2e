Imports System.Threading

''' <summary>
''' The network game between two players over loopback, each opened from its own menu. Each
''' player runs on a thread of its own with a message loop, as two programs would: both sides'
''' listener threads Invoke their own form.
''' </summary>
<Collection("UI")>
Public Class NetworkTests

    Private Const Port As Integer = 47813

    Private Class Gracz
        Public Menu As Statki.menuForm
        Public Gra As Statki.GraSieciowa

        Sub New()
            Dim gotowe As New ManualResetEvent(False)
            Dim watek As New Thread(Sub()
                                        Menu = Statki.My.MyProject.Forms.menuForm
                                        Menu.Show()
                                        gotowe.Set()
                                        Application.Run()
                                    End Sub)
            watek.IsBackground = True
            watek.SetApartmentState(ApartmentState.STA)
            watek.Start()
            gotowe.WaitOne()
        End Sub

        Function Rob(Of T)(f As Func(Of T)) As T
            Return Menu.Invoke(f)
        End Function

        Sub Rob(a As Action)
            Menu.Invoke(a)
        End Sub

        Function Pole(nazwa As String) As Object
            Return Rob(Function() Pomocnik.Pole(Gra, nazwa))
        End Function

        Sub Otworz(ksywka As String, przeciwnik As String, adres As String, adresPrzeciwnika As String, zakladam As Boolean)
            Rob(Sub()
                    Menu.TextBox1.Text = ksywka
                    Menu.TextBox2.Text = przeciwnik
                    Menu.TextBox3.Text = adres
                    Menu.TextBox4.Text = adresPrzeciwnika
                    Menu.TextBox5.Text = Port.ToString()
                    Menu.CheckBox1.Checked = zakladam
                    Menu.Button3.PerformClick()
                    Gra = Statki.My.MyProject.Forms.GraSieciowa
                End Sub)
            Assert.True(Rob(Function() Gra.Visible And Not Menu.Visible))
        End Sub

        Sub Strzel(w As Integer, k As Integer)
            Dim p = Srodek(w, k, 12)
            Rob(Sub() Klik(Gra, "DoubleBufferPanel6_MouseClick", MouseButtons.Left, p.X, p.Y))
        End Sub

        Sub Zakoncz()
            Rob(Sub() Application.ExitThread())
        End Sub
    End Class

    Private Shared Function Para() As (a As Gracz, b As Gracz)
        Dim a As New Gracz(), b As New Gracz()
        a.Otworz("Ala", "Olek", "127.0.0.1", "127.0.0.2", True)
        b.Otworz("Olek", "Ala", "127.0.0.2", "127.0.0.1", False)
        Return (a, b)
    End Function

    <Fact>
    Public Sub TwoPlayersChatPlayToAWinAndLeave()
        NaWatku(Sub()
            Dim gracze = Para()
            Dim a = gracze.a, b = gracze.b
            ' Chat.
            b.Rob(Sub()
                      b.Gra.TextBox3.Text = "cześć"
                      b.Gra.Button2.PerformClick()
                  End Sub)
            Assert.True(Czekaj(Function() a.Rob(Function() a.Gra.TextBox2.Text.Contains("Olek: cześć")), 10, False))

            ' Both place their fleets and are ready.
            For Each g In {a, b}
                g.Rob(Sub()
                          UstawFlote(g.Gra)
                          g.Gra.Button3.PerformClick()
                      End Sub)
            Next
            Assert.True(Czekaj(Function() a.Pole("graZaczeta") And b.Pole("graZaczeta"), 10, False))
            Dim strzelec = If(a.Pole("ktozaczyna"), a, b), cel = If(strzelec Is a, b, a)
            Assert.True(Czekaj(Function() strzelec.Rob(Function() strzelec.Gra.DoubleBufferPanel6.Enabled), 30, False))

            ' Every shot at the fleet hits; the first ship sunk is reported; the last one ends the
            ' game for both.
            For Each c In KomorkiFloty
                Dim trafien As Integer = strzelec.Pole("trafione2").Count
                strzelec.Strzel(c.X, c.Y)
                Assert.True(Czekaj(Function() strzelec.Pole("trafione2").Count = trafien + 1, 10, False))
                If c = New Point(3, 0) Then Assert.Equal(9, strzelec.Pole("kolekcjaStatkow2").Count)
            Next
            Assert.True(Czekaj(Function() strzelec.Pole("koniecgryAAA") And cel.Pole("koniecgryAAA"), 10, False))
            ' No shot after the end.
            strzelec.Strzel(5, 5)
            Thread.Sleep(1500)
            Assert.Equal(0, CInt(strzelec.Pole("listapudlo2").Count))
            Dim rects As Rectangle(,) = cel.Pole("rects")
            Assert.DoesNotContain(rects(5, 5), cel.Pole("listapudlo"))

            ' Closing one window tells the other, and each gets its menu back.
            a.Rob(Sub() a.Gra.Close())
            Assert.True(a.Rob(Function() a.Menu.Visible))
            Assert.True(Czekaj(Function() Not b.Rob(Function() b.Gra.Button2.Enabled), 10, False))
            b.Rob(Sub()
                      ZamknijKomunikaty()
                      b.Gra.Close()
                  End Sub)
            Assert.True(b.Rob(Function() b.Menu.Visible))

            ' Surrender, in a new game from the same menus: it ends the game for both.
            a.Otworz("Ala", "Olek", "127.0.0.1", "127.0.0.2", True)
            b.Otworz("Olek", "Ala", "127.0.0.2", "127.0.0.1", False)
            b.Rob(Sub() b.Gra.Button1.PerformClick())
            Assert.True(Czekaj(Function() a.Pole("koniecgryAAA"), 10, False))
            Assert.True(b.Pole("koniecgryAAA"))
            Assert.True(a.Rob(Function() a.Gra.Label2.Visible And a.Gra.Label2.Text = "Gracz Olek poddał grę. Zwyciężyłeś!"))
            ' The player on 127.0.0.2 leaves first this time: its listener ends as it should.
            b.Rob(Sub() b.Gra.Close())
            Assert.True(Czekaj(Function() Not b.Pole("gListening"), 10, False))
            Assert.True(Czekaj(Function() Not a.Rob(Function() a.Gra.Button2.Enabled), 10, False))
            a.Rob(Sub()
                      ZamknijKomunikaty()
                      a.Gra.Close()
                  End Sub)
            Assert.True(a.Rob(Function() a.Menu.Visible) And b.Rob(Function() b.Menu.Visible))
            a.Zakoncz()
            b.Zakoncz()
        End Sub)
    End Sub
End Class
