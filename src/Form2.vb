' Runs a two-board ship battle in one form. The left board (DoubleBufferPanel1) is where the
' player places ships by mouse and where a computer routine later fires, and the right board
' (DoubleBufferPanel6) is where the player fires at the ships in kolekcjaStatkow2. During
' placement, mouse move, wheel and right click redraw a tinted preview and set allowleftclick
' through sprawdezczymozna, and a left click then records a warship and marks its cells with
' blokujPanele. Once ten ships exist, Button3 sets graZaczeta, Timer1 plays an opening animation
' and a random draw picks who shoots first. Turns then alternate between
' DoubleBufferPanel6_MouseClick and Gracz2Strzela, which share the hit and miss lists, redraw each
' board from a clean bitmap, refresh the fleet strips and stop play through definitywnykoniec; the
' remaining timers slide picture boxes and cycle hit-marker frames.
Imports System.Drawing.Drawing2D

Public Class Form2
    ''' <summary>
    ''' In VB each name in this declaration gets its own New Bitmap, so these are three separate
    ''' 478-by-478 images. bitglowna holds background, cell squares and placed ships and is the base
    ''' that every preview copies. czystabitmapa holds the background plus placed ships without
    ''' squares and is the base for redraws after the computer fires. bitglownaGry only ever
    ''' receives the background and the squares.
    ''' </summary>
    Private bitglowna, bitglownaGry, czystabitmapa As New Bitmap(478, 478)
    ''' <summary>
    ''' Type of ship being placed: 0 takes four cells, 1 takes three, 2 takes one and 3 takes two.
    ''' Right click cycles it and the four selector panels set it directly; sprawdezczymozna and
    ''' blokujPanele both read it, so it must not change between a check and the placement that
    ''' follows.
    ''' </summary>
    Private statekFocus As Integer = 0
    ''' <summary>
    ''' Cells of the left board that the computer has fired at: listapudlo holds misses and trafione
    ''' holds hits. Entries are Rectangle values taken from rects, so membership is tested by value
    ''' with Contains.
    ''' </summary>
    Dim listapudlo As New List(Of Rectangle), trafione As New List(Of Rectangle)
    ''' <summary>
    ''' Ships placed on the left board, stored as warship values. It is a one-based VB Collection
    ''' whose items come back as Object, so members such as statekFocus and rect are reached by late
    ''' binding. Gracz2Strzela removes a ship from it once the ship is sunk.
    ''' </summary>
    Private kolekcjaStatkow As Collection
    ''' <summary>
    ''' Screen rectangles of the left board, indexed (0..9, 0..9). The first index picks the row and
    ''' the second the column: rects(x, y) sits at left 10 + y*46 and top 10 + x*46, so rects(2, 3)
    ''' starts at (148, 102).
    ''' </summary>
    Dim rects(,) As Rectangle
    ''' <summary>
    ''' rectsgranicy marks ship cells and their 8-neighbour ring, where no new ship may go.
    ''' isShipPart marks ship cells only.
    ''' </summary>
    Dim rectsgranicy(,) As Boolean
    Dim isShipPart(,) As Boolean
    ''' <summary>
    ''' Shared random source for the background choice, the first shooter and every computer shot.
    ''' </summary>
    Dim ran As New Random
    ''' <summary>
    ''' Orientation 0 to 3, cycled by the mouse wheel. Values 0 and 2 lay a ship along the first
    ''' index, downward on screen, and 1 and 3 along the second index, to the right; each value also
    ''' selects a different RotateFlip of the ship image.
    ''' </summary>
    Dim pozycjaStatku As Integer = 0
    Dim jestemwedycji As Boolean = False
    ''' <summary>
    ''' Image of the current ship type. Every preview and placement copies it into a new Bitmap
    ''' before tinting or rotating, so this reference itself is never altered; the selector panels
    ''' and the right click replace it together with statekFocus.
    ''' </summary>
    Private wybranyStatek As Image = My.Resources.statek4_mini
    ''' <summary>
    ''' Verdict of the most recent preview: True when sprawdezczymozna found the cell under the
    ''' cursor free for the current type and orientation, False when it was blocked.
    ''' </summary>
    Dim allowleftclick As Boolean = True
    ''' <summary>
    ''' False during placement. Button3 sets it to True, which turns off every placement handler on
    ''' the left board and turns on shooting at the right board.
    ''' </summary>
    Dim graZaczeta As Boolean = False

    ''' <summary>
    ''' Right-board counterparts of the left bitmaps. bitglowna2 holds background and squares and is
    ''' not drawn on again after initRectangles2, while czystabitmapa2 holds the background plus
    ''' every ship sunk so far and is the base for each redraw of the right board.
    ''' </summary>
    Private bitglowna2, bitglownaGry2, czystabitmapa2 As New Bitmap(478, 478)
    ''' <summary>
    ''' Cells of the right board that the player has fired at, split into misses and hits, compared
    ''' by Rectangle value.
    ''' </summary>
    Dim listapudlo2 As New List(Of Rectangle), trafione2 As New List(Of Rectangle)
    ''' <summary>
    ''' Ships of the right board. In this file it is only created empty by initRectangles2 and then
    ''' read during shooting, fleet counting and sprawdezczymozna2; its items are reached by late
    ''' binding, so they must expose rect, statekFocus and mojObrazek.
    ''' </summary>
    Public kolekcjaStatkow2 As Collection
    ''' <summary>
    ''' Orientation for the right board, stepped by the wheel in step with pozycjaStatku but not
    ''' reset by the selector panels.
    ''' </summary>
    Dim pozycjaStatku2 As Integer = 0
    Dim jestemwedycji2 As Boolean = False
    Private wybranyStatek2 As Image = My.Resources.statek4_mini
    Dim allowleftclick2 As Boolean = True
    ''' <summary>
    ''' Right-board cells: the same row and column layout as rects but offset 12 and 40 pixels
    ''' square, so rects2(x, y) sits at left 12 + y*46 and top 12 + x*46.
    ''' </summary>
    Public rects2(,) As Rectangle
    ''' <summary>
    ''' Right-board ring and ship-cell flags, filled through blokujPanele2 and checked through
    ''' sprawdezczymozna2, both of which take the type and orientation as arguments.
    ''' </summary>
    Public rectsgranicy2(,) As Boolean
    Public isShipPart2(,) As Boolean
    ''' <summary>
    ''' Grid points (first index, second index) of hits on the ship the computer is currently
    ''' chasing, in the order they were hit. Gracz2Strzela aims from its ends and clears it when
    ''' that ship sinks.
    ''' </summary>
    Dim listaTrafionych As New List(Of Point)
    ''' <summary>
    ''' Points the computer must never aim at: the cells of each sunk ship plus their eight
    ''' neighbours. Off-board points can appear here; they only ever serve as Contains targets.
    ''' </summary>
    Dim listaZatopionych As New List(Of Point)
    ''' <summary>
    ''' Set when either fleet has no ship left; it stops both DoubleBufferPanel6_MouseClick and
    ''' Gracz2Strzela from doing anything further.
    ''' </summary>
    Dim definitywnykoniec As Boolean = False
    ''' <summary>
    ''' Alternates the three-pixel vertical shake in Timer1's return phase.
    ''' </summary>
    Dim tikacz As Boolean = False
    ''' <summary>
    ''' Phase flag for Timer1: False while the boards move toward each other, True once they have
    ''' met and move back apart.
    ''' </summary>
    Dim zderzenie As Boolean = False
    ''' <summary>
    ''' Direction flags for the sliding picture boxes: zwingracza1 drives Timer2 and zwingracza2
    ''' drives Timer3. Both are assigned whenever a shot misses.
    ''' </summary>
    Dim zwingracza1 As Boolean = False
    Dim zwingracza2 As Boolean = False
    ''' <summary>
    ''' gracz1trafil drives Timer4's direction and gracz2trafil drives Timer5's.
    ''' </summary>
    Dim gracz1trafil As Boolean = False
    Dim gracz2trafil As Boolean = False

    ''' <summary>
    ''' Picture boxes placed over every hit cell on both boards; Timer8 sets the same animation
    ''' frame on all of them at each tick.
    ''' </summary>
    Dim listaPCB As New List(Of PictureBox)
    ''' <summary>
    ''' Frame counter for Timer8, cycling 0 to 16.
    ''' </summary>
    Dim licznikgifow As Integer = 0


    ''' <summary>
    ''' Resets the left board: a new empty ship collection, one random background drawn into all
    ''' three left bitmaps, fresh 10-by-10 arrays, and translucent white squares on bitglowna and
    ''' bitglownaGry only, so czystabitmapa keeps just the background.
    ''' </summary>
    Private Sub initRectangles()
        kolekcjaStatkow = New Collection
        kolekcjaStatkow.Clear()
        Dim g As Graphics = Graphics.FromImage(bitglowna)
        Dim g1 As Graphics = Graphics.FromImage(bitglownaGry)
        Dim g3 As Graphics = Graphics.FromImage(czystabitmapa)

        Dim wybierzTlo As Integer
        ' Random.Next(0, 4) excludes its upper bound, so wybierzTlo is 0 to 3 and exactly one of
        ' the four branches always runs.
        wybierzTlo = ran.Next(0, 4)
        If wybierzTlo = 0 Then
            g.DrawImage(My.Resources.tlo1, 0, 0)
            g1.DrawImage(My.Resources.tlo1, 0, 0)
            g3.DrawImage(My.Resources.tlo1, 0, 0)
        ElseIf wybierzTlo = 1 Then
            g.DrawImage(My.Resources.tlo2, 0, 0)
            g1.DrawImage(My.Resources.tlo2, 0, 0)
            g3.DrawImage(My.Resources.tlo2, 0, 0)
        ElseIf wybierzTlo = 2 Then
            g.DrawImage(My.Resources.tlo3, 0, 0)
            g1.DrawImage(My.Resources.tlo3, 0, 0)
            g3.DrawImage(My.Resources.tlo3, 0, 0)
        ElseIf wybierzTlo = 3 Then
            g.DrawImage(My.Resources.tlo4, 0, 0)
            g1.DrawImage(My.Resources.tlo4, 0, 0)
            g3.DrawImage(My.Resources.tlo4, 0, 0)
        End If
        'Pole planszy 
        'kolory kwadracikow
        ReDim rects(9, 9)
        ReDim rectsgranicy(9, 9)
        ReDim isShipPart(9, 9)
        'solidbrush
        Dim sb As New SolidBrush(Color.FromArgb(60, 255, 255, 255))
        'RYSOWANIE PIERWSZEJ PLANSZY 
        For y As Integer = 0 To 9
            For x As Integer = 0 To 9
                'PLANSZA 1 
                rects(x, y) = (New Rectangle(10 + (y * 46), 10 + (x * 46), 41, 41))
                isShipPart(x, y) = False
                rectsgranicy(x, y) = False
                g.FillRectangle(sb, rects(x, y))
                g1.FillRectangle(sb, rects(x, y))
            Next
        Next
        ' The panel shows bitglowna itself here. Later previews show a copy, and MouseMove relies
        ' on this identity to know which image it may dispose.
        DoubleBufferPanel1.BackgroundImage = bitglowna
        g.Dispose()
        g1.Dispose()
        g3.Dispose()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Both boards are built at load; placement only ever works on the left one.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        initRectangles()
        initRectangles2()
    End Sub

    ''' <summary>
    ''' Placement preview. Each move copies bitglowna, finds the cell under the pointer, tints the
    ''' current ship image green or red by the sprawdezczymozna verdict, rotates it by pozycjaStatku
    ''' and draws it at that cell, then shows the copy. The only board state changed here is
    ''' allowleftclick, which the next left click trusts.
    ''' </summary>
    Private Sub DoubleBufferPanel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel1.MouseMove
        'PRZYCISKI BEDA DO ROZPOCZECIA GRY !!!
        If graZaczeta = False Then
            Dim tmp As Bitmap = New Bitmap(bitglowna)
            Dim g As Graphics = Graphics.FromImage(tmp)
            Dim czymamy As Boolean = False
            For y As Integer = 0 To 9
                For x As Integer = 0 To 9
                    ' Each cell is widened by 2 pixels on every side for hit testing. With a
                    ' 41-pixel cell and 46-pixel stride, column 0 covers 8..53 and column 1 covers
                    ' 54..99, so along each axis every point between the outer edges falls in
                    ' exactly one cell; e.X = 55 selects the second column.
                    If rects(x, y).Location.X - 2 <= e.X And rects(x, y).Location.X + rects(x, y).Width + 2 >= e.X Then
                        If rects(x, y).Location.Y - 2 <= e.Y And rects(x, y).Location.Y + rects(x, y).Height + 2 >= e.Y Then
                            ' Cells that already hold part of a ship get no preview, and
                            ' allowleftclick keeps whatever value the last preview gave it.
                            If isShipPart(x, y) = False Then
                                ' A copy is tinted and rotated so that wybranyStatek stays
                                ' untouched for the next event.
                                Dim tmpt As Bitmap = New Bitmap(wybranyStatek)
                                ' sprawdezczymozna returns True when the ship may not go here, so
                                ' False means the placement is allowed.
                                Dim czymamycos As Boolean = sprawdezczymozna(x, y)
                                If czymamycos = False Then
                                    allowleftclick = True
                                    Dim couleur As New Color
                                    For ab = 0 To tmpt.Width - 1
                                        For de = 0 To tmpt.Height - 1
                                            couleur = tmpt.GetPixel(ab, de)
                                            ' Only pixels exactly equal to fully transparent black
                                            ' are replaced, here with alpha-100 green, so the ship
                                            ' keeps its own colours and only its clear margin
                                            ' shows the verdict.
                                            If couleur = Color.FromArgb(0, 0, 0, 0) Then
                                                tmpt.SetPixel(ab, de, Color.FromArgb(100, 0, 255, 0))
                                            End If
                                        Next
                                    Next
                                Else
                                    ' The red tint marks a blocked placement; left clicks do
                                    ' nothing until a later preview sets allowleftclick back to
                                    ' True.
                                    allowleftclick = False
                                    Dim couleur As New Color
                                    For ab = 0 To tmpt.Width - 1
                                        For de = 0 To tmpt.Height - 1
                                            couleur = tmpt.GetPixel(ab, de)
                                            If couleur = Color.FromArgb(0, 0, 0, 0) Then
                                                tmpt.SetPixel(ab, de, Color.FromArgb(100, 255, 0, 0))
                                            End If
                                        Next
                                    Next
                                End If
                                ' jesli mamy pionowo bedzie odwrocony o 90 stopni
                                If pozycjaStatku = 1 Then
                                    tmpt.RotateFlip(RotateFlipType.Rotate270FlipX)
                                ElseIf pozycjaStatku = 2 Then
                                    tmpt.RotateFlip(RotateFlipType.Rotate180FlipX)
                                ElseIf pozycjaStatku = 3 Then
                                    tmpt.RotateFlip(RotateFlipType.Rotate90FlipX)
                                End If
                                ' The image is drawn with its top-left at the anchor cell, so it
                                ' extends over the following cells from there.
                                g.DrawImage(tmpt, rects(x, y).Location.X, rects(x, y).Location.Y)
                                tmpt.Dispose()
                                czymamy = True
                            End If
                        End If
                    End If
                Next
            Next
            ' czymamy is True only when the pointer is over a free cell, which switches to the
            ' hand cursor.
            If czymamy = True Then
                Me.Cursor = Cursors.Hand
                jestemwedycji = True
            Else
                Me.Cursor = Cursors.Arrow
                jestemwedycji = False
            End If
            ' The previous preview copy is disposed before being replaced, but never bitglowna
            ' itself, which is still needed as the base of every later copy.
            If DoubleBufferPanel1.BackgroundImage IsNot bitglowna Then DoubleBufferPanel1.BackgroundImage.Dispose()
            DoubleBufferPanel1.BackgroundImage = tmp
            g.Dispose()
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Right click changes the ship type and rebuilds the preview for it; left click places the
    ''' previewed ship when the last preview allowed it. Both do nothing once graZaczeta is True.
    ''' </summary>
    Private Sub DoubleBufferPanel1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel1.MouseClick
        ' jesli graZaczeta = false to mozesz pozwolic na wstawianie statków wszelakich
        If graZaczeta = False Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' ZMIANA STATKU NA PODSTAWIE KLIKNIÊCIA PRAWYM MONITOREM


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
                '*************************************************
                Dim tmp As Bitmap = New Bitmap(bitglowna)
                Dim g2 As Graphics = Graphics.FromImage(tmp)
                Dim czymamy As Boolean = False
                For y As Integer = 0 To 9
                    For x As Integer = 0 To 9
                        If rects(x, y).Location.X - 2 <= e.X And rects(x, y).Location.X + rects(x, y).Width + 2 >= e.X Then
                            If rects(x, y).Location.Y - 2 <= e.Y And rects(x, y).Location.Y + rects(x, y).Height + 2 >= e.Y Then
                                If isShipPart(x, y) = False Then
                                    Dim tmpt As Bitmap = New Bitmap(wybranyStatek)

                                    ' Also runs the count check for the new type, which can
                                    ' disable and redden that type's selector panel if the type is
                                    ' already used up.
                                    Dim czymamycos As Boolean = sprawdezczymozna(x, y)

                                    If czymamycos = False Then
                                        allowleftclick = True
                                        Dim couleur As New Color
                                        For ab = 0 To tmpt.Width - 1
                                            For de = 0 To tmpt.Height - 1
                                                couleur = tmpt.GetPixel(ab, de)
                                                If couleur = Color.FromArgb(0, 0, 0, 0) Then
                                                    tmpt.SetPixel(ab, de, Color.FromArgb(100, 0, 255, 0))
                                                End If
                                            Next
                                        Next
                                    Else
                                        allowleftclick = False
                                        Dim couleur As New Color
                                        For ab = 0 To tmpt.Width - 1
                                            For de = 0 To tmpt.Height - 1
                                                couleur = tmpt.GetPixel(ab, de)
                                                If couleur = Color.FromArgb(0, 0, 0, 0) Then
                                                    tmpt.SetPixel(ab, de, Color.FromArgb(100, 255, 0, 0))
                                                End If
                                            Next
                                        Next
                                    End If
                                    ' jesli mamy pionowo bedzie odwrocony o 90 stopni
                                    If pozycjaStatku = 1 Then
                                        tmpt.RotateFlip(RotateFlipType.Rotate270FlipX)
                                    ElseIf pozycjaStatku = 2 Then
                                        tmpt.RotateFlip(RotateFlipType.Rotate180FlipX)
                                    ElseIf pozycjaStatku = 3 Then
                                        tmpt.RotateFlip(RotateFlipType.Rotate90FlipX)
                                    End If
                                    g2.DrawImage(tmpt, rects(x, y).Location.X, rects(x, y).Location.Y)
                                    czymamy = True
                                End If
                            End If
                        End If
                    Next
                Next
                If czymamy = True Then
                    Me.Cursor = Cursors.Hand
                    jestemwedycji = True
                Else
                    Me.Cursor = Cursors.Arrow
                    jestemwedycji = False
                End If
                ' bitglowna is left unchanged; only the shown copy carries the preview.
                DoubleBufferPanel1.BackgroundImage = tmp
                g2.Dispose()
                Me.Refresh()
                'KONIEC JEŒLI KLIKNIETO PRAWYM PRZYCISKIEM


            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                ' allowleftclick is the verdict computed by the last preview (mouse move, right
                ' click or wheel) for the cell under the cursor at that time. The click does not
                ' rerun sprawdezczymozna. It relies on that preview and on the isShipPart test
                ' below.
                If allowleftclick = True Then
                    'KLIKNIECIE LEWYM  PRZYCISKIEM LEWYM STAWIANIE JESLI MOZNA 
                    Dim tmp As Bitmap = New Bitmap(bitglowna)
                    Dim grafikaCzysta As Graphics = Graphics.FromImage(czystabitmapa)
                    Dim g As Graphics = Graphics.FromImage(tmp)
                    Dim czymamy As Boolean = False
                    For y As Integer = 0 To 9
                        For x As Integer = 0 To 9
                            If rects(x, y).Location.X - 2 <= e.X And rects(x, y).Location.X + rects(x, y).Width + 2 >= e.X Then
                                If rects(x, y).Location.Y - 2 <= e.Y And rects(x, y).Location.Y + rects(x, y).Height + 2 >= e.Y Then
                                    ' An occupied anchor is ignored even if allowleftclick is
                                    ' True.
                                    If isShipPart(x, y) = False Then
                                        ' The stored image is rotated exactly as the preview was,
                                        ' so mojObrazek draws in the same orientation when it is
                                        ' used later.
                                        Dim danyStatek As Image = New Bitmap(wybranyStatek)
                                        ' jesli mamy pionowo bedzie odwrocony o 90 stopni
                                        If pozycjaStatku = 0 Then
                                            ' do nothing
                                        ElseIf pozycjaStatku = 1 Then
                                            danyStatek.RotateFlip(RotateFlipType.Rotate270FlipX)
                                        ElseIf pozycjaStatku = 2 Then
                                            danyStatek.RotateFlip(RotateFlipType.Rotate180FlipX)
                                        ElseIf pozycjaStatku = 3 Then
                                            danyStatek.RotateFlip(RotateFlipType.Rotate90FlipX)
                                        End If
                                        ' blokujPanele reads statekFocus and pozycjaStatku, so it
                                        ' must run before either can change; it marks the same
                                        ' cells that the warship built below lists.
                                        blokujPanele(x, y)
                                        If statekFocus = 0 Then
                                            ' Each warship lists its cells as rects values, anchor
                                            ' first, then along the first index for orientations 0
                                            ' and 2 or the second for 1 and 3. Example: type 0,
                                            ' orientation 1, anchor (2,3) gives
                                            ' (2,3),(2,4),(2,5),(2,6). Indices past 9 are not
                                            ' checked here; this relies on the preview's
                                            ' sprawdezczymozna check having refused anchors where
                                            ' the ship would pass index 9.
                                            Dim item As warship
                                            item.statekFocus = 0
                                            Dim polaStatku As New List(Of Rectangle)
                                            polaStatku.Add(rects(x, y))
                                            ' Orientations 1 and 3 step the second index, which
                                            ' moves right on screen; 0 and 2 step the first index,
                                            ' which moves down.
                                            If pozycjaStatku = 1 Or pozycjaStatku = 3 Then
                                                polaStatku.Add(rects(x, y + 1))
                                                polaStatku.Add(rects(x, y + 2))
                                                polaStatku.Add(rects(x, y + 3))
                                            Else
                                                polaStatku.Add(rects(x + 1, y))
                                                polaStatku.Add(rects(x + 2, y))
                                                polaStatku.Add(rects(x + 3, y))
                                            End If
                                            item.rect = polaStatku
                                            item.mojObrazek = danyStatek
                                            ' The structure is boxed into the Collection as a
                                            ' copy; once there are ten items the start button
                                            ' appears below.
                                            kolekcjaStatkow.Add(item)
                                        ElseIf statekFocus = 1 Then
                                            Dim item As warship
                                            item.statekFocus = 1
                                            Dim polaStatku As New List(Of Rectangle)
                                            polaStatku.Add(rects(x, y))
                                            If pozycjaStatku = 1 Or pozycjaStatku = 3 Then
                                                polaStatku.Add(rects(x, y + 1))
                                                polaStatku.Add(rects(x, y + 2))
                                            Else
                                                polaStatku.Add(rects(x + 1, y))
                                                polaStatku.Add(rects(x + 2, y))
                                            End If
                                            item.rect = polaStatku
                                            item.mojObrazek = danyStatek
                                            kolekcjaStatkow.Add(item)
                                        ElseIf statekFocus = 2 Then
                                            Dim item As warship
                                            ' Type 2 is a single cell, so its list holds only the
                                            ' anchor and orientation makes no difference.
                                            item.statekFocus = 2
                                            Dim polaStatku As New List(Of Rectangle)
                                            polaStatku.Add(rects(x, y))
                                            item.rect = polaStatku
                                            item.mojObrazek = danyStatek
                                            kolekcjaStatkow.Add(item)
                                        ElseIf statekFocus = 3 Then
                                            Dim item As warship
                                            item.statekFocus = 3
                                            Dim polaStatku As New List(Of Rectangle)
                                            polaStatku.Add(rects(x, y))
                                            If pozycjaStatku = 1 Or pozycjaStatku = 3 Then
                                                polaStatku.Add(rects(x, y + 1))
                                            Else
                                                polaStatku.Add(rects(x + 1, y))
                                            End If
                                            item.rect = polaStatku
                                            item.mojObrazek = danyStatek
                                            kolekcjaStatkow.Add(item)
                                        End If
                                        g.DrawImage(danyStatek, rects(x, y).Location.X, rects(x, y).Location.Y)
                                        grafikaCzysta.DrawImage(danyStatek, rects(x, y).Location.X, rects(x, y).Location.Y)
                                        czymamy = True
                                    End If
                                End If
                            End If
                        Next
                    Next
                    ' After a placement the hand cursor stays; the next mouse move finds the
                    ' anchor occupied and switches to the arrow.
                    If czymamy = True Then
                        Me.Cursor = Cursors.Hand
                        jestemwedycji = True
                    Else
                        Me.Cursor = Cursors.Arrow
                        jestemwedycji = False
                    End If
                    ' From here bitglowna is the copy that contains the new ship, and every later
                    ' preview builds on it.
                    bitglowna = tmp
                    DoubleBufferPanel1.BackgroundImage = bitglowna
                    g.Dispose()
                    grafikaCzysta.Dispose()
                    Me.Refresh()
                    ' Playing with AudioPlayMode.Background returns at once, so the sound does not
                    ' hold up the handler.
                    My.Computer.Audio.Play(My.Resources.Shot, AudioPlayMode.Background)
                    'JESLI TO OSTATNI STATEK ZROB GUZIKA DO STARTU GRY
                    If kolekcjaStatkow.Count = 10 Then
                        Button3.Enabled = True
                        Button3.Visible = True
                        DoubleBufferPanel2.BackColor = Color.Red
                        DoubleBufferPanel3.BackColor = Color.Red
                        DoubleBufferPanel4.BackColor = Color.Red
                        DoubleBufferPanel5.BackColor = Color.Red
                    End If
                    'WYLACZENIE JESLI PUNKT JEST NIEDOSTEPNY JAK STATEK JUZ OBJECT KOLIZJA..

                    sprawdezczymozna(0, 0)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selector for type 3, the two-cell ship. Each of the four selector handlers resets
    ''' pozycjaStatku to 0, sets both image fields, highlights its own panel light green and clears
    ''' the others to Transparent unless they are red, so a used-up type keeps its red mark. None of
    ''' them refreshes the preview or allowleftclick; the next mouse move over the board does.
    ''' </summary>
    Private Sub DoubleBufferPanel2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel2.MouseClick
        pozycjaStatku = 0
        statekFocus = 3
        wybranyStatek = My.Resources.statek2_mini
        wybranyStatek2 = My.Resources.statek2_mini
        DoubleBufferPanel2.BackColor = Color.FromArgb(128, 255, 128)
        If DoubleBufferPanel3.BackColor <> Color.Red Then
            DoubleBufferPanel3.BackColor = Color.Transparent
        End If
        If DoubleBufferPanel4.BackColor <> Color.Red Then
            DoubleBufferPanel4.BackColor = Color.Transparent
        End If
        If DoubleBufferPanel5.BackColor <> Color.Red Then
            DoubleBufferPanel5.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Selector for type 2, the one-cell ship.
    ''' </summary>
    Private Sub DoubleBufferPanel3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel3.MouseClick
        pozycjaStatku = 0
        statekFocus = 2
        wybranyStatek = My.Resources.Statek1_min
        wybranyStatek2 = My.Resources.Statek1_min

        If DoubleBufferPanel2.BackColor <> Color.Red Then
            DoubleBufferPanel2.BackColor = Color.Transparent
        End If
        DoubleBufferPanel3.BackColor = Color.FromArgb(128, 255, 128)
        If DoubleBufferPanel4.BackColor <> Color.Red Then
            DoubleBufferPanel4.BackColor = Color.Transparent
        End If
        If DoubleBufferPanel5.BackColor <> Color.Red Then
            DoubleBufferPanel5.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Selector for type 1, the three-cell ship.
    ''' </summary>
    Private Sub DoubleBufferPanel4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel4.MouseClick
        pozycjaStatku = 0
        statekFocus = 1
        wybranyStatek = My.Resources.statek3_mini
        wybranyStatek2 = My.Resources.statek3_mini

        If DoubleBufferPanel2.BackColor <> Color.Red Then
            DoubleBufferPanel2.BackColor = Color.Transparent
        End If
        If DoubleBufferPanel3.BackColor <> Color.Red Then
            DoubleBufferPanel3.BackColor = Color.Transparent
        End If
        DoubleBufferPanel4.BackColor = Color.FromArgb(128, 255, 128)
        If DoubleBufferPanel5.BackColor <> Color.Red Then
            DoubleBufferPanel5.BackColor = Color.Transparent
        End If

    End Sub

    ''' <summary>
    ''' Selector for type 0, the four-cell ship.
    ''' </summary>
    Private Sub DoubleBufferPanel5_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel5.MouseClick
        pozycjaStatku = 0
        statekFocus = 0
        wybranyStatek = My.Resources.statek4_mini
        wybranyStatek2 = My.Resources.statek4_mini

        If DoubleBufferPanel2.BackColor <> Color.Red Then
            DoubleBufferPanel2.BackColor = Color.Transparent
        End If
        If DoubleBufferPanel3.BackColor <> Color.Red Then
            DoubleBufferPanel3.BackColor = Color.Transparent
        End If
        If DoubleBufferPanel4.BackColor <> Color.Red Then
            DoubleBufferPanel4.BackColor = Color.Transparent
        End If
        DoubleBufferPanel5.BackColor = Color.FromArgb(128, 255, 128)
    End Sub


    ''' <summary>
    ''' Marks a newly placed ship at anchor (x, y). Its own cells go into isShipPart. Those cells
    ''' plus their full 8-neighbour ring go into rectsgranicy, clipped to the board. This ring is
    ''' what stops ships from touching, even diagonally. Example: a one-cell ship at (0,0) blocks
    ''' (0,0), (1,0), (0,1) and (1,1).
    ''' </summary>
    Private Sub blokujPanele(ByVal x As Integer, ByVal y As Integer)
        'BLOKOWANIE MIEJSC OBOK STATKÓW 
        If statekFocus = 2 Then
            ' Type 2 occupies one cell; its ring is the up to eight neighbours, each added only
            ' when it stays inside 0..9.
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True
            If (x + 1) > 9 Then
                'do nothing 
            Else
                rectsgranicy(x + 1, y) = True
            End If
            If (x - 1) < 0 Then
                'do nothing 
            Else
                rectsgranicy(x - 1, y) = True
            End If
            If (y - 1) < 0 Then
                'do nothing 
            Else
                rectsgranicy(x, y - 1) = True
            End If
            If (y + 1) > 9 Then
                'do nothing 
            Else
                rectsgranicy(x, y + 1) = True
            End If


            If (((x + 1) <= 9) And ((y - 1) >= 0)) Then
                rectsgranicy(x + 1, y - 1) = True
            End If
            If (((x - 1) >= 0) And ((y - 1) >= 0)) Then
                rectsgranicy(x - 1, y - 1) = True
            End If
            If (((x - 1) >= 0) And ((y + 1) <= 9)) Then
                rectsgranicy(x - 1, y + 1) = True
            End If

            If (((y + 1) <= 9) And ((x + 1) <= 9)) Then
                rectsgranicy(x + 1, y + 1) = True
            End If

            'JESLI STATEK TO PIERWSZY - W ODPOWIEDNICH MIEJSACH WEZME PIERWSZY 
        ElseIf statekFocus = 3 Then
            'follow pattern and block ' CASE PIERWSZY DODAJEMY PARAMETRY 
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True
            ' Orientations 0 and 2 put the second cell at x + 1, one row lower on screen. x + 1 is
            ' written without a bounds check, so the caller must already have had sprawdezczymozna
            ' refuse anchors where it would pass 9.
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                rectsgranicy(x + 1, y) = True
                isShipPart(x + 1, y) = True
                If (y + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy(x, y + 1) = True
                    rectsgranicy(x + 1, y + 1) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy(x, y - 1) = True
                    rectsgranicy(x + 1, y - 1) = True
                End If
                If (x + 2) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy(x + 2, y) = True
                End If
                If (((x + 2) <= 9) And ((y + 1) <= 9)) Then
                    rectsgranicy(x + 2, y + 1) = True
                End If
                If (((x + 2) <= 9) And ((y - 1) >= 0)) Then
                    rectsgranicy(x + 2, y - 1) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy(x - 1, y) = True
                End If
                If (((x - 1) >= 0) And ((y + 1) <= 9)) Then
                    rectsgranicy(x - 1, y + 1) = True
                End If
                If (((x - 1) >= 0) And ((y - 1) >= 0)) Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
            Else
                ' Orientations 1 and 3 put the second cell at y + 1, one column to the right; the
                ' ring then covers rows x - 1 and x + 1 beside both cells plus the caps at y - 1
                ' and y + 2.
                rectsgranicy(x, y + 1) = True
                isShipPart(x, y + 1) = True
                If (x + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy(x + 1, y) = True
                    rectsgranicy(x + 1, y + 1) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy(x - 1, y) = True
                    rectsgranicy(x - 1, y + 1) = True
                End If

                If (y + 2) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy(x, y + 2) = True
                End If
                If (((y + 2) <= 9) And ((x - 1) >= 0)) Then
                    rectsgranicy(x - 1, y + 2) = True
                End If
                If (((y + 2) <= 9) And ((x + 1) <= 9)) Then
                    rectsgranicy(x + 1, y + 2) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy(x, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x - 1) >= 0)) Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x + 1) <= 9)) Then
                    rectsgranicy(x + 1, y - 1) = True
                End If

            End If
        ElseIf statekFocus = 1 Then
            ' Type 1 spans three cells. Example: orientation 0 at anchor (7,5) marks ship cells
            ' (7,5),(8,5),(9,5); x + 3 = 10 drops the far cap, so the ring is first index 7 to 9
            ' at second index 4 and 6, plus (6,4),(6,5),(6,6).
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True

            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                rectsgranicy(x + 1, y) = True
                isShipPart(x + 1, y) = True
                rectsgranicy(x + 2, y) = True
                isShipPart(x + 2, y) = True
                If (y + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy(x, y + 1) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 2, y + 1) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy(x, y - 1) = True
                    rectsgranicy(x + 1, y - 1) = True
                    rectsgranicy(x + 2, y - 1) = True
                End If
                If (x + 3) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy(x + 3, y) = True
                End If
                If (((x + 3) <= 9) And ((y + 1) <= 9)) Then
                    rectsgranicy(x + 3, y + 1) = True
                End If
                If (((x + 3) <= 9) And ((y - 1) >= 0)) Then
                    rectsgranicy(x + 3, y - 1) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy(x - 1, y) = True
                End If
                If (((x - 1) >= 0) And ((y + 1) <= 9)) Then
                    rectsgranicy(x - 1, y + 1) = True
                End If
                If (((x - 1) >= 0) And ((y - 1) >= 0)) Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
            Else
                rectsgranicy(x, y + 1) = True
                isShipPart(x, y + 1) = True
                rectsgranicy(x, y + 2) = True
                isShipPart(x, y + 2) = True
                If (x + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy(x + 1, y) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 1, y + 2) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy(x - 1, y) = True
                    rectsgranicy(x - 1, y + 1) = True
                    rectsgranicy(x - 1, y + 2) = True
                End If
                If (y + 3) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy(x, y + 3) = True
                End If
                If (((y + 3) <= 9) And ((x - 1) >= 0)) Then
                    rectsgranicy(x - 1, y + 3) = True
                End If
                If (((y + 3) <= 9) And ((x + 1) <= 9)) Then
                    rectsgranicy(x + 1, y + 3) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy(x, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x - 1) >= 0)) Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x + 1) <= 9)) Then
                    rectsgranicy(x + 1, y - 1) = True
                End If
            End If
        ElseIf statekFocus = 0 Then
            ' Type 0 spans four cells. Example: orientation 0 at anchor (6,0) marks (6,0) to
            ' (9,0); y - 1 and x + 4 fall off the board, so the ring adds only (6,1) to (9,1) plus
            ' (5,0) and (5,1), ten flagged cells in all.
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True

            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                rectsgranicy(x + 1, y) = True
                isShipPart(x + 1, y) = True
                rectsgranicy(x + 2, y) = True
                isShipPart(x + 2, y) = True
                rectsgranicy(x + 3, y) = True
                isShipPart(x + 3, y) = True
                If (y + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy(x, y + 1) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 2, y + 1) = True
                    rectsgranicy(x + 3, y + 1) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy(x, y - 1) = True
                    rectsgranicy(x + 1, y - 1) = True
                    rectsgranicy(x + 2, y - 1) = True
                    rectsgranicy(x + 3, y - 1) = True
                End If
                If (x + 4) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy(x + 4, y) = True
                End If
                If (((x + 4) <= 9) And ((y + 1) <= 9)) Then
                    rectsgranicy(x + 4, y + 1) = True
                End If
                If (((x + 4) <= 9) And ((y - 1) >= 0)) Then
                    rectsgranicy(x + 4, y - 1) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy(x - 1, y) = True
                End If
                If (((x - 1) >= 0) And ((y + 1) <= 9)) Then
                    rectsgranicy(x - 1, y + 1) = True
                End If
                If (((x - 1) >= 0) And ((y - 1) >= 0)) Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
            Else
                ' Along the second index the same shape is transposed: cells (x, y) to (x, y + 3),
                ' side strips in rows x - 1 and x + 1, and caps at y - 1 and y + 4.
                rectsgranicy(x, y + 1) = True
                isShipPart(x, y + 1) = True
                rectsgranicy(x, y + 2) = True
                isShipPart(x, y + 2) = True
                rectsgranicy(x, y + 3) = True
                isShipPart(x, y + 3) = True
                If (x + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy(x + 1, y) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 1, y + 2) = True
                    rectsgranicy(x + 1, y + 3) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy(x - 1, y) = True
                    rectsgranicy(x - 1, y + 1) = True
                    rectsgranicy(x - 1, y + 2) = True
                    rectsgranicy(x - 1, y + 3) = True
                End If
                If (y + 4) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy(x, y + 4) = True
                End If
                If (((y + 4) <= 9) And ((x - 1) >= 0)) Then
                    rectsgranicy(x - 1, y + 4) = True
                End If
                If (((y + 4) <= 9) And ((x + 1) <= 9)) Then
                    rectsgranicy(x + 1, y + 4) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy(x, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x - 1) >= 0)) Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x + 1) <= 9)) Then
                    rectsgranicy(x + 1, y - 1) = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the current type may not be placed with its anchor at (i, j) in the
    ''' current orientation, and False when it may. It first enforces how many ships of each type
    ''' may exist, then checks that every cell of the ship is on the board and outside rectsgranicy.
    ''' Because rectsgranicy already includes each ship's ring, a False result means the new ship
    ''' neither overlaps nor touches any placed ship.
    ''' </summary>
    Private Function sprawdezczymozna(ByVal i As Integer, ByVal j As Integer) As Boolean

        ' Counts placed ships of the current type; each branch below returns as soon as the count
        ' reaches that type's limit.
        Dim ileTegoTypu As Integer = 0

        For l As Integer = 1 To kolekcjaStatkow.Count
            ' Type 0 is limited to one ship, so the first type-0 entry found already blocks and
            ' disables DoubleBufferPanel5.
            If statekFocus = 0 Then
                If kolekcjaStatkow(l).statekFocus = 0 Then
                    DoubleBufferPanel5.Enabled = False

                    DoubleBufferPanel5.BackColor = Color.Red
                    Return True
                End If
            End If
            If statekFocus = 1 Then
                If kolekcjaStatkow(l).statekFocus = 1 Then
                    ileTegoTypu += 1
                End If
                ' The count is tested after every item, so with two type-1 ships the scan stops at
                ' the second one. Reaching the limit also disables DoubleBufferPanel4 and turns it
                ' red, which the selector handlers then leave alone.
                If ileTegoTypu = 2 Then
                    DoubleBufferPanel4.Enabled = False

                    DoubleBufferPanel4.BackColor = Color.Red
                    Return True
                End If
            End If
            If statekFocus = 2 Then
                If kolekcjaStatkow(l).statekFocus = 2 Then
                    ileTegoTypu += 1
                End If
                ' Type 2 allows four ships and type 3 below allows three.
                If ileTegoTypu = 4 Then
                    DoubleBufferPanel3.Enabled = False

                    DoubleBufferPanel3.BackColor = Color.Red
                    Return True
                End If
            End If
            If statekFocus = 3 Then
                If kolekcjaStatkow(l).statekFocus = 3 Then
                    ileTegoTypu += 1
                End If
                If ileTegoTypu = 3 Then
                    DoubleBufferPanel2.Enabled = False

                    DoubleBufferPanel2.BackColor = Color.Red
                    Return True
                End If

            End If
        Next
        ' With the count under its limit, the answer depends only on the cells. Type 2 tests its
        ' single cell, which is always on the board.
        If statekFocus = 2 Then
            If rectsgranicy(i, j) = False Then
                Return False
            Else
                Return True
            End If
        ElseIf statekFocus = 3 Then
            ' Along the first index the far cell is i + 1, so anchors with i = 9 are refused.
            ' Example: i = 8 tests (8, j) and (9, j).
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                If ((i + 1) <= 9) Then
                    If rectsgranicy(i, j) = False And rectsgranicy(i + 1, j) = False Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                If ((j + 1) <= 9) Then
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
            ' Type 1 needs i + 2 <= 9 or j + 2 <= 9, so the anchor can be at most 7 on the ship's
            ' axis.
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                If ((i + 2) <= 9) Then
                    If rectsgranicy(i, j) = False And rectsgranicy(i + 1, j) = False And rectsgranicy(i + 2, j) = False Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                If ((j + 2) <= 9) Then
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
            ' Type 0 needs room for four cells: anchors at index 7 or more on the ship's axis are
            ' refused; i = 6 tests (6, j) to (9, j).
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                If ((i + 3) <= 9) Then
                    If rectsgranicy(i, j) = False And rectsgranicy(i + 1, j) = False And rectsgranicy(i + 2, j) = False And rectsgranicy(i + 3, j) = False Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                If ((j + 3) <= 9) Then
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
            ' Any statekFocus outside 0 to 3 is treated as blocked.
            Return True
        End If

    End Function


    ''' <summary>
    ''' Rotates the orientation used for previews and placement: a positive delta steps 0, 1, 2, 3,
    ''' 0 and a negative delta steps backward. Both boards' orientation fields move together, then
    ''' the preview under the pointer is rebuilt so its tint and allowleftclick match the new
    ''' orientation.
    ''' </summary>
    Private Sub Form2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        'PRZYCISKI BEDA DO ROZPOCZECIA GRY !!!
        If graZaczeta = False Then
            ''ZMIANA STATKÓW NA POGLAD NA PODSTAWIE SCROLLOWANIA 'MOUSE WHEEL
            If e.Delta > 0 Then
                ' Example: from 3 a forward step gives 3 + 1 = 4, which wraps to 0.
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
                ' Example: from 0 a backward step gives -1, which wraps to 3.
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
            '*************************************************
            Dim tmp As Bitmap = New Bitmap(bitglowna)
            Dim g As Graphics = Graphics.FromImage(tmp)
            Dim czymamy As Boolean = False
            Dim m As Point = DoubleBufferPanel1.PointToClient(Cursor.Position)
            For y As Integer = 0 To 9
                For x As Integer = 0 To 9
                    ' The wheel event's coordinates depend on where it arrives, so the cell is
                    ' taken from the mouse position in the board panel's own coordinates.
                    If rects(x, y).Location.X - 2 <= m.X And rects(x, y).Location.X + rects(x, y).Width + 2 >= m.X Then
                        If rects(x, y).Location.Y - 2 <= m.Y And rects(x, y).Location.Y + rects(x, y).Height + 2 >= m.Y Then
                            If isShipPart(x, y) = False Then
                                Dim tmpt As Bitmap = New Bitmap(wybranyStatek)
                                Dim czymamycos As Boolean = sprawdezczymozna(x, y)
                                If czymamycos = False Then
                                    allowleftclick = True


                                    Dim couleur As New Color
                                    For ab = 0 To tmpt.Width - 1
                                        For de = 0 To tmpt.Height - 1
                                            couleur = tmpt.GetPixel(ab, de)
                                            If couleur = Color.FromArgb(0, 0, 0, 0) Then
                                                tmpt.SetPixel(ab, de, Color.FromArgb(100, 0, 255, 0))
                                            End If
                                        Next
                                    Next
                                Else
                                    allowleftclick = False
                                    Dim couleur As New Color
                                    For ab = 0 To tmpt.Width - 1
                                        For de = 0 To tmpt.Height - 1
                                            couleur = tmpt.GetPixel(ab, de)
                                            If couleur = Color.FromArgb(0, 0, 0, 0) Then
                                                tmpt.SetPixel(ab, de, Color.FromArgb(100, 255, 0, 0))
                                            End If
                                        Next
                                    Next
                                End If
                                ' jesli mamy pionowo bedzie odwrocony o 90 stopni
                                If pozycjaStatku = 1 Then
                                    tmpt.RotateFlip(RotateFlipType.Rotate270FlipX)
                                ElseIf pozycjaStatku = 2 Then
                                    tmpt.RotateFlip(RotateFlipType.Rotate180FlipX)
                                ElseIf pozycjaStatku = 3 Then
                                    tmpt.RotateFlip(RotateFlipType.Rotate90FlipX)
                                End If
                                g.DrawImage(tmpt, rects(x, y).Location.X, rects(x, y).Location.Y)
                                czymamy = True
                            End If
                        End If
                    End If
                Next
            Next
            If czymamy = True Then
                Me.Cursor = Cursors.Hand
                jestemwedycji = True
            Else
                Me.Cursor = Cursors.Arrow
                jestemwedycji = False
            End If
            DoubleBufferPanel1.BackgroundImage = tmp
            g.Dispose()
            Me.Refresh()


        End If

    End Sub

    'PLANSZA 2
    Private Sub initRectangles2()
        ' Resets the right board the same way as initRectangles. Squares go onto bitglowna2 only;
        ' czystabitmapa2 keeps just the background, so ships appear on this board only when they
        ' are sunk.
        kolekcjaStatkow2 = New Collection
        kolekcjaStatkow2.Clear()
        Dim g As Graphics = Graphics.FromImage(bitglowna2)
        Dim g3 As Graphics = Graphics.FromImage(czystabitmapa2)
        Dim wybierzTlo As Integer
        ' The background is drawn independently of the left board's, so the two boards may differ
        ' or match.
        wybierzTlo = ran.Next(0, 4)
        If wybierzTlo = 0 Then
            g.DrawImage(My.Resources.tlo1, 0, 0)
            g3.DrawImage(My.Resources.tlo1, 0, 0)
        ElseIf wybierzTlo = 1 Then
            g.DrawImage(My.Resources.tlo2, 0, 0)
            g3.DrawImage(My.Resources.tlo2, 0, 0)
        ElseIf wybierzTlo = 2 Then
            g.DrawImage(My.Resources.tlo3, 0, 0)
            g3.DrawImage(My.Resources.tlo3, 0, 0)
        ElseIf wybierzTlo = 3 Then
            g.DrawImage(My.Resources.tlo4, 0, 0)
            g3.DrawImage(My.Resources.tlo4, 0, 0)
        End If
        'Pole planszy
        'kolory kwadracikow
        ReDim rects2(9, 9)
        ReDim rectsgranicy2(9, 9)
        ReDim isShipPart2(9, 9)
        'solidbrush
        Dim sb As New SolidBrush(Color.FromArgb(60, 255, 255, 255))
        For y As Integer = 0 To 9
            For x As Integer = 0 To 9
                ' Right cells are 40 pixels at offset 12 with the same 46 stride: the last starts
                ' at 12 + 414 = 426 and ends at 466.
                rects2(x, y) = (New Rectangle(12 + (y * 46), 12 + (x * 46), 40, 40))
                isShipPart2(x, y) = False
                rectsgranicy2(x, y) = False
                g.FillRectangle(sb, rects2(x, y))
            Next
        Next
        ' bitglowna2 stays on screen until Gracz1Strzela or a shot redraws the board from
        ' czystabitmapa2.
        DoubleBufferPanel6.BackgroundImage = bitglowna2
        g.Dispose()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Sets the hand cursor while the pointer is over a right-board cell not yet fired at. It runs
    ''' in every phase and only changes the cursor and jestemwedycji2.
    ''' </summary>
    Private Sub DoubleBufferPanel6_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel6.MouseMove
        Dim tmp As Bitmap = New Bitmap(bitglowna2)
        Dim czymamy As Boolean = False
        For y As Integer = 0 To 9
            For x As Integer = 0 To 9
                ' This test has no 2-pixel margin, so column 0 covers 12..52 and column 1 covers
                ' 58..98, and points in the gap count as off the board. The click handler widens
                ' cells to 10..54 and 56..100, so a click at 55 still hits no cell.
                If rects2(x, y).Location.X <= e.X And rects2(x, y).Location.X + rects2(x, y).Width >= e.X Then
                    If rects2(x, y).Location.Y <= e.Y And rects2(x, y).Location.Y + rects2(x, y).Height >= e.Y Then
                        If listapudlo2.Contains(rects2(x, y)) = False And trafione2.Contains(rects2(x, y)) = False Then
                            czymamy = True
                        End If
                    End If
                End If
            Next
        Next
        If czymamy = True Then
            Me.Cursor = Cursors.Hand
            jestemwedycji2 = True
        Else
            Me.Cursor = Cursors.Arrow
            jestemwedycji2 = False
        End If
    End Sub

    ''' <summary>
    ''' The player's shot at the right board. One click resolves at most one cell: it records a hit
    ''' or a miss, starts the hit animation, draws a ship that has just been fully hit, and redraws
    ''' the board. A miss then hands the turn to Gracz2Strzela, a hit keeps it, and the right fleet
    ''' strip is refreshed, which may end the game.
    ''' </summary>
    Private Sub DoubleBufferPanel6_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel6.MouseClick
        ' definitywnykoniec blocks shots once either fleet is gone, and graZaczeta blocks them
        ' during placement.
        If definitywnykoniec = False Then
            If graZaczeta = True Then
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    ' The new board image starts from czystabitmapa2, which holds the background
                    ' and earlier sunk ships; a newly sunk ship is drawn into both the copy and
                    ' czystabitmapa2 so it stays on later redraws.
                    Dim czystabd As Bitmap = New Bitmap(czystabitmapa2)
                    Dim g As Graphics = Graphics.FromImage(czystabd)
                    Dim grafikaCzysta As Graphics = Graphics.FromImage(czystabitmapa2)
                    Dim czymamytrafienie As Boolean = False
                    Dim czystrzelil As Boolean = False
                    For y As Integer = 0 To 9
                        For x As Integer = 0 To 9
                            If rects2(x, y).Location.X - 2 <= e.X Then
                                If rects2(x, y).Location.X + rects2(x, y).Width + 2 >= e.X Then
                                    If rects2(x, y).Location.Y - 2 <= e.Y Then
                                        If rects2(x, y).Location.Y + rects2(x, y).Height + 2 >= e.Y Then
                                            ' Cells already in either list are ignored, so
                                            ' clicking a cell twice neither counts as a shot nor
                                            ' passes the turn.
                                            If listapudlo2.Contains(rects2(x, y)) = False And trafione2.Contains(rects2(x, y)) = False Then
                                                czystrzelil = True
                                                ' Every ship and every cell is compared by Location
                                                ' against the clicked cell. Collection items are
                                                ' Object, so rect and its count are reached by late
                                                ' binding.
                                                For i As Integer = 1 To kolekcjaStatkow2.Count
                                                    Dim s As Integer = kolekcjaStatkow2(i).rect.count - 1
                                                    For s0 As Integer = 0 To s
                                                        If kolekcjaStatkow2(i).rect(s0).location = rects2(x, y).Location Then
                                                            czymamytrafienie = True
                                                            ' A transparent 40-pixel PictureBox over the hit
                                                            ' cell receives Timer8's animation frames; Timer8 is
                                                            ' started on the first hit.
                                                            Dim pcb As New PictureBox
                                                            pcb.Size = New Size(40, 40)
                                                            pcb.BackColor = Color.White
                                                            pcb.SizeMode = PictureBoxSizeMode.Zoom
                                                            pcb.Location = New Point((rects2(x, y).Location.X), (rects2(x, y).Location.Y))
                                                            pcb.BackColor = Color.Transparent
                                                            DoubleBufferPanel6.Controls.Add(pcb)
                                                            listaPCB.Add(pcb)

                                                            If Timer8.Enabled = False Then
                                                                Timer8.Start()
                                                            End If

                                                            ' trafione2 gets the cell before the sinking test so
                                                            ' the cell just hit counts toward it.
                                                            trafione2.Add(rects2(x, y))
                                                            'sprawdz satuc czy jest cały zastrzelony 
                                                            Dim czystatekzat As Boolean = True
                                                            Dim m As Integer = kolekcjaStatkow2(i).rect.count - 1
                                                            For s9 As Integer = 0 To m
                                                                If trafione2.Contains(kolekcjaStatkow2(i).rect(s9)) Then
                                                                Else
                                                                    czystatekzat = False
                                                                    Exit For
                                                                End If
                                                            Next
                                                            If czystatekzat = True Then
                                                                Dim obrazek As Image = kolekcjaStatkow2(i).mojObrazek
                                                                ' The ship's image is drawn with its top-left at
                                                                ' rect(0), the first cell in its list.
                                                                g.DrawImage(obrazek, kolekcjaStatkow2(i).rect(0).Location.X, kolekcjaStatkow2(i).rect(0).Location.Y)
                                                                grafikaCzysta.DrawImage(obrazek, kolekcjaStatkow2(i).rect(0).Location.X, kolekcjaStatkow2(i).rect(0).Location.Y)
                                                            End If
                                                        End If
                                                    Next
                                                Next
                                                ' A cell matching no ship cell is a miss.
                                                If czymamytrafienie = False Then
                                                    listapudlo2.Add(rects2(x, y))
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                    '' tu zaczynam rysowanie całego 
                    Dim solidtmpgraf1 As New SolidBrush(Color.FromArgb(60, 255, 255, 255))
                    Dim solidtmpgraf3 As New SolidBrush(Color.FromArgb(60, 255, 0, 0))
                    For y As Integer = 0 To 9
                        For x As Integer = 0 To 9
                            If listapudlo2.Contains(rects2(x, y)) = False And trafione2.Contains(rects2(x, y)) = False Then
                                g.FillRectangle(solidtmpgraf1, rects2(x, y))
                            End If

                            If trafione2.Contains(rects2(x, y)) Then
                                g.FillRectangle(solidtmpgraf3, rects2(x, y))
                            End If

                        Next
                    Next
                    ' The panel now shows the fresh copy, while czystabitmapa2 keeps only
                    ' background and sunk ships.
                    DoubleBufferPanel6.BackgroundImage = czystabd
                    g.Dispose()
                    grafikaCzysta.Dispose()
                    Me.Refresh()
                    '' TU KONCZE RYSOWANIE
                    If czystrzelil = True Then
                        If czymamytrafienie = False Then
                            ' On a miss the turn passes. Gracz2Strzela runs the computer's whole
                            ' turn, including any flag changes it makes, before the assignments
                            ' below, so these values are the ones left afterwards; Timer4 then
                            ' slides its picture box toward x 139.
                            Gracz2Strzela(False)
                            My.Computer.Audio.Play(My.Resources.Hit, AudioPlayMode.Background)
                            zwingracza1 = True
                            zwingracza2 = False
                            gracz1trafil = False
                            Timer4.Start()
                            gracz2trafil = False

                        Else
                            My.Computer.Audio.Play(My.Resources.Bomb_SoundBible_com_891110113, AudioPlayMode.Background)
                            ' On a hit the player shoots again; Timer4 is started only on the
                            ' first hit of a streak, sliding its picture box toward x 311.
                            If gracz1trafil = False Then
                                gracz1trafil = True
                                Timer4.Start()
                            End If
                        End If

                        ' Runs after every counted shot, hit or miss, so the strip and the end
                        ' check see the newest trafione2.
                        generujstatkiGracza2()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Redraws the left fleet strip in DoubleBufferPanel7 with one icon per ship of kolekcjaStatkow
    ''' that still has an unhit cell, and ends the game when none is left. Icons are laid out by
    ''' type: the type-0 icon at half height on the left, type 1 along the top from the left, type 2
    ''' along the top from the right, and type 3 at half height from the right; each type's counter
    ''' sets the position of its next icon.
    ''' </summary>
    Private Sub generujstatkiGracza1()

        ' A new bitmap is made on every call, so icons of ships sunk since the last call are
        ' simply not drawn.
        Dim sb3 = New Bitmap(DoubleBufferPanel7.Width, DoubleBufferPanel7.Height)
        Dim g2 As Graphics = Graphics.FromImage(sb3)
        Dim trzymasztowce As Integer = 0
        Dim jednomasztowce As Integer = 0
        Dim dwumasztowce As Integer = 0
        Dim ileStatkow As Integer = 0
        ' A ship counts as afloat while any of its cells is missing from trafione. ileStatkow totals
        ' the afloat ships.
        For o As Integer = 1 To kolekcjaStatkow.Count
            Dim plywa As Boolean = False
            For s As Integer = 0 To kolekcjaStatkow(o).rect.count - 1
                If trafione.Contains(kolekcjaStatkow(o).rect(s)) = False Then
                    plywa = True
                    Exit For
                End If
            Next
            If plywa = True Then
                Dim statekk As Image
                If kolekcjaStatkow(o).statekFocus = 0 Then
                    ileStatkow += 1
                    statekk = My.Resources.statek4_mini
                    statekk.RotateFlip(RotateFlipType.Rotate270FlipX)
                    ' Type 0 has at most one ship, so its icon has a fixed place with no counter.
                    g2.DrawImage(statekk, 5, (sb3.Height \ 2))
                ElseIf kolekcjaStatkow(o).statekFocus = 1 Then
                    ileStatkow += 1
                    statekk = My.Resources.statek3_mini
                    statekk.RotateFlip(RotateFlipType.Rotate270FlipX)
                    ' Type 1 icons step right by the icon width plus 5 pixels, so the second one
                    ' starts at 5 + (width + 5).
                    g2.DrawImage(statekk, 5 + trzymasztowce * (statekk.Width + 5), 2)
                    trzymasztowce += 1
                ElseIf kolekcjaStatkow(o).statekFocus = 2 Then
                    ileStatkow += 1
                    statekk = My.Resources.Statek1_min
                    statekk.RotateFlip(RotateFlipType.Rotate270FlipX)
                    ' Type 2 icons start at the right edge and step left by one icon width with no
                    ' gap.
                    g2.DrawImage(statekk, sb3.Width - (statekk.Width) - (jednomasztowce * statekk.Width), 2)
                    jednomasztowce += 1
                ElseIf kolekcjaStatkow(o).statekFocus = 3 Then
                    ileStatkow += 1
                    statekk = My.Resources.statek2_mini
                    statekk.RotateFlip(RotateFlipType.Rotate270FlipX)
                    g2.DrawImage(statekk, sb3.Width - (statekk.Width) - (dwumasztowce * statekk.Width), (sb3.Height \ 2))
                    dwumasztowce += 1

                End If
            End If
        Next
        DoubleBufferPanel7.BackgroundImage = sb3
        g2.Dispose()
        ' ileStatkow counts afloat ships of every type, so zero means the left fleet is gone.
        If ileStatkow = 0 Then
            'przegrana Gracza pierwszego...
            definitywnykoniec = True
            ' definitywnykoniec has just been set, which stops Gracz2Strzela from firing again and
            ' blocks clicks on the right board; Timer7 slides PictureBox8 to x 499.
            Timer7.Start()
            Dim sbf As New Bitmap(czystabitmapa)
            Dim gs As Graphics = Graphics.FromImage(sbf)
            Dim solidtmpgraf As New SolidBrush(Color.FromArgb(60, 255, 0, 0))
            'RYSOWANIE PIERWSZEJ PLANSZY 
            For y As Integer = 0 To 9
                For x As Integer = 0 To 9
                    ' The three tests cover every cell exactly once: a cell is unshot, a hit or a
                    ' miss, because only water cells enter listapudlo. The whole left board ends
                    ' up under red squares.
                    If listapudlo.Contains(rects(x, y)) = False And trafione.Contains(rects(x, y)) = False Then
                        gs.FillRectangle(solidtmpgraf, rects(x, y))
                    End If

                    If trafione.Contains(rects(x, y)) = True Then
                        gs.FillRectangle(solidtmpgraf, rects(x, y))
                    End If

                    If listapudlo.Contains(rects(x, y)) = True Then
                        gs.FillRectangle(solidtmpgraf, rects(x, y))
                    End If
                Next
            Next
            DoubleBufferPanel1.BackgroundImage = sbf
            My.Computer.Audio.Play(My.Resources.Game_Start, AudioPlayMode.Background)
            gs.Dispose()
        Else
            'gra dalej leci..
        End If
    End Sub

    ''' <summary>
    ''' Mirror of generujstatkiGracza1 for kolekcjaStatkow2 and trafione2 in DoubleBufferPanel8:
    ''' icons are rotated the other way and laid out from the opposite sides. When no ship is afloat
    ''' it ends the game, starts Timer6 and disables the right board so no further clicks reach it.
    ''' </summary>
    Private Sub generujstatkiGracza2()

        Dim sb3 = New Bitmap(DoubleBufferPanel8.Width, DoubleBufferPanel8.Height)
        Dim g2 As Graphics = Graphics.FromImage(sb3)
        Dim trzymasztowce As Integer = 0
        Dim jednomasztowce As Integer = 0
        Dim dwumasztowce As Integer = 0
        Dim ileStatkow As Integer = 0

        For y As Integer = 1 To kolekcjaStatkow2.Count
            Dim czymamstatek As Boolean = False
            For s As Integer = 0 To kolekcjaStatkow2(y).rect.count - 1
                ' Ships of kolekcjaStatkow2 are never removed in this file, so each one is checked
                ' against trafione2 on every call.
                If trafione2.Contains(kolekcjaStatkow2(y).rect(s)) = False Then
                    czymamstatek = True
                    Exit For
                End If
            Next

            If czymamstatek Then
                Dim statekk As Image
                If kolekcjaStatkow2(y).statekFocus = 0 Then
                    ileStatkow += 1
                    statekk = My.Resources.statek4_mini
                    statekk.RotateFlip(RotateFlipType.Rotate90FlipX)
                    ' Type 0 has a fixed place 5 pixels from the right edge at half height.
                    g2.DrawImage(statekk, sb3.Width - statekk.Width - 5, (sb3.Height \ 2))
                ElseIf kolekcjaStatkow2(y).statekFocus = 1 Then
                    ileStatkow += 1
                    statekk = My.Resources.statek3_mini
                    statekk.RotateFlip(RotateFlipType.Rotate90FlipX)
                    ' Type 1 icons start 5 pixels from the right edge and step left by the icon
                    ' width plus 5.
                    g2.DrawImage(statekk, sb3.Width - statekk.Width - 5 - trzymasztowce * (statekk.Width + 5), 2)
                    trzymasztowce += 1
                ElseIf kolekcjaStatkow2(y).statekFocus = 2 Then
                    ileStatkow += 1
                    statekk = My.Resources.Statek1_min
                    statekk.RotateFlip(RotateFlipType.Rotate90FlipX)
                    g2.DrawImage(statekk, (jednomasztowce * statekk.Width), 2)
                    jednomasztowce += 1
                ElseIf kolekcjaStatkow2(y).statekFocus = 3 Then
                    ileStatkow += 1
                    statekk = My.Resources.statek2_mini
                    statekk.RotateFlip(RotateFlipType.Rotate90FlipX)
                    g2.DrawImage(statekk, (dwumasztowce * statekk.Width), (sb3.Height \ 2))
                    dwumasztowce += 1
                End If
            End If
        Next
        DoubleBufferPanel8.BackgroundImage = sb3
        g2.Dispose()

        If ileStatkow = 0 Then
            'przegrana Gracza drugiego...
            definitywnykoniec = True
            Timer6.Start()
            ' The final picture covers every right-board cell with a red square over
            ' czystabitmapa2, which by now shows every sunk ship.
            Dim sbf As New Bitmap(czystabitmapa2)
            Dim gs As Graphics = Graphics.FromImage(sbf)
            Dim solidtmpgraf As New SolidBrush(Color.FromArgb(60, 255, 0, 0))
            For y As Integer = 0 To 9
                For x As Integer = 0 To 9
                    If listapudlo2.Contains(rects2(x, y)) = False And trafione2.Contains(rects2(x, y)) = False Then
                        gs.FillRectangle(solidtmpgraf, rects2(x, y))
                    End If

                    If trafione2.Contains(rects2(x, y)) = True Then
                        gs.FillRectangle(solidtmpgraf, rects2(x, y))
                    End If

                    If listapudlo2.Contains(rects2(x, y)) = True Then
                        gs.FillRectangle(solidtmpgraf, rects2(x, y))
                    End If
                Next
            Next
            DoubleBufferPanel6.BackgroundImage = sbf
            DoubleBufferPanel6.Enabled = False
            My.Computer.Audio.Play(My.Resources.Game_Start, AudioPlayMode.Background)
            gs.Dispose()

        Else
            'gra dalej leci..
        End If

    End Sub

    ''' <summary>
    ''' Hands the turn to the player: re-enables the right board and redraws it from czystabitmapa2
    ''' with white squares on unshot cells and red ones on hits, the same picture
    ''' DoubleBufferPanel6_MouseClick draws after a shot.
    ''' </summary>
    Private Sub Gracz1Strzela()
        DoubleBufferPanel6.Enabled = True
        'PODGLAD 
        Dim sbf As New Bitmap(czystabitmapa2)
        Dim gs As Graphics = Graphics.FromImage(sbf)
        Dim solidtmpgraf1 As New SolidBrush(Color.FromArgb(60, 255, 255, 255))
        Dim solidtmpgraf3 As New SolidBrush(Color.FromArgb(60, 255, 0, 0))
        For y As Integer = 0 To 9
            For x As Integer = 0 To 9
                ' Misses stay bare background, so they show as uncovered cells.
                If listapudlo2.Contains(rects2(x, y)) = False And trafione2.Contains(rects2(x, y)) = False Then
                    gs.FillRectangle(solidtmpgraf1, rects2(x, y))
                End If

                If trafione2.Contains(rects2(x, y)) = True Then
                    gs.FillRectangle(solidtmpgraf3, rects2(x, y))
                End If
            Next
        Next
        DoubleBufferPanel6.BackgroundImage = sbf
        gs.Dispose()
        Me.Refresh()
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' The computer's turn on the left board. It picks a target cell, records it in trafione or
    ''' listapudlo, tracks hits on the current ship in listaTrafionych, removes a sunk ship from
    ''' kolekcjaStatkow, redraws the board and fleet strip, then hands over through Gracz1Strzela on
    ''' a miss or calls itself again on a hit. Each hit adds a new cell to trafione and the fleet
    ''' has 20 cells (4 + 2*3 + 4*1 + 3*2), so the recursion stops after at most 20 hits, or sooner
    ''' once definitywnykoniec is set.
    ''' </summary>
    Private Sub Gracz2Strzela(ByVal trafiony2 As Boolean)
        Me.Cursor = Cursors.Arrow
        ' Once the game is over the call only resets the cursor.
        If definitywnykoniec = False Then

            'TWORZENIE IMAGE'A 
            'STRZELA W SPOSOB LOSOWY ABY NIE TRAFIAC MIEJSC JUZ TRAFIONYCH I NIE STRZELA 2 RAZY W JEDNO MIEJSE 
            Dim forread As Rectangle
            Dim rectstrzal As Integer
            Dim rectstrzal2 As Integer
            ' With no pending hits the shot comes from a uniform random retry loop over unshot
            ' cells outside sunk-ship rings. It ends as long as such a cell remains, which holds
            ' while any ship is afloat, because ships never touch and so afloat cells never lie in
            ' a ring.
            If listaTrafionych.Count = 0 Then
                While 1 = 1
                    rectstrzal = ran.Next(0, 10)
                    rectstrzal2 = ran.Next(0, 10)
                    ' rects is indexed (first, second), so the same pair is the Point form used in
                    ' listaZatopionych.
                    forread = rects(rectstrzal, rectstrzal2)
                    If trafione.Contains(forread) = False And listapudlo.Contains(forread) = False Then
                        Dim pointer = New Point(rectstrzal, rectstrzal2)
                        Dim czymamy As Boolean = True
                        If listaZatopionych.Contains(pointer) Then
                            czymamy = False
                        End If
                        If czymamy = True Then
                            Exit While
                        End If
                    End If
                End While
            Else
                ' punkty is declared outside the loop, so each retry in the single-hit case
                ' appends the same neighbours again and their relative chances stay equal.
                Dim punkty As New List(Of Point)
                While 1 = 1
                    Dim tmpx As Integer
                    Dim tmpy As Integer
                    Dim punkt As Point
                    tmpx = ran.Next(0, 10)
                    tmpy = ran.Next(0, 10)

                    ' With two or more hits, the ship's axis comes from the first two entries. If
                    ' their first coordinates differ by one, the ship runs along the first index,
                    ' which is down the screen because rects maps the first index to Y. Otherwise
                    ' it runs along the second index. The shot goes one step past the newest hit
                    ' in the same direction. If that step would leave the board, the shot goes one
                    ' step before the first hit instead, and the list is reversed so that it stays
                    ' in line order. Example: hits (4,2),(5,2) aim at (6,2); hits (8,2),(9,2)
                    ' become [(9,2),(8,2)] and aim at (7,2).
                    If listaTrafionych.Count > 1 Then
                        ' warunek aby jesli jest wiecej niz jeden na karb 
                        If listaTrafionych(0).X + 1 = listaTrafionych(1).X Or listaTrafionych(0).X - 1 = listaTrafionych(1).X Then
                            'mamy pionowo
                            tmpy = listaTrafionych(listaTrafionych.Count - 1).Y
                            ' Direction of travel: when the second entry is one index above the
                            ' first, shots step +1 past the newest hit; otherwise they step -1.
                            If listaTrafionych(0).X + 1 = listaTrafionych(1).X Then
                                'mamy w prawo
                                If listaTrafionych(listaTrafionych.Count - 1).X + 1 > 9 Then
                                    'w prawo mamy przekroczenie w prawo 
                                    tmpx = listaTrafionych(0).X - 1
                                    listaTrafionych.Reverse()
                                Else
                                    tmpx = listaTrafionych(listaTrafionych.Count - 1).X + 1
                                End If
                            Else
                                'mamy w lewo 
                                If listaTrafionych(listaTrafionych.Count - 1).X - 1 < 0 Then
                                    'w lewo mamy przekroczenie
                                    tmpx = listaTrafionych(0).X + 1
                                    listaTrafionych.Reverse()
                                Else
                                    tmpx = listaTrafionych(listaTrafionych.Count - 1).X - 1
                                End If
                            End If
                        Else
                            ' On the second-index axis the first index is taken from the newest
                            ' hit and only the second index steps.
                            tmpx = listaTrafionych(listaTrafionych.Count - 1).X
                            'mamy w na dole bądz na gorze 
                            If listaTrafionych(0).Y + 1 = listaTrafionych(1).Y Then
                                'mamy na dole
                                If listaTrafionych(listaTrafionych.Count - 1).Y + 1 > 9 Then
                                    'w dole mamy przekroczenie na dole
                                    tmpy = listaTrafionych(0).Y - 1
                                    listaTrafionych.Reverse()
                                Else
                                    tmpy = listaTrafionych(listaTrafionych.Count - 1).Y + 1
                                End If
                            Else
                                'mamy na gorze 
                                If listaTrafionych(listaTrafionych.Count - 1).Y - 1 < 0 Then
                                    'przekroczenie
                                    tmpy = listaTrafionych(0).Y + 1
                                    listaTrafionych.Reverse()
                                Else
                                    tmpy = listaTrafionych(listaTrafionych.Count - 1).Y - 1
                                End If
                            End If
                        End If
                        ' If the aimed cell has already been fired at, or lies in a sunk ship's
                        ' ring, that end of the line is closed. The list is reversed so the oldest
                        ' hit becomes the newest, and the step is recomputed from it in the
                        ' opposite direction. Example: hits (4,2),(5,2) with a miss at (6,2)
                        ' become [(5,2),(4,2)] and the shot goes to (3,2).
                        If trafione.Contains(rects(tmpx, tmpy)) = True Or listapudlo.Contains(rects(tmpx, tmpy)) = True Or listaZatopionych.Contains(New Point(tmpx, tmpy)) Then
                            'jesli mamy pudlo albo trafienie to zwróc na to ze to jest warunek ze mamy statek cały zatopiony a przy nim pudla nie trafionego 
                            'musimy odwrócić kolejność w naszej liście trafionych 
                            listaTrafionych.Reverse()
                            'ponownie losujemy 

                            If listaTrafionych(0).X + 1 = listaTrafionych(1).X Or listaTrafionych(0).X - 1 = listaTrafionych(1).X Then
                                'mamy pionowo
                                tmpy = listaTrafionych(listaTrafionych.Count - 1).Y
                                ' After the reversal the first two entries run the other way, so
                                ' the same rule yields the opposite step from the new newest hit.
                                If listaTrafionych(0).X + 1 = listaTrafionych(1).X Then
                                    'mamy w prawo
                                    tmpx = listaTrafionych(listaTrafionych.Count - 1).X + 1
                                Else
                                    'mamy w lewo 
                                    tmpx = listaTrafionych(listaTrafionych.Count - 1).X - 1
                                End If
                            Else
                                tmpx = listaTrafionych(listaTrafionych.Count - 1).X
                                'mamy w na dole bądz na gorze 
                                If listaTrafionych(0).Y + 1 = listaTrafionych(1).Y Then
                                    'mamy na dole
                                    tmpy = listaTrafionych(listaTrafionych.Count - 1).Y + 1
                                Else
                                    'mamy na gorze 
                                    tmpy = listaTrafionych(listaTrafionych.Count - 1).Y - 1
                                End If
                            End If
                            'sprawdz czy przypadkiem powy¿sze nie stoi te¿ na pudle albo trafienie 
                            If tmpx < 0 OrElse tmpx > 9 OrElse tmpy < 0 OrElse tmpy > 9 OrElse trafione.Contains(rects(tmpx, tmpy)) = True OrElse listapudlo.Contains(rects(tmpx, tmpy)) = True OrElse listaZatopionych.Contains(New Point(tmpx, tmpy)) Then
                                tmpx = ran.Next(0, 10)
                                tmpy = ran.Next(0, 10)
                            End If
                        End If
                        punkt = New Point(tmpx, tmpy)
                    Else
                        ' warunek jeœli mamy wyszukac wyłacznie dookoła unikatowe pkt
                        If listaTrafionych(0).X - 1 >= 0 Then
                            If listapudlo.Contains(rects(listaTrafionych(0).X - 1, listaTrafionych(0).Y)) = False Then
                                punkty.Add(New Point((listaTrafionych(0).X - 1), listaTrafionych(0).Y))
                            End If
                        End If
                        If listaTrafionych(0).Y - 1 >= 0 Then
                            If listapudlo.Contains(rects(listaTrafionych(0).X, listaTrafionych(0).Y - 1)) = False Then
                                punkty.Add(New Point(listaTrafionych(0).X, listaTrafionych(0).Y - 1))
                            End If
                        End If
                        If listaTrafionych(0).X + 1 <= 9 Then
                            If listapudlo.Contains(rects(listaTrafionych(0).X + 1, listaTrafionych(0).Y)) = False Then
                                punkty.Add(New Point(listaTrafionych(0).X + 1, listaTrafionych(0).Y))
                            End If
                        End If
                        If listaTrafionych(0).Y + 1 <= 9 Then
                            If listapudlo.Contains(rects(listaTrafionych(0).X, listaTrafionych(0).Y + 1)) = False Then
                                punkty.Add(New Point(listaTrafionych(0).X, listaTrafionych(0).Y + 1))
                            End If
                        End If
                        '' wylosuj punkt w pasujace otoczenie 
                        punkt = punkty(ran.Next(0, punkty.Count))
                    End If
                    ' The chosen point indexes rects as (first index, second index), matching how
                    ' listaTrafionych stores hits.
                    forread = rects(punkt.X, punkt.Y)
                    If trafione.Contains(forread) = False And listapudlo.Contains(forread) = False Then
                        Dim czymamy As Boolean = True
                        If listaZatopionych.Contains(punkt) Then
                            czymamy = False
                        End If
                        If czymamy = True Then
                            Exit While
                        End If
                    End If
                End While
            End If
            'RYSOWANIE NOWEJ PLANSZY W  RAZIE TRAFIENIA 
            Dim sbf As New Bitmap(czystabitmapa)
            Dim gs As Graphics = Graphics.FromImage(sbf)
            Dim trafiony As Boolean = False
            Dim pudlo As Boolean = True
            ' identyfikatorstatku stays at 100 unless a ship sinks on this shot; with at most ten
            ' ships, 100 is never a valid Collection index.
            Dim identyfikatorstatku As Integer = 100 'default liczba niedostepna by graczja 
            ' Ship cells are matched by Location against the target. Exit For leaves only the
            ' inner loop over cells, which is enough because ships never share a cell.
            For i As Integer = 1 To kolekcjaStatkow.Count
                Dim s As Integer = kolekcjaStatkow(i).rect.count - 1
                For z As Integer = 0 To s
                    'jeœli rect jest rownant tak jak forread 
                    If kolekcjaStatkow(i).rect(z).location = forread.Location Then
                        'to jest to samo 
                        'teraz jego punkty dookola statku a potem cala figue 
                        trafiony = True
                        ' The same hit marker as on the right board, added to DoubleBufferPanel1
                        ' and to the shared listaPCB, so Timer8 animates both boards together.
                        Dim pcb As New PictureBox
                        pcb.Size = New Size(40, 40)
                        pcb.BackColor = Color.White
                        pcb.SizeMode = PictureBoxSizeMode.Zoom
                        pcb.Location = New Point((forread.Location.X), (forread.Location.Y))
                        pcb.BackColor = Color.Transparent
                        DoubleBufferPanel1.Controls.Add(pcb)
                        listaPCB.Add(pcb)

                        If Timer8.Enabled = False Then
                            Timer8.Start()
                        End If

                        ' trafione gets the target before the sinking test below, so the last hit
                        ' counts toward it.
                        trafione.Add(forread)
                        ' The hit's grid indices are recovered by searching rects for the
                        ' rectangle; ss2 is the first index and ss the second, giving Point(first,
                        ' second).
                        For ss As Integer = 0 To 9
                            For ss2 As Integer = 0 To 9
                                If rects(ss2, ss) = forread Then
                                    listaTrafionych.Add(New Point(ss2, ss))
                                End If
                            Next
                        Next
                        'sprawdz satuc czy jest cały zastrzelony 
                        Dim czystatekzat As Boolean = True
                        Dim m As Integer = kolekcjaStatkow(i).rect.count - 1
                        For s9 As Integer = 0 To m
                            If trafione.Contains(kolekcjaStatkow(i).rect(s9)) Then
                            Else
                                czystatekzat = False
                                Exit For
                            End If
                        Next
                        ' On sinking, each hit is joined by its eight neighbours. The For bound is
                        ' evaluated once at loop start, so only the original hits are expanded,
                        ' not the points appended during the loop. Example: a one-cell ship at
                        ' (0,0) yields (0,0) plus
                        ' (1,0),(0,1),(-1,0),(0,-1),(1,1),(1,-1),(-1,-1),(-1,1).
                        If czystatekzat = True Then
                            For iterator As Integer = 0 To listaTrafionych.Count - 1
                                listaTrafionych.Add(New Point(listaTrafionych(iterator).X + 1, listaTrafionych(iterator).Y))
                                listaTrafionych.Add(New Point(listaTrafionych(iterator).X, listaTrafionych(iterator).Y + 1))
                                listaTrafionych.Add(New Point(listaTrafionych(iterator).X - 1, listaTrafionych(iterator).Y))
                                listaTrafionych.Add(New Point(listaTrafionych(iterator).X, listaTrafionych(iterator).Y - 1))

                                listaTrafionych.Add(New Point(listaTrafionych(iterator).X + 1, listaTrafionych(iterator).Y + 1))
                                listaTrafionych.Add(New Point(listaTrafionych(iterator).X + 1, listaTrafionych(iterator).Y - 1))
                                listaTrafionych.Add(New Point(listaTrafionych(iterator).X - 1, listaTrafionych(iterator).Y - 1))
                                listaTrafionych.Add(New Point(listaTrafionych(iterator).X - 1, listaTrafionych(iterator).Y + 1))
                            Next
                            ' All of these go into listaZatopionych, so no later shot targets the
                            ' sunk ship or its ring.
                            listaZatopionych.AddRange(listaTrafionych)
                            identyfikatorstatku = i
                        End If
                        pudlo = False
                        Exit For
                    End If
                Next
            Next
            ' pudlo stays True only when no ship cell matched, so only water cells ever enter
            ' listapudlo.
            If pudlo = True Then
                listapudlo.Add(forread)
            End If
            ' Removing the sunk ship keeps it out of later hit checks and fleet counts, and
            ' clearing listaTrafionych sends the next shot back to the random search. The removal
            ' happens after the loop, so the indices used inside it stay valid.
            If identyfikatorstatku <> 100 Then
                kolekcjaStatkow.Remove(identyfikatorstatku)
                listaTrafionych.Clear()
            End If

            'solidbrush
            Dim solidtmpgraf As New SolidBrush(Color.FromArgb(60, 255, 0, 0))
            Dim solidtmpgraf1 As New SolidBrush(Color.FromArgb(60, 255, 255, 255))
            'RYSOWANIE PIERWSZEJ PLANSZY 
            For y As Integer = 0 To 9
                For x As Integer = 0 To 9
                    ' Player one's ship cells stay uncovered unless hit, so their images show
                    ' through; unshot water cells get white squares, hits red ones and misses
                    ' nothing.
                    If listapudlo.Contains(rects(x, y)) = False And trafione.Contains(rects(x, y)) = False Then
                        If isShipPart(x, y) = False Then
                            gs.FillRectangle(solidtmpgraf1, rects(x, y))
                        End If

                    End If

                    If trafione.Contains(rects(x, y)) = True Then
                        gs.FillRectangle(solidtmpgraf, rects(x, y))
                    End If
                Next
            Next
            DoubleBufferPanel1.BackgroundImage = sbf
            gs.Dispose()
            Me.Refresh()
            ' The fleet strip is refreshed before the next turn is decided, so a sinking that ends
            ' the game sets definitywnykoniec before the recursive call below runs.
            generujstatkiGracza1()
            If trafiony = False Then
                'strzela gracz1 do gracza 2 
                Gracz1Strzela()
                ' On a miss the player gets the turn; Gracz1Strzela has just re-enabled the right
                ' board.
                My.Computer.Audio.Play(My.Resources.Hit, AudioPlayMode.Background)
                zwingracza1 = False
                zwingracza2 = True
                gracz1trafil = False
                gracz2trafil = False

            Else
                ' WaitToComplete blocks until the sound ends, which paces the computer's
                ' consecutive shots before it fires again.
                My.Computer.Audio.Play(My.Resources.Bomb_SoundBible_com_891110113, AudioPlayMode.WaitToComplete)
                Gracz2Strzela(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing this form shows menuForm again.
    ''' </summary>
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        menuForm.Show()
    End Sub

    ''' <summary>
    ''' Same rules as sprawdezczymozna for the right board, with type and orientation passed in and
    ''' without touching any selector panel. The parameter statekFocus hides the field of the same
    ''' name, so the form's current type is not read here.
    ''' </summary>
    Public Function sprawdezczymozna2(ByVal i As Integer, ByVal j As Integer, ByVal statekFocus As Integer, ByVal pozycjaStatku2 As Integer) As Boolean
        Dim ileTegoTypu As Integer = 0
        For l As Integer = 1 To kolekcjaStatkow2.Count
            If statekFocus = 0 Then
                If kolekcjaStatkow2(l).statekFocus = 0 Then
                    Return True
                End If
            End If
            If statekFocus = 1 Then
                If kolekcjaStatkow2(l).statekFocus = 1 Then
                    ileTegoTypu += 1
                End If
                If ileTegoTypu = 2 Then
                    Return True
                End If
            End If
            If statekFocus = 2 Then
                If kolekcjaStatkow2(l).statekFocus = 2 Then
                    ileTegoTypu += 1
                End If
                If ileTegoTypu = 4 Then
                    Return True
                End If
            End If
            If statekFocus = 3 Then
                If kolekcjaStatkow2(l).statekFocus = 3 Then
                    ileTegoTypu += 1
                End If
                If ileTegoTypu = 3 Then
                    Return True
                End If

            End If
        Next
        If statekFocus = 2 Then
            If rectsgranicy2(i, j) = False Then
                Return False
            Else
                Return True
            End If
        ElseIf statekFocus = 3 Then
            If pozycjaStatku2 = 0 Or pozycjaStatku2 = 2 Then
                If ((i + 1) <= 9) Then
                    If rectsgranicy2(i, j) = False And rectsgranicy2(i + 1, j) = False Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                ' Example: type 3, orientation 1, anchor (4,9) is refused because j + 1 = 10 is
                ' off the board.
                If ((j + 1) <= 9) Then
                    If rectsgranicy2(i, j + 1) = False And rectsgranicy2(i, j) = False Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
        ElseIf statekFocus = 1 Then
            If pozycjaStatku2 = 0 Or pozycjaStatku2 = 2 Then
                If ((i + 2) <= 9) Then
                    If rectsgranicy2(i, j) = False And rectsgranicy2(i + 1, j) = False And rectsgranicy2(i + 2, j) = False Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                If ((j + 2) <= 9) Then
                    If rectsgranicy2(i, j + 1) = False And rectsgranicy2(i, j) = False And rectsgranicy2(i, j + 2) = False Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
        ElseIf statekFocus = 0 Then
            If pozycjaStatku2 = 0 Or pozycjaStatku2 = 2 Then
                If ((i + 3) <= 9) Then
                    If rectsgranicy2(i, j) = False And rectsgranicy2(i + 1, j) = False And rectsgranicy2(i + 2, j) = False And rectsgranicy2(i + 3, j) = False Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                If ((j + 3) <= 9) Then
                    If rectsgranicy2(i, j + 1) = False And rectsgranicy2(i, j) = False And rectsgranicy2(i, j + 2) = False And rectsgranicy2(i, j + 3) = False Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Same marking as blokujPanele, on rectsgranicy2 and isShipPart2, with type and orientation
    ''' passed in. Like the left version it writes ship cells without bounds checks, so callers must
    ''' first get False from sprawdezczymozna2 for the same arguments.
    ''' </summary>
    Public Sub blokujPanele2(ByVal x As Integer, ByVal y As Integer, ByVal statekFocus2 As Integer, ByVal pozycjaStatku2 As Integer)
        'BLOKOWANIE MIEJSC OBOK STATKÓW 
        If statekFocus2 = 2 Then
            rectsgranicy2(x, y) = True
            isShipPart2(x, y) = True
            If (x + 1) > 9 Then
                'do nothing 
            Else
                rectsgranicy2(x + 1, y) = True
            End If
            If (x - 1) < 0 Then
                'do nothing 
            Else
                rectsgranicy2(x - 1, y) = True
            End If
            If (y - 1) < 0 Then
                'do nothing 
            Else
                rectsgranicy2(x, y - 1) = True
            End If
            If (y + 1) > 9 Then
                'do nothing 
            Else
                rectsgranicy2(x, y + 1) = True
            End If

            If (((x + 1) <= 9) And ((y - 1) >= 0)) Then
                rectsgranicy2(x + 1, y - 1) = True
            End If
            If (((x - 1) >= 0) And ((y - 1) >= 0)) Then
                rectsgranicy2(x - 1, y - 1) = True
            End If
            If (((x - 1) >= 0) And ((y + 1) <= 9)) Then
                rectsgranicy2(x - 1, y + 1) = True
            End If

            If (((y + 1) <= 9) And ((x + 1) <= 9)) Then
                rectsgranicy2(x + 1, y + 1) = True
            End If

            'JESLI STATEK TO PIERWSZY - W ODPOWIEDNICH MIEJSACH WEZME PIERWSZY 
        ElseIf statekFocus2 = 3 Then
            'follow pattern and block ' CASE PIERWSZY DODAJEMY PARAMETRY 
            rectsgranicy2(x, y) = True
            isShipPart2(x, y) = True
            ' Orientations 0 and 2 extend along the first index, as on the left board.
            If pozycjaStatku2 = 0 Or pozycjaStatku2 = 2 Then
                rectsgranicy2(x + 1, y) = True
                isShipPart2(x + 1, y) = True
                If (y + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy2(x, y + 1) = True
                    rectsgranicy2(x + 1, y + 1) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy2(x, y - 1) = True
                    rectsgranicy2(x + 1, y - 1) = True
                End If
                If (x + 2) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy2(x + 2, y) = True
                End If
                If (((x + 2) <= 9) And ((y + 1) <= 9)) Then
                    rectsgranicy2(x + 2, y + 1) = True
                End If
                If (((x + 2) <= 9) And ((y - 1) >= 0)) Then
                    rectsgranicy2(x + 2, y - 1) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy2(x - 1, y) = True
                End If
                If (((x - 1) >= 0) And ((y + 1) <= 9)) Then
                    rectsgranicy2(x - 1, y + 1) = True
                End If
                If (((x - 1) >= 0) And ((y - 1) >= 0)) Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
            Else
                rectsgranicy2(x, y + 1) = True
                isShipPart2(x, y + 1) = True
                If (x + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy2(x + 1, y) = True
                    rectsgranicy2(x + 1, y + 1) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy2(x - 1, y) = True
                    rectsgranicy2(x - 1, y + 1) = True
                End If

                If (y + 2) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy2(x, y + 2) = True
                End If
                If (((y + 2) <= 9) And ((x - 1) >= 0)) Then
                    rectsgranicy2(x - 1, y + 2) = True
                End If
                If (((y + 2) <= 9) And ((x + 1) <= 9)) Then
                    rectsgranicy2(x + 1, y + 2) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy2(x, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x - 1) >= 0)) Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x + 1) <= 9)) Then
                    rectsgranicy2(x + 1, y - 1) = True
                End If

            End If
        ElseIf statekFocus2 = 1 Then
            rectsgranicy2(x, y) = True
            isShipPart2(x, y) = True

            If pozycjaStatku2 = 0 Or pozycjaStatku2 = 2 Then
                rectsgranicy2(x + 1, y) = True
                isShipPart2(x + 1, y) = True
                rectsgranicy2(x + 2, y) = True
                isShipPart2(x + 2, y) = True
                If (y + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy2(x, y + 1) = True
                    rectsgranicy2(x + 1, y + 1) = True
                    rectsgranicy2(x + 2, y + 1) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy2(x, y - 1) = True
                    rectsgranicy2(x + 1, y - 1) = True
                    rectsgranicy2(x + 2, y - 1) = True
                End If
                If (x + 3) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy2(x + 3, y) = True
                End If
                If (((x + 3) <= 9) And ((y + 1) <= 9)) Then
                    rectsgranicy2(x + 3, y + 1) = True
                End If
                If (((x + 3) <= 9) And ((y - 1) >= 0)) Then
                    rectsgranicy2(x + 3, y - 1) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy2(x - 1, y) = True
                End If
                If (((x - 1) >= 0) And ((y + 1) <= 9)) Then
                    rectsgranicy2(x - 1, y + 1) = True
                End If
                If (((x - 1) >= 0) And ((y - 1) >= 0)) Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
            Else
                rectsgranicy2(x, y + 1) = True
                isShipPart2(x, y + 1) = True
                rectsgranicy2(x, y + 2) = True
                isShipPart2(x, y + 2) = True
                If (x + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy2(x + 1, y) = True
                    rectsgranicy2(x + 1, y + 1) = True
                    rectsgranicy2(x + 1, y + 2) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy2(x - 1, y) = True
                    rectsgranicy2(x - 1, y + 1) = True
                    rectsgranicy2(x - 1, y + 2) = True
                End If
                If (y + 3) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy2(x, y + 3) = True
                End If
                If (((y + 3) <= 9) And ((x - 1) >= 0)) Then
                    rectsgranicy2(x - 1, y + 3) = True
                End If
                If (((y + 3) <= 9) And ((x + 1) <= 9)) Then
                    rectsgranicy2(x + 1, y + 3) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy2(x, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x - 1) >= 0)) Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x + 1) <= 9)) Then
                    rectsgranicy2(x + 1, y - 1) = True
                End If
            End If
        ElseIf statekFocus2 = 0 Then
            rectsgranicy2(x, y) = True
            isShipPart2(x, y) = True

            If pozycjaStatku2 = 0 Or pozycjaStatku2 = 2 Then
                rectsgranicy2(x + 1, y) = True
                isShipPart2(x + 1, y) = True
                rectsgranicy2(x + 2, y) = True
                isShipPart2(x + 2, y) = True
                rectsgranicy2(x + 3, y) = True
                isShipPart2(x + 3, y) = True
                If (y + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy2(x, y + 1) = True
                    rectsgranicy2(x + 1, y + 1) = True
                    rectsgranicy2(x + 2, y + 1) = True
                    rectsgranicy2(x + 3, y + 1) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy2(x, y - 1) = True
                    rectsgranicy2(x + 1, y - 1) = True
                    rectsgranicy2(x + 2, y - 1) = True
                    rectsgranicy2(x + 3, y - 1) = True
                End If
                If (x + 4) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy2(x + 4, y) = True
                End If
                If (((x + 4) <= 9) And ((y + 1) <= 9)) Then
                    rectsgranicy2(x + 4, y + 1) = True
                End If
                If (((x + 4) <= 9) And ((y - 1) >= 0)) Then
                    rectsgranicy2(x + 4, y - 1) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy2(x - 1, y) = True
                End If
                If (((x - 1) >= 0) And ((y + 1) <= 9)) Then
                    rectsgranicy2(x - 1, y + 1) = True
                End If
                If (((x - 1) >= 0) And ((y - 1) >= 0)) Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
            Else
                rectsgranicy2(x, y + 1) = True
                isShipPart2(x, y + 1) = True
                rectsgranicy2(x, y + 2) = True
                isShipPart2(x, y + 2) = True
                rectsgranicy2(x, y + 3) = True
                isShipPart2(x, y + 3) = True
                If (x + 1) > 9 Then
                    'do nothing
                Else
                    rectsgranicy2(x + 1, y) = True
                    rectsgranicy2(x + 1, y + 1) = True
                    rectsgranicy2(x + 1, y + 2) = True
                    rectsgranicy2(x + 1, y + 3) = True
                End If
                If (x - 1) < 0 Then
                    'do nothing
                Else
                    rectsgranicy2(x - 1, y) = True
                    rectsgranicy2(x - 1, y + 1) = True
                    rectsgranicy2(x - 1, y + 2) = True
                    rectsgranicy2(x - 1, y + 3) = True
                End If
                If (y + 4) > 9 Then
                    'do nothing 
                Else
                    rectsgranicy2(x, y + 4) = True
                End If
                If (((y + 4) <= 9) And ((x - 1) >= 0)) Then
                    rectsgranicy2(x - 1, y + 4) = True
                End If
                If (((y + 4) <= 9) And ((x + 1) <= 9)) Then
                    rectsgranicy2(x + 1, y + 4) = True
                End If
                If (y - 1) < 0 Then
                    'do nothing 
                Else
                    rectsgranicy2(x, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x - 1) >= 0)) Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
                If (((y - 1) >= 0) And ((x + 1) <= 9)) Then
                    rectsgranicy2(x + 1, y - 1) = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' One placed ship: rect lists its cells anchor first, statekFocus holds its type 0 to 3, and
    ''' mojObrazek holds the rotated image drawn at rect(0). As a Structure it is copied when it is
    ''' added to a Collection.
    ''' </summary>
    Private Structure warship
        Public rect As List(Of Rectangle)
        Public statekFocus As Integer
        Public mojObrazek As Image
    End Structure

    ''' <summary>
    ''' Public structure with the same members as warship; items of kolekcjaStatkow2 are read by
    ''' member name, so they need rect, statekFocus and mojObrazek.
    ''' </summary>
    Public Structure warship2
        Public rect As List(Of Rectangle)
        Public statekFocus As Integer
        Public mojObrazek As Image
    End Structure

    ''' <summary>
    ''' Ends placement and starts play: graZaczeta turns off the placement handlers and turns on
    ''' shooting, a new Class1's rozluzstatki is called, the selector controls are hidden, and
    ''' Timer1 starts the opening animation.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        graZaczeta = True
        Dim gramy As Class1 = New Class1()
        gramy.rozluzstatki()

        'TYMCZASOWO WYŁACZAM RYSOWANIE 
        DoubleBufferPanel5.Visible = False
        Label1.Visible = False
        DoubleBufferPanel4.Visible = False
        Label2.Visible = False
        DoubleBufferPanel3.Visible = False
        Label3.Visible = False
        DoubleBufferPanel2.Visible = False
        Label4.Visible = False
        Button3.Visible = False

        ' Restoring bitglowna drops any preview overlay left by the last mouse move.
        DoubleBufferPanel1.BackgroundImage = bitglowna
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Opening animation in two phases. First both boards move 10 pixels toward each other per tick
    ''' until they meet; then they move 5 pixels apart per tick with a 3-pixel up-and-down shake
    ''' until the left board is back at x 13, where both are snapped into place and play starts.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If zderzenie = False Then
            DoubleBufferPanel1.Location = New Point(DoubleBufferPanel1.Location.X + 10, DoubleBufferPanel1.Location.Y)
            DoubleBufferPanel6.Location = New Point(DoubleBufferPanel6.Location.X - 10, DoubleBufferPanel6.Location.Y)
            ' Meeting means the right board's left edge is within one pixel of the left board's
            ' right edge.
            If (DoubleBufferPanel6.Location.X - 1) <= (DoubleBufferPanel1.Location.X + DoubleBufferPanel1.Width) Then
                zderzenie = True
                My.Computer.Audio.Play(My.Resources.Bomb_SoundBible_com_891110113, AudioPlayMode.Background)
            End If
        Else
            ' At the end both boards go to fixed positions, are enabled and have their fleet
            ' strips drawn, and a draw of 0 to 99 picks the first shooter: below 50, about half
            ' the time, the player; otherwise the computer's turn runs at once.
            If DoubleBufferPanel1.Location.X <= 13 Then
                Timer1.Stop()
                DoubleBufferPanel1.Location = New Point(13, 13)
                DoubleBufferPanel1.Enabled = True
                DoubleBufferPanel6.Location = New Point(666, 13)
                DoubleBufferPanel6.Enabled = True
                generujstatkiGracza1()
                generujstatkiGracza2()
                Dim kto As Integer = ran.Next(0, 100)
                If kto < 50 Then
                    'strzela gracz1 jesli 
                    Gracz1Strzela()
                    Timer2.Start()
                Else
                    Gracz2Strzela(False)
                End If
                Timer2.Start()
            Else
                DoubleBufferPanel1.Location = New Point(DoubleBufferPanel1.Location.X - 5, DoubleBufferPanel1.Location.Y)
                DoubleBufferPanel6.Location = New Point(DoubleBufferPanel6.Location.X + 5, DoubleBufferPanel6.Location.Y)
                ' tikacz alternates the vertical step, so the boards go up 3 and down 3 on
                ' alternate ticks; it starts False, so the first step is upward.
                If tikacz = True Then
                    DoubleBufferPanel1.Location = New Point(DoubleBufferPanel1.Location.X, DoubleBufferPanel1.Location.Y + 3)
                    DoubleBufferPanel6.Location = New Point(DoubleBufferPanel6.Location.X, DoubleBufferPanel6.Location.Y + 3)
                    tikacz = False
                Else
                    DoubleBufferPanel1.Location = New Point(DoubleBufferPanel1.Location.X, DoubleBufferPanel1.Location.Y - 3)
                    DoubleBufferPanel6.Location = New Point(DoubleBufferPanel6.Location.X, DoubleBufferPanel6.Location.Y - 3)
                    tikacz = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slides PictureBox1 and PictureBox2 20 pixels per tick, left to x 139 when zwingracza1 is
    ''' True and otherwise right to x 311, then snaps both to exact positions and stops.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If zwingracza1 = True Then
            PictureBox1.Location = New Point(PictureBox1.Location.X - 20, PictureBox1.Location.Y)
            PictureBox2.Location = New Point(PictureBox2.Location.X - 20, PictureBox2.Location.Y)
            If (PictureBox1.Location.X <= 139) Then
                Timer2.Stop()
                PictureBox1.Location = New Point(139, 18)
                PictureBox2.Location = New Point(139, 269)
            End If
        Else
            PictureBox1.Location = New Point(PictureBox1.Location.X + 20, PictureBox1.Location.Y)
            PictureBox2.Location = New Point(PictureBox2.Location.X + 20, PictureBox2.Location.Y)
            If (PictureBox1.Location.X >= 311) Then
                Timer2.Stop()
                PictureBox1.Location = New Point(311, 18)
                PictureBox2.Location = New Point(311, 269)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Slides PictureBox3 right to x 311 while gracz1trafil is True, otherwise left to x 139.
    ''' </summary>
    Private Sub Timer4_Tick(sender As Object, e As EventArgs) Handles Timer4.Tick
        If gracz1trafil = True Then
            PictureBox3.Location = New Point(PictureBox3.Location.X + 20, PictureBox3.Location.Y)
            If (PictureBox3.Location.X >= 311) Then
                Timer4.Stop()
                PictureBox3.Location = New Point(311, 380)
            End If
        Else
            PictureBox3.Location = New Point(PictureBox3.Location.X - 20, PictureBox3.Location.Y)
            If (PictureBox3.Location.X <= 139) Then
                Timer4.Stop()
                PictureBox3.Location = New Point(139, 380)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Started when the right fleet is gone: slides PictureBox7 right to x 311.
    ''' </summary>
    Private Sub Timer6_Tick(sender As Object, e As EventArgs) Handles Timer6.Tick
        PictureBox7.Location = New Point(PictureBox7.Location.X + 20, PictureBox7.Location.Y)
        If (PictureBox7.Location.X >= 311) Then
            Timer6.Stop()
            PictureBox7.Location = New Point(311, 158)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of Timer2 for PictureBox6 and PictureBox4 between x 499 and 671, driven by
    ''' zwingracza2.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        If zwingracza2 = True Then
            PictureBox6.Location = New Point(PictureBox6.Location.X + 20, PictureBox6.Location.Y)
            PictureBox4.Location = New Point(PictureBox4.Location.X + 20, PictureBox4.Location.Y)
            If (PictureBox6.Location.X >= 671) Then
                Timer3.Stop()
                PictureBox6.Location = New Point(671, 18)
                PictureBox4.Location = New Point(671, 269)
            End If
        Else
            PictureBox6.Location = New Point(PictureBox6.Location.X - 20, PictureBox6.Location.Y)
            PictureBox4.Location = New Point(PictureBox4.Location.X - 20, PictureBox4.Location.Y)
            If (PictureBox6.Location.X <= 499) Then
                Timer3.Stop()
                PictureBox6.Location = New Point(499, 18)
                PictureBox4.Location = New Point(499, 269)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Slides PictureBox5 left to x 499 while gracz2trafil is True, otherwise right to x 671.
    ''' </summary>
    Private Sub Timer5_Tick(sender As Object, e As EventArgs) Handles Timer5.Tick
        If gracz2trafil = True Then
            PictureBox5.Location = New Point(PictureBox5.Location.X - 20, PictureBox5.Location.Y)
            If (PictureBox5.Location.X <= 499) Then
                Timer5.Stop()
                PictureBox5.Location = New Point(499, 380)
            End If
        Else
            PictureBox5.Location = New Point(PictureBox5.Location.X + 20, PictureBox5.Location.Y)
            If (PictureBox5.Location.X >= 671) Then
                Timer5.Stop()
                PictureBox5.Location = New Point(671, 380)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Started when the left fleet is gone: slides PictureBox8 left to x 499.
    ''' </summary>
    Private Sub Timer7_Tick(sender As Object, e As EventArgs) Handles Timer7.Tick
        PictureBox8.Location = New Point(PictureBox8.Location.X - 20, PictureBox8.Location.Y)
        If (PictureBox8.Location.X <= 499) Then
            Timer7.Stop()
            PictureBox8.Location = New Point(499, 158)
        End If
    End Sub

    Private Sub DoubleBufferPanel7_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Cycles every hit marker through frames 0 to 16. The tests run from 16 down to 0, so a
    ''' block's increment is not seen by any block run earlier in the same tick, and one frame is
    ''' shown per tick. At 16 the reset to 0 lets the last block run as well, so that tick ends on
    ''' frame 0 with the counter at 1.
    ''' </summary>
    Private Sub Timer8_Tick(sender As Object, e As EventArgs) Handles Timer8.Tick
        If licznikgifow = 16 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_16_delay_0_01s
            Next
            licznikgifow = 0
        End If
        If licznikgifow = 15 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_15_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 14 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_14_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 13 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_13_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 12 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_12_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 11 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_11_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 10 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_10_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 9 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_9_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 8 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_8_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 7 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_7_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 6 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_6_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 5 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_5_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 4 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_4_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 3 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_3_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 2 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_2_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 1 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_1_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 0 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB(i).Image = My.Resources.frame_0_delay_0_01s
            Next
            licznikgifow += 1
        End If
    End Sub
End Class
