Imports System.Reflection

''' <summary>
''' What the tests share: reaching a form's private members and handlers, and letting its
''' timers run. The forms are the program's default instances, as the menu opens them.
''' </summary>
Friend Module Pomocnik
    Private Const Flagi As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>A field, or a WithEvents control (a property over its field).</summary>
    Function Pole(obj As Object, nazwa As String) As Object
        Dim f = obj.GetType().GetField(nazwa, Flagi)
        If f Is Nothing Then Return obj.GetType().GetProperty(nazwa, Flagi).GetValue(obj)
        Return f.GetValue(obj)
    End Function

    Function Wywolaj(obj As Object, nazwa As String, ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(nazwa, Flagi).Invoke(obj, args)
    End Function

    Sub Klik(obj As Object, handler As String, przycisk As MouseButtons, x As Integer, y As Integer, Optional delta As Integer = 0)
        Wywolaj(obj, handler, obj, New MouseEventArgs(przycisk, 1, x, y, delta))
    End Sub

    ''' <summary>Runs the message loop until the condition holds or the time is up.</summary>
    Function Czekaj(warunek As Func(Of Boolean), sekundy As Integer) As Boolean
        Dim koniec = DateTime.Now.AddSeconds(sekundy)
        While Not warunek() AndAlso DateTime.Now < koniec
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Return warunek()
    End Function
    ''' <summary>
    ''' Runs a test's UI on a thread of its own, with its own default form instances (My.Forms is
    ''' per thread), and fails if it has not ended in time: a hanging game fails, not the run.
    ''' </summary>
    Sub NaWatku(akcja As Action, Optional sekundy As Integer = 120)
        Dim blad As Exception = Nothing
        Dim watek As New Threading.Thread(Sub()
                                              Try
                                                  akcja()
                                              Catch ex As Exception
                                                  blad = ex
                                              End Try
                                          End Sub)
        watek.IsBackground = True
        watek.SetApartmentState(Threading.ApartmentState.STA)
        watek.Start()
        Assert.True(watek.Join(sekundy * 1000), "the game did not end in " & sekundy & " s")
        If blad IsNot Nothing Then Throw New Exception(blad.Message, blad)
    End Sub

    ''' <summary>
    ''' Closes the open message boxes (forms that are not the program's own), as the user would,
    ''' and tells how many there were.
    ''' </summary>
    Function ZamknijKomunikaty() As Integer
        Dim komunikaty = Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Assembly IsNot GetType(Statki.menuForm).Assembly).ToList()
        For Each f In komunikaty
            f.Close()
        Next
        Return komunikaty.Count
    End Function

    ''' <summary>Fills the menu's network game fields and presses "Gra sieciowa".</summary>
    Sub GraSieciowaZMenu(menu As Statki.menuForm, ksywka As String, przeciwnik As String, adres As String, adresPrzeciwnika As String, port As String, zakladam As Boolean)
        menu.TextBox1.Text = ksywka
        menu.TextBox2.Text = przeciwnik
        menu.TextBox3.Text = adres
        menu.TextBox4.Text = adresPrzeciwnika
        menu.TextBox5.Text = port
        menu.CheckBox1.Checked = zakladam
        menu.Button3.PerformClick()
    End Sub

    ''' <summary>The centre of cell (wiersz, kolumna) on a board whose grid starts at margines.</summary>
    Function Srodek(wiersz As Integer, kolumna As Integer, margines As Integer) As Point
        Return New Point(margines + 46 * kolumna + 20, margines + 46 * wiersz + 20)
    End Function

    ''' <summary>
    ''' A fleet placed down the board (orientation 0) through the pickers and the board's own
    ''' handlers, on a board of any game: picker, row, column.
    ''' </summary>
    Friend ReadOnly Flota As (picker As String, w As Integer, k As Integer)() = {
        ("DoubleBufferPanel5_MouseClick", 0, 0),
        ("DoubleBufferPanel4_MouseClick", 0, 2), ("DoubleBufferPanel4_MouseClick", 0, 4),
        ("DoubleBufferPanel2_MouseClick", 0, 6), ("DoubleBufferPanel2_MouseClick", 0, 8), ("DoubleBufferPanel2_MouseClick", 5, 0),
        ("DoubleBufferPanel3_MouseClick", 4, 2), ("DoubleBufferPanel3_MouseClick", 9, 9), ("DoubleBufferPanel3_MouseClick", 9, 7), ("DoubleBufferPanel3_MouseClick", 9, 5)}

    ''' <summary>The cells of Flota, row and column.</summary>
    Friend ReadOnly KomorkiFloty As Point() = {
        New Point(0, 0), New Point(1, 0), New Point(2, 0), New Point(3, 0),
        New Point(0, 2), New Point(1, 2), New Point(2, 2), New Point(0, 4), New Point(1, 4), New Point(2, 4),
        New Point(0, 6), New Point(1, 6), New Point(0, 8), New Point(1, 8), New Point(5, 0), New Point(6, 0),
        New Point(4, 2), New Point(9, 9), New Point(9, 7), New Point(9, 5)}

    Sub UstawFlote(f As Form, Optional plansza As String = "DoubleBufferPanel1", Optional margines As Integer = 10)
        For Each s In Flota
            Wywolaj(f, s.picker, f, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Dim p = Srodek(s.w, s.k, margines)
            Klik(f, plansza & "_MouseMove", MouseButtons.None, p.X, p.Y)
            Klik(f, plansza & "_MouseClick", MouseButtons.Left, p.X, p.Y)
        Next
    End Sub
End Module
