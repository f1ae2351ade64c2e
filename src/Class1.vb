''' <summary>
''' Places the computer's fleet at random on board 2 of the game against the computer, through
''' the members Form2 makes public for it on its default instance.
''' </summary>
Public Class Class1
    Dim ran As New Random

    ''' <summary>
    ''' Largest ship first: type 0 = four cells ×1, 1 = three ×2, 3 = two ×3, 2 = one ×4. Each
    ''' ship redraws its anchor (x, y) and orientation until sprawdezczymozna2 allows it (False).
    ''' Its cells run from the anchor down (orientation 0/2) or right (1/3), and its image is
    ''' rotated as the player's ships are.
    ''' </summary>
    Public Sub rozluzstatki()
        Dim dlugosci() As Integer = {4, 3, 1, 2}
        For Each typ As Integer In New Integer() {0, 1, 1, 3, 3, 3, 2, 2, 2, 2}
            Dim x, y, pozycja As Integer
            Do
                x = ran.Next(0, 10)
                y = ran.Next(0, 10)
                pozycja = ran.Next(0, 4)
            Loop While Form2.sprawdezczymozna2(x, y, typ, pozycja)
            Form2.blokujPanele2(x, y, typ, pozycja)

            Dim item As Form2.warship2
            item.statekFocus = typ
            item.rect = New List(Of Rectangle)
            For k As Integer = 0 To dlugosci(typ) - 1
                If pozycja = 1 Or pozycja = 3 Then
                    item.rect.Add(Form2.rects2(x, y + k))
                Else
                    item.rect.Add(Form2.rects2(x + k, y))
                End If
            Next
            Dim obrazki() As Image = {My.Resources.statek4_mini, My.Resources.statek3_mini, My.Resources.Statek1_min, My.Resources.statek2_mini}
            item.mojObrazek = obrazki(typ)
            If pozycja = 1 Then
                item.mojObrazek.RotateFlip(RotateFlipType.Rotate270FlipX)
            ElseIf pozycja = 2 Then
                item.mojObrazek.RotateFlip(RotateFlipType.Rotate180FlipX)
            ElseIf pozycja = 3 Then
                item.mojObrazek.RotateFlip(RotateFlipType.Rotate90FlipX)
            End If
            Form2.kolekcjaStatkow2.Add(item)
        Next
    End Sub
End Class
