Imports System.Reflection

<Collection("UI")>
Public Class MenuTests

    <Fact>
    Public Sub MenuIsTheMainFormAndOpensBothGamesAndComesBack()
        Dim app As New Statki.My.MyApplication()
        GetType(Statki.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
        Dim menu As Statki.menuForm = GetType(Statki.My.MyApplication).GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app)
        Assert.Same(Statki.My.MyProject.Forms.menuForm, menu)
        menu.Show()

        For Each przycisk In {menu.Button1, menu.Button2}
            przycisk.PerformClick()
            Application.DoEvents()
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
End Class
