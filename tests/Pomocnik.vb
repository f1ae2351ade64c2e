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

    Sub UstawPole(obj As Object, nazwa As String, wartosc As Object)
        obj.GetType().GetField(nazwa, Flagi).SetValue(obj, wartosc)
    End Sub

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
End Module
