''' <summary>
''' Placement through each board's own handlers: a left click places only what the last preview
''' (mouse move or wheel) allowed, at the cell under the mouse.
''' </summary>
<Collection("UI")>
Public Class PlacementTests

    ''' <summary>Turns the wheel with the mouse at p on the board, as Mono delivers it.</summary>
    Private Shared Sub Kolko(f As Form, plansza As Control, p As Point, delta As Integer)
        Cursor.Position = plansza.PointToScreen(p)
        Klik(f, f.Name & "_MouseWheel", MouseButtons.None, p.X, p.Y, delta)
    End Sub

    ''' <summary>
    ''' A four-cell ship with the mouse just inside a cell's left or upper edge, next to the
    ''' board's right or bottom edge: turning it there over the edge must refuse the click, and
    ''' turning it back must allow it.
    ''' </summary>
    Private Shared Sub ObrotPrzyKrawedzi(f As Form, plansza As String, margines As Integer, flota As String)
        Dim panel As Control = Pole(f, plansza)
        Dim statki As Func(Of Integer) = Function() Pole(f, flota).Count
        Dim przesun = plansza & "_MouseMove", kliknij = plansza & "_MouseClick"
        Wywolaj(f, "DoubleBufferPanel5_MouseClick", f, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        ' Cell (0, 7): down is allowed, right runs off the board.
        Dim p As New Point(margines + 46 * 7 + 2, margines + 20)
        Klik(f, przesun, MouseButtons.None, p.X, p.Y)
        Kolko(f, panel, p, 120)
        Klik(f, kliknij, MouseButtons.Left, p.X, p.Y)
        Assert.Equal(0, statki())
        ' Cell (7, 0): right is allowed, down runs off the board.
        p = New Point(margines + 20, margines + 46 * 7 + 2)
        Klik(f, przesun, MouseButtons.None, p.X, p.Y)
        Kolko(f, panel, p, 120)
        Klik(f, kliknij, MouseButtons.Left, p.X, p.Y)
        Assert.Equal(0, statki())
        Kolko(f, panel, p, -120)
        Klik(f, kliknij, MouseButtons.Left, p.X, p.Y)
        Assert.Equal(1, statki())
    End Sub

    <Fact>
    Public Sub Form1Board1WheelAtTheEdges()
        NaWatku(Sub()
                    Dim f As Statki.Form1 = Statki.My.MyProject.Forms.Form1
                    f.Show()
                    ObrotPrzyKrawedzi(f, "DoubleBufferPanel1", 10, "kolekcjaStatkow")
                    f.Close()
                End Sub)
    End Sub

    <Fact>
    Public Sub Form1Board2WheelAtTheEdgesAndClickOnACellsUpperBorder()
        NaWatku(Sub()
                    Dim f As Statki.Form1 = Statki.My.MyProject.Forms.Form1
                    f.Show()
                    Wywolaj(f, "Button1_Click", f, EventArgs.Empty)
                    ' A two-cell ship on the upper border line of row 9, after a preview that
                    ' allowed another cell.
                    Wywolaj(f, "DoubleBufferPanel2_MouseClick", f, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                    Dim p = Srodek(0, 0, 12)
                    Klik(f, "DoubleBufferPanel6_MouseMove", MouseButtons.None, p.X, p.Y)
                    p = New Point(12 + 46 * 3 + 20, 12 + 46 * 9 - 2)
                    Klik(f, "DoubleBufferPanel6_MouseMove", MouseButtons.None, p.X, p.Y)
                    Klik(f, "DoubleBufferPanel6_MouseClick", MouseButtons.Left, p.X, p.Y)
                    Assert.Equal(0, Pole(f, "kolekcjaStatkow2").Count)
                    ObrotPrzyKrawedzi(f, "DoubleBufferPanel6", 12, "kolekcjaStatkow2")
                    f.Close()
                End Sub)
    End Sub

    ''' <summary>
    ''' Both players place their fleets; player 2's board takes no click, which would be a shot,
    ''' until the ready button and the intro have started the game.
    ''' </summary>
    <Fact>
    Public Sub Form1BothFleetsThenTheGameStarts()
        NaWatku(Sub()
                    Dim f As Statki.Form1 = Statki.My.MyProject.Forms.Form1
                    f.Show()
                    UstawFlote(f)
                    f.Button1.PerformClick()
                    UstawFlote(f, "DoubleBufferPanel6", 12)
                    Assert.True(f.Button2.Visible)
                    Assert.False(f.DoubleBufferPanel6.Enabled)
                    f.Button2.PerformClick()
                    f.Button3.PerformClick()
                    Assert.True(Czekaj(Function() Not f.Timer1.Enabled, 30))
                    Assert.True(f.DoubleBufferPanel1.Enabled Xor f.DoubleBufferPanel6.Enabled)
                    f.Close()
                End Sub)
    End Sub

    <Fact>
    Public Sub Form2WheelAtTheEdges()
        NaWatku(Sub()
                    Dim f As Statki.Form2 = Statki.My.MyProject.Forms.Form2
                    f.Show()
                    ObrotPrzyKrawedzi(f, "DoubleBufferPanel1", 10, "kolekcjaStatkow")
                    f.Close()
                End Sub)
    End Sub

    <Fact>
    Public Sub GraSieciowaWheelAtTheEdges()
        NaWatku(Sub()
                    Dim menu = Statki.My.MyProject.Forms.menuForm
                    menu.Show()
                    GraSieciowaZMenu(menu, "Ala", "Olek", "127.0.0.1", "127.0.0.2", "47814", True)
                    Dim f As Statki.GraSieciowa = Statki.My.MyProject.Forms.GraSieciowa
                    ObrotPrzyKrawedzi(f, "DoubleBufferPanel1", 10, "kolekcjaStatkow")
                    f.Close()
                End Sub)
    End Sub
End Class
