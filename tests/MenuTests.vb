Imports System.Reflection

''' <summary>
''' Tests menuForm, the application's start form. The first test builds it the way the application
''' framework does and opens both local games from it, checking that each game's boards are drawn
''' and that closing a game shows the menu again. The second test enters bad settings for the
''' network game, then an attempt to join a game that nobody has set up. It checks that the menu
''' stays visible every time and counts the message boxes shown.
''' </summary>
<Collection("UI")>
Public Class MenuTests

    <Fact>
    Public Sub MenuIsTheMainFormAndOpensBothGamesAndComesBack()
        Dim app As New Statki.My.MyApplication()
        ' OnCreateMainForm is protected, so reflection calls it to set MainForm as the running
        ' application would.
        GetType(Statki.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
        Dim menu As Statki.menuForm = GetType(Statki.My.MyApplication).GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app)
        ' The main form must be the same default instance that the tests and the games use.
        Assert.Same(Statki.My.MyProject.Forms.menuForm, menu)
        menu.Show()

        For Each przycisk In {menu.Button1, menu.Button2}
            przycisk.PerformClick()
            Application.DoEvents()
            ' Picks the game form matching the button just pressed.
            Dim gra As Form = If(przycisk Is menu.Button1, CType(Statki.My.MyProject.Forms.Form1, Form), Statki.My.MyProject.Forms.Form2)
            Assert.True(gra.Visible)
            Assert.False(menu.Visible)
            Assert.NotNull(Pole(gra, "DoubleBufferPanel1").BackgroundImage)
            Assert.NotNull(Pole(gra, "DoubleBufferPanel6").BackgroundImage)
            gra.Close()
            Application.DoEvents()
            Assert.True(menu.Visible)
        Next
        menu.Close()
    End Sub

    <Fact>
    Public Sub NetworkGameNeedsANicknameAddressesAndAPort()
        NaWatku(Sub()
                    Dim menu = Statki.My.MyProject.Forms.menuForm
                    menu.Show()
                    ' Each refusal is a message box, closed here as the user would.
                    Dim komunikaty As Integer = 0
                    ' MessageBox.Show blocks inside PerformClick. This timer keeps ticking in the
                    ' box's own message loop, closing the boxes and counting them.
                    Dim zamykacz As New Timer With {.Interval = 100}
                    AddHandler zamykacz.Tick, Sub() komunikaty += ZamknijKomunikaty()
                    zamykacz.Start()
                    ' Each set fails at a different check in Button3_Click: an empty nickname, an
                    ' address that does not parse, and a port that is not a number.
                    For Each dane In {({"", "Olek", "127.0.0.1", "127.0.0.2", "47815"}),
                                      ({"Ala", "Olek", "127.0.0.x", "127.0.0.2", "47815"}),
                                      ({"Ala", "Olek", "127.0.0.1", "127.0.0.2", "port"})}
                        GraSieciowaZMenu(menu, dane(0), dane(1), dane(2), dane(3), dane(4), False)
                        Assert.True(menu.Visible)
                    Next
                    ' Joining a game that nobody has set up: the player gives up at the message
                    ' and is back at the menu.
                    GraSieciowaZMenu(menu, "Olek", "Ala", "127.0.0.2", "127.0.0.1", "47816", False)
                    Assert.True(menu.Visible)
                    Assert.False(Application.OpenForms.OfType(Of Statki.GraSieciowa)().Any(Function(g) g.Visible))
                    zamykacz.Stop()
                    ' Four boxes: the three refusals and one from the failed join.
                    Assert.Equal(4, komunikaty)
                    menu.Close()
                End Sub)
    End Sub
End Class
