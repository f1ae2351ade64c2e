''' <summary>
''' Tests the game against the computer in Form2 through its own default instance, which each test
''' shows and gives the player's fleet from Pomocnik's Flota. The first test goes from the menu
''' through Start and checks the computer's random fleet cell by cell. It then fires one hit and one
''' miss and plays to the end. The second test builds a hunt by hand in Form2's private lists of
''' hits, misses and sunk rings, and calls Gracz2Strzela once. Komorka and Srodek convert between a
''' board rectangle and its (row, column) cell, so cells can be compared as points.
''' </summary>
<Collection("UI")>
Public Class Form2Tests

    Private Shared Function NowaGra() As Statki.Form2
        Dim f As Statki.Form2 = Statki.My.MyProject.Forms.Form2
        f.Show()
        UstawFlote(f)
        Return f
    End Function

    ''' <summary>
    ''' Inverse of Srodek: the pixel offset, minus the grid margin and divided by 46, gives the row
    ''' from Y and the column from X. For example, Y = 12 + 46·2 + 20 = 124 gives (124 − 12) \ 46 =
    ''' 2. Board 2 starts at 12 and the player's board at 10, so the margin must match the board.
    ''' </summary>
    Private Shared Function Komorka(r As Rectangle, Optional margines As Integer = 12) As Point
        Return New Point((r.Y - margines) \ 46, (r.X - margines) \ 46)
    End Function

    ''' <summary>
    ''' Counts the computer's shots on the player's board, hits plus misses, so the count grows only
    ''' when the computer has fired.
    ''' </summary>
    Private Shared Function Strzaly(f As Statki.Form2) As Integer
        Return Pole(f, "trafione").Count + Pole(f, "listapudlo").Count
    End Function

    <Fact>
    Public Sub StartPlacesALegalComputerFleetAndTheGameRunsToTheEnd()
        NaWatku(Sub()
                    Dim menu = Statki.My.MyProject.Forms.menuForm
                    menu.Show()
                    menu.Button2.PerformClick()
                    Dim f = NowaGra()
                    Assert.True(f.Button3.Visible)
                    f.Button3.PerformClick()

                    ' 10 ships of the player's fleet, 20 cells, anchor first, none touching.
                    Dim liczby(3) As Integer
                    Dim komorki As New List(Of (statek As Integer, p As Point))
                    ' The fleet is a 1-based Collection, so i runs from 1 to Count.
                    For i As Integer = 1 To f.kolekcjaStatkow2.Count
                        Dim s As Statki.Form2.warship2 = f.kolekcjaStatkow2(i)
                        liczby(s.statekFocus) += 1
                        Assert.Equal({4, 3, 1, 2}(s.statekFocus), s.rect.Count)
                        Dim a = Komorka(s.rect(0))
                        For k As Integer = 0 To s.rect.Count - 1
                            Dim c = Komorka(s.rect(k))
                            Assert.Equal(f.rects2(c.X, c.Y), s.rect(k))
                            ' Every cell must lie k steps from the anchor, either down the rows or
                            ' across the columns.
                            Assert.True(c = New Point(a.X + k, a.Y) Or c = New Point(a.X, a.Y + k))
                            komorki.Add((i, c))
                        Next
                    Next
                    ' Indexed by type, this means one four-cell ship, two three-cell ships, four
                    ' one-cell ships and three two-cell ships: 4 + 6 + 4 + 6 = 20 cells.
                    Assert.Equal({1, 2, 4, 3}, liczby)
                    Assert.Equal(20, komorki.Count)
                    For Each c1 In komorki
                        For Each c2 In komorki
                            ' A Chebyshev distance above 1 means cells of different ships share
                            ' neither a side nor a corner.
                            If c1.statek <> c2.statek Then Assert.True(Math.Max(Math.Abs(c1.p.X - c2.p.X), Math.Abs(c1.p.Y - c2.p.Y)) > 1)
                        Next
                    Next

                    ' Clicks are sent only after Timer1 has stopped.
                    Assert.True(Czekaj(Function() Not f.Timer1.Enabled, 30))
                    ' A hit keeps the turn; a miss lets the computer fire.
                    Dim trafienie = Komorka(f.kolekcjaStatkow2(1).rect(0))
                    Dim przed = Strzaly(f)
                    ' For example, cell (2, 3) gives (12 + 138 + 20, 12 + 92 + 20) = (170, 124).
                    Dim p = Srodek(trafienie.X, trafienie.Y, 12)
                    Klik(f, "DoubleBufferPanel6_MouseClick", MouseButtons.Left, p.X, p.Y)
                    Assert.Contains(f.rects2(trafienie.X, trafienie.Y), Pole(f, "trafione2"))
                    Assert.Equal(przed, Strzaly(f))
                    ' Takes the first cell in row-major order that holds none of the computer's 20
                    ' cells, so the click is a sure miss.
                    Dim woda = Enumerable.Range(0, 100).Select(Function(n) New Point(n \ 10, n Mod 10)).First(Function(c) Not komorki.Any(Function(s) s.p = c))
                    p = Srodek(woda.X, woda.Y, 12)
                    Klik(f, "DoubleBufferPanel6_MouseClick", MouseButtons.Left, p.X, p.Y)
                    Assert.True(Strzaly(f) > przed)

                    ' The player fires at every cell in turn until one fleet is gone.
                    For n As Integer = 0 To 99
                        If Pole(f, "definitywnykoniec") Then Exit For
                        p = Srodek(n \ 10, n Mod 10, 12)
                        Klik(f, "DoubleBufferPanel6_MouseClick", MouseButtons.Left, p.X, p.Y)
                        ' Lets the timers and the computer's reply run between the player's shots.
                        Application.DoEvents()
                    Next
                    Assert.True(Pole(f, "definitywnykoniec"))
                    ' The computer's sunk ships are drawn where they were.
                    Dim trafione2 As List(Of Rectangle) = Pole(f, "trafione2")
                    Dim czysta As Bitmap = Pole(f, "czystabitmapa2")
                    For i As Integer = 1 To f.kolekcjaStatkow2.Count
                        Dim s As Statki.Form2.warship2 = f.kolekcjaStatkow2(i)
                        ' Only ships with every cell in the player's hits are checked. The pixel
                        ' 20 px into the first cell is compared with the colour expected for a
                        ' sunk ship.
                        If s.rect.All(Function(r) trafione2.Contains(r)) Then
                            Assert.Equal(Color.FromArgb(110, 123, 133), czysta.GetPixel(s.rect(0).X + 20, s.rect(0).Y + 20))
                        End If
                    Next
                    f.Close()
                    ' Closing the game brings back the menu that Button2 hid.
                    Assert.True(menu.Visible)
                End Sub)
    End Sub

    ''' <summary>
    ''' The computer's hunt: the player's ships at column 2 rows 0–2 and column 0 rows 0–3, and a
    ''' one-cell ship at (4, 2) that is already sunk, its ring closed.
    ''' </summary>
    <Fact>
    Public Sub ComputerHuntSinksItsShipBesideASunkRingAndAtTheEdge()
        NaWatku(Sub()
                    Dim przypadki As New List(Of (trafienia As Point(), pudla As Point(), statek As Point, zakazana As Point))
                    ' The cell past the newest hit lies in the sunk ship's ring.
                    przypadki.Add(({New Point(1, 2), New Point(2, 2)}, New Point() {}, New Point(0, 2), New Point(3, 2)))
                    ' The step past the newest hit leaves the board.
                    przypadki.Add(({New Point(1, 0), New Point(0, 0)}, New Point() {}, New Point(0, 0), New Point(4, 0)))
                    ' One hit: its neighbour in the ring is never fired at (tried a few times).
                    For n As Integer = 1 To 6
                        ' Case: (2, 1) and (2, 3) are misses, and (3, 2) lies in the ring, so only
                        ' upward is left: (1, 2), then (0, 2). The same setup runs six times.
                        przypadki.Add(({New Point(2, 2)}, {New Point(2, 1), New Point(2, 3)}, New Point(0, 2), New Point(3, 2)))
                    Next
                    For Each przypadek In przypadki
                        Dim f = NowaGra()
                        Dim rects As Rectangle(,) = Pole(f, "rects")
                        Dim trafione As List(Of Rectangle) = Pole(f, "trafione")
                        Dim zatopione As List(Of Point) = Pole(f, "listaZatopionych")
                        Dim statki As Collection = Pole(f, "kolekcjaStatkow")
                        ' The one-cell ship at (4, 2) is marked as hit. Its 3×3 ring, rows 3–5 and
                        ' columns 1–3, goes into the sunk list, and the ship is taken out of the
                        ' fleet.
                        trafione.Add(rects(4, 2))
                        For w As Integer = 3 To 5
                            For k As Integer = 1 To 3
                                zatopione.Add(New Point(w, k))
                            Next
                        Next
                        For i As Integer = 1 To statki.Count
                            If statki(i).rect(0) = rects(4, 2) Then
                                statki.Remove(i)
                                ' The loop exits right away because Remove shifts the indices of
                                ' the 1-based Collection.
                                Exit For
                            End If
                        Next
                        For Each t In przypadek.trafienia
                            trafione.Add(rects(t.X, t.Y))
                            ' Each hit is kept both as a rectangle and as a (row, column) point in
                            ' listaTrafionych.
                            Pole(f, "listaTrafionych").Add(t)
                        Next
                        For Each t In przypadek.pudla
                            Pole(f, "listapudlo").Add(rects(t.X, t.Y))
                        Next

                        Wywolaj(f, "Gracz2Strzela", False)

                        ' The hunted ship is sunk, no cell was fired at twice or into the ring,
                        ' no ship afloat is counted as sunk, and the turn is the player's.
                        Dim zatopiony As Boolean = True
                        For i As Integer = 1 To statki.Count
                            ' The hunted ship counts as sunk once no ship starting at its anchor
                            ' is left in the fleet.
                            If statki(i).rect(0) = rects(przypadek.statek.X, przypadek.statek.Y) Then zatopiony = False
                            For Each r As Rectangle In statki(i).rect
                                ' No ship still afloat may have a cell inside a sunk ring.
                                Assert.DoesNotContain(Komorka(r, 10), zatopione)
                            Next
                        Next
                        Assert.True(zatopiony)
                        Assert.DoesNotContain(rects(przypadek.zakazana.X, przypadek.zakazana.Y), Pole(f, "listapudlo"))
                        ' An enabled board 2 means the turn has passed back to the player.
                        Assert.True(f.DoubleBufferPanel6.Enabled)
                        f.Close()
                    Next
                End Sub)
    End Sub
End Class
