''' <summary>
''' Runs a two-player ship game: each board receives ten ships, an intro animation plays, and shots
''' are then clicked on the enabled board until a fleet is gone. Board state comes in two sets,
''' unsuffixed for DoubleBufferPanel1 and suffixed 2 for DoubleBufferPanel6, while statekFocus, the
''' selector panels and graZaczeta are shared. During setup the mouse handlers colour a preview by
''' sprawdezczymozna's verdict, and a left click marks cells through blokujPanele and stores a
''' warship record; Button1, Button2 and Button3 then lead to Timer1. In play a miss swaps the
''' enabled board through Gracz1Strzela or Gracz2Strzela, a hit keeps it, and generujstatkiGracza1/2
''' redraw the fleet strips and detect the end.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Setup image for board 1: background, translucent grid cells and every ship committed by a
    ''' left click. Each preview is drawn on a copy, so this base only changes when a ship is
    ''' placed. At 478 px it holds the grid, whose last cell starts at 10 + 46*9 = 424 and ends at
    ''' 465.
    ''' </summary>
    Dim bitglowna As New Bitmap(478, 478)
    ''' <summary>
    ''' Background plus grid without ships. Button1 puts it on board 1 so the placed fleet is no
    ''' longer visible once setup moves on.
    ''' </summary>
    Dim bitglownaGry As New Bitmap(478, 478)
    ''' <summary>
    ''' Background only, with no grid. Every shot redraws board 1 from a copy of it, and a sunk ship
    ''' is drawn onto it directly, so that ship stays visible on all later redraws.
    ''' </summary>
    Dim czystabitmapa As New Bitmap(478, 478)
    ''' <summary>
    ''' Cells of board 1 fired at without hitting a ship. Lookups use Rectangle value equality, so
    ''' stored entries must come from rects for Contains to match them.
    ''' </summary>
    Dim listapudlo As New List(Of Rectangle)
    ''' <summary>
    ''' Cells of board 1 that were hit. A ship counts as sunk once all its cells are in here, and
    ''' generujstatkiGracza1 then drops it from the fleet strip.
    ''' </summary>
    Dim trafione As New List(Of Rectangle)
    ''' <summary>
    ''' Holds board 1's warship values in a 1-based Collection; items come back as Object, so
    ''' members such as rect and statekFocus are read late-bound. Its Count drives both the quota
    ''' checks and the ten-ship finish.
    ''' </summary>
    Dim kolekcjaStatkow As Collection 'czesc wspolna
    ''' <summary>
    ''' rects holds each cell's pixel rectangle. rectsgranicy holds ship cells plus the ring that
    ''' blocks new ships. isShipPart holds ship cells only, and previews skip them.
    ''' </summary>
    Dim rects(,) As Rectangle
    ''' <summary>
    ''' Both arrays use the (row, col) indexing of rects, are only ever set to True by blokujPanele,
    ''' and are recreated all False by initRectangles.
    ''' </summary>
    Dim rectsgranicy(,) As Boolean
    Dim isShipPart(,) As Boolean
    ''' <summary>
    ''' One generator serves both boards' background draws and the first-turn draw in Timer1.
    ''' </summary>
    Dim ran As New Random
    ''' <summary>
    ''' Orientation 0 to 3 for board 1. Values 0 and 2 lay a ship's cells down the column (row + 1,
    ''' row + 2, ...), 1 and 3 along the row (col + 1, ...). The wheel steps it cyclically; a
    ''' selector panel click puts it back to 0.
    ''' </summary>
    Dim pozycjaStatku As Integer = 0
    ''' <summary>
    ''' Set by the handlers to whether the latest pointer update found a cell that got a preview
    ''' (setup) or an unfired cell (play), alongside the Hand cursor.
    ''' </summary>
    Dim jestemwedycji As Boolean = False
    ''' <summary>
    ''' Image for the current statekFocus; right click and the selector panels change the two
    ''' together, so the preview shows the type being placed.
    ''' </summary>
    Dim wybranyStatek As Image = My.Resources.statek4_mini
    ''' <summary>
    ''' Holds the verdict of the latest preview: True only when sprawdezczymozna returned False for
    ''' the cell under the pointer. A left click places a ship only while it is True, so placement
    ''' relies on a preview having run for that cell.
    ''' </summary>
    Dim allowleftclick As Boolean = True
    ''' <summary>
    ''' False during setup, where the mouse handlers place ships; True from the moment board 2 has
    ''' ten ships, after which both boards' handlers treat clicks as shots.
    ''' </summary>
    Dim graZaczeta As Boolean = False
    ''' <summary>
    ''' Current ship type, shared by both boards' setup. From the cells the click handlers add: type
    ''' 0 has four cells, 1 three, 2 one and 3 two. Quotas in sprawdezczymozna are 1, 2, 4 and 3,
    ''' adding up to the ten ships that finish a fleet.
    ''' </summary>
    Dim statekFocus As Integer = 0
    ''' <summary>
    ''' True while board 1 is being set up; Button1 clears it so the mouse wheel redraws the preview
    ''' on board 6 instead.
    ''' </summary>
    Dim ukladagracz1 As Boolean = True


    ''' <summary>
    ''' From here on the fields mirror the ones above for board 2 on DoubleBufferPanel6. Only its
    ''' grid geometry differs: initRectangles2 starts cells at 12 px with 40-px sides.
    ''' </summary>
    Dim bitglowna2 As New Bitmap(478, 478)
    ''' <summary>
    ''' Grid-only image of board 6, shown by Button2 to hide board 2's ships.
    ''' </summary>
    Dim bitglownaGry2 As New Bitmap(478, 478)
    ''' <summary>
    ''' Clean background of board 6; sunk board 2 ships are drawn into it during play.
    ''' </summary>
    Dim czystabitmapa2 As New Bitmap(478, 478)
    ''' <summary>
    ''' Miss cells of board 6, filled from rects2 entries.
    ''' </summary>
    Dim listapudlo2 As New List(Of Rectangle)
    ''' <summary>
    ''' Hit cells of board 6; sinking and the fleet strip of board 2 are judged from it.
    ''' </summary>
    Dim trafione2 As New List(Of Rectangle)
    ''' <summary>
    ''' Board 2's warship2 records in a 1-based Collection.
    ''' </summary>
    Dim kolekcjaStatkow2 As Collection
    ''' <summary>
    ''' Orientation of board 2; the wheel steps it together with pozycjaStatku.
    ''' </summary>
    Dim pozycjaStatku2 As Integer = 0
    Dim jestemwedycji2 As Boolean = False
    Dim wybranyStatek2 As Image = My.Resources.statek4_mini
    ''' <summary>
    ''' Left-click gate for board 2, set by its previews the same way as allowleftclick.
    ''' </summary>
    Dim allowleftclick2 As Boolean = True
    ''' <summary>
    ''' Cell rectangles of board 6, 40 px wide, built by initRectangles2.
    ''' </summary>
    Dim rects2(,) As Rectangle
    Dim rectsgranicy2(,) As Boolean
    Dim isShipPart2(,) As Boolean

    ''' <summary>
    ''' Alternates on each Timer1 rebound tick so both boards move 3 px down, then 3 px up, giving a
    ''' shake.
    ''' </summary>
    Dim tikacz As Boolean = False
    ''' <summary>
    ''' Switches Timer1 from moving the boards together to moving them apart; set once their edges
    ''' meet.
    ''' </summary>
    Dim zderzenie As Boolean = False

    'statki - roboty końcowe
    Dim zwingracza1 As Boolean = False
    ''' <summary>
    ''' Together with zwingracza1 above, these flags tell Timer2 to Timer5 which way to slide their
    ''' picture boxes. A miss on either board sets the zwingracza pair and clears both trafil flags;
    ''' a hit on board 1 sets gracz2trafil and a hit on board 6 sets gracz1trafil.
    ''' </summary>
    Dim zwingracza2 As Boolean = False
    Dim gracz1trafil As Boolean = False
    Dim gracz2trafil As Boolean = False

    'Gify
    Dim listaPCB As New List(Of PictureBox)
    ''' <summary>
    ''' Index of the next hit-animation frame for Timer8, which shows the same frame on every
    ''' PictureBox in listaPCB, the markers of all hits on both boards.
    ''' </summary>
    Dim licznikgifow As Integer = 0



    ' dane reprezentujace wartosc semantyczna statku
    Private Structure warship2
        ''' <summary>
        ''' Same layout as warship; board 2's records use this type. rect(0) is the anchor cell that
        ''' was clicked, which is also where mojObrazek is drawn when the ship sinks.
        ''' </summary>
        Dim rect As List(Of Rectangle) ' reprezentuje luku na której statek stoi
        Dim statekFocus As Integer ' reprezentuje typ statku; 0- czterokrotny; 1 - trójkrotny; 2 - dwukrotny; 3 - jednokrotny
        Dim mojObrazek As Image ' dane obrazkowe, tylko dla dekoracji

    End Structure

    ' dane reprezentujace wartosc semantyczna statku
    Private Structure warship
        ''' <summary>
        ''' Board 1's ship record. rect lists the ship's cells with the clicked anchor first, and
        ''' mojObrazek is the already rotated image, so drawing it at rect(0) reproduces the placed
        ''' ship.
        ''' </summary>
        Dim rect As List(Of Rectangle) ' reprezentuje luku na której statek stoi
        Dim statekFocus As Integer ' reprezentuje typ statku; 0- czterokrotny; 1 - trójkrotny; 2 - dwukrotny; 3 - jednokrotny
        Dim mojObrazek As Image ' dane obrazkowe, tylko dla dekoracji

    End Structure

#Region "Przygotowanie do gry"
    Private Sub initRectangles()

        ' A fresh Collection on each call, so running this again forgets board 1's ships along
        ' with the arrays reset below.
        kolekcjaStatkow = New Collection
        kolekcjaStatkow.Clear()
        Dim myGraphic As Graphics = Graphics.FromImage(bitglowna)
        Dim myGraphic2 As Graphics = Graphics.FromImage(bitglownaGry)
        Dim myGraphic3 As Graphics = Graphics.FromImage(czystabitmapa)
        ' Next(0, 4) yields 0 to 3, one branch each; the same background goes into all three
        ' bitmaps so the setup, game and clean views line up.
        Dim wybierzTlo As Integer = ran.Next(0, 4)

        If wybierzTlo = 0 Then
            myGraphic.DrawImage(My.Resources.tlo1, 0, 0)
            myGraphic2.DrawImage(My.Resources.tlo1, 0, 0)
            myGraphic3.DrawImage(My.Resources.tlo1, 0, 0)
        ElseIf wybierzTlo = 1 Then
            myGraphic.DrawImage(My.Resources.tlo2, 0, 0)
            myGraphic2.DrawImage(My.Resources.tlo2, 0, 0)
            myGraphic3.DrawImage(My.Resources.tlo2, 0, 0)
        ElseIf wybierzTlo = 2 Then
            myGraphic.DrawImage(My.Resources.tlo3, 0, 0)
            myGraphic2.DrawImage(My.Resources.tlo3, 0, 0)
            myGraphic3.DrawImage(My.Resources.tlo3, 0, 0)
        ElseIf wybierzTlo = 3 Then
            myGraphic.DrawImage(My.Resources.tlo4, 0, 0)
            myGraphic2.DrawImage(My.Resources.tlo4, 0, 0)
            myGraphic3.DrawImage(My.Resources.tlo4, 0, 0)
        End If

        ' ReDim yields new all-False arrays, so any earlier blocking and ship marks are gone.
        ReDim rects(9, 9)
        ReDim rectsgranicy(9, 9)
        ReDim isShipPart(9, 9)

        ' Alpha 60 white marks a cell as untouched; shots later paint hits with alpha 60 red and
        ' leave misses unfilled.
        Dim mybrush As New SolidBrush(Color.FromArgb(60, 255, 255, 255))

        For j As Integer = 0 To 9
            For i As Integer = 0 To 9
                ' i is the row (Y) and j the column (X). Cells are 41 px on a 46-px pitch, leaving
                ' 5 px between them. Example: row 2, column 3 gives X = 10 + 138 = 148 and Y = 10
                ' + 92 = 102.
                rects(i, j) = New Rectangle(10 + 46 * j, 10 + 46 * i, 41, 41)
                isShipPart(i, j) = False
                rectsgranicy(i, j) = False
                ' The grid goes onto the setup and game bitmaps only; czystabitmapa stays gridless
                ' and the grid is painted onto its copies during play.
                myGraphic.FillRectangle(mybrush, rects(i, j))
                myGraphic2.FillRectangle(mybrush, rects(i, j))
            Next
        Next
        ' The Graphics objects are disposed after this; the bitmaps they drew on keep the drawing.
        DoubleBufferPanel1.BackgroundImage = bitglowna
        myGraphic.Dispose()
        myGraphic2.Dispose()
        myGraphic3.Dispose()
        Me.Refresh()
    End Sub

    'Wywołanie układania statków dla gracza 1 i 2
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Both boards are built before the form shows, each drawing its own random background, so
        ' the two boards can differ.
        initRectangles()
        initRectangles2()
    End Sub

#End Region


#Region "Przygotowanie statków gracza 1"
    ''' <summary>
    ''' Mouse movement over board 1. During setup it rebuilds a preview from a copy of bitglowna:
    ''' the ship image, tinted green or red by sprawdezczymozna, is drawn at the hovered cell, and
    ''' allowleftclick keeps the verdict for the click handler. During play it only switches the
    ''' cursor depending on whether the hovered cell is still unfired.
    ''' </summary>
    Private Sub DoubleBufferPanel1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel1.MouseMove
        If graZaczeta = False Then

            ' Each move starts from the committed setup image, so only one preview is visible at a
            ' time.
            Dim temp As New Bitmap(bitglowna)
            Dim myGraphic As Graphics = Graphics.FromImage(temp)
            Dim allowDraw As Boolean = False

            For col As Integer = 0 To 9
                For row As Integer = 0 To 9
                    ' A cell is hit when the pointer lies within 2 px of its edges. With 41-px
                    ' cells on a 46-px pitch the widened ranges abut exactly: column 0 spans X 8
                    ' to 53 and column 1 starts at 54, so each point maps to at most one cell.
                    If rects(row, col).Location.X - 2 <= e.X And rects(row, col).Location.X + rects(row, col).Width + 2 >= e.X Then
                        If rects(row, col).Location.Y - 2 <= e.Y And rects(row, col).Location.Y + rects(row, col).Height + 2 >= e.Y Then
                            ' Cells already part of a ship get no preview; cells in a ship's ring
                            ' still get one, which shows red because sprawdezczymozna rejects
                            ' them.
                            If isShipPart(row, col) = False Then
                                Dim bmp As New Bitmap(wybranyStatek)
                                ' The result is inverted: False means the ship fits and its quota
                                ' is not full, True means it is blocked. The call can also disable
                                ' a selector panel as a side effect.
                                Dim czymozna As Boolean = sprawdezczymozna(row, col)

                                If czymozna = False Then
                                    allowleftclick = True
                                    ' Only exactly transparent black pixels (ARGB 0,0,0,0) are
                                    ' tinted; a transparent pixel with other RGB values, such as
                                    ' (0,255,255,255), keeps its colour. Alpha 100 lets the board
                                    ' show through the tint.
                                    For i As Integer = 0 To bmp.Width - 1
                                        For j As Integer = 0 To bmp.Height - 1
                                            Dim clr As Color = bmp.GetPixel(i, j)
                                            If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                bmp.SetPixel(i, j, Color.FromArgb(100, 0, 255, 0))
                                            End If
                                        Next
                                    Next
                                Else
                                    allowleftclick = False
                                    For i As Integer = 0 To bmp.Width - 1
                                        For j As Integer = 0 To bmp.Height - 1
                                            Dim clr As Color = bmp.GetPixel(i, j)
                                            If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                bmp.SetPixel(i, j, Color.FromArgb(100, 255, 0, 0))
                                            End If
                                        Next
                                    Next
                                End If

                                ' Orientations 1 and 3 rotate by 270 or 90 degrees, which swaps
                                ' the image's width and height so it lies along the row like the
                                ' cells the click handler records; 0 and 2 keep it running down
                                ' the column.
                                If pozycjaStatku = 1 Then
                                    bmp.RotateFlip(RotateFlipType.Rotate270FlipX)
                                ElseIf pozycjaStatku = 2 Then
                                    bmp.RotateFlip(RotateFlipType.Rotate180FlipX)
                                ElseIf pozycjaStatku = 3 Then
                                    bmp.RotateFlip(RotateFlipType.Rotate90FlipX)
                                End If

                                ' Drawn from the hovered cell's top-left, so the image covers that
                                ' cell and the ones following it in the chosen direction.
                                myGraphic.DrawImage(bmp, rects(row, col).Location.X, rects(row, col).Location.Y)
                                ' The tinted copy is released once drawn; its pixels live on in
                                ' temp.
                                bmp.Dispose()

                                allowDraw = True
                            End If
                        End If
                    End If
                Next
            Next

            ' Hand cursor while a preview is shown; Arrow over gaps, outside the grid, or over
            ' placed ship cells.
            If allowDraw = True Then
                Me.Cursor = Cursors.Hand
                jestemwedycji = True
            Else
                Me.Cursor = Cursors.Arrow
                jestemwedycji = False
            End If

            ' The previous preview bitmap is released here, but never bitglowna, because every
            ' later preview is still copied from it.
            If DoubleBufferPanel1.BackgroundImage IsNot bitglowna Then DoubleBufferPanel1.BackgroundImage.Dispose()
            DoubleBufferPanel1.BackgroundImage = temp
            myGraphic.Dispose()
            Me.Refresh()

        Else

            ' Play phase draws nothing; the cursor hint uses the same 2-px hit test as the click
            ' handler, so Hand appears exactly where a click would count as a shot.
            Dim allowDraw As Boolean = False

            For col As Integer = 0 To 9
                For row As Integer = 0 To 9
                    If rects(row, col).Location.X - 2 <= e.X And rects(row, col).Location.X + rects(row, col).Width + 2 >= e.X Then
                        If rects(row, col).Location.Y - 2 <= e.Y And rects(row, col).Location.Y + rects(row, col).Height + 2 >= e.Y Then
                            ' A cell in either list gives the Arrow cursor, matching the click
                            ' handler, which ignores such cells.
                            If listapudlo.Contains(rects(row, col)) = False And trafione.Contains(rects(row, col)) = False Then
                                allowDraw = True
                            End If

                        End If
                    End If
                Next
            Next

            If allowDraw = True Then
                Me.Cursor = Cursors.Hand
                jestemwedycji = True
            Else
                Me.Cursor = Cursors.Arrow
                jestemwedycji = False
            End If

        End If

    End Sub

    'Dodawanie statku na planszę.
    'Prawy przycisk myszy powoduje pojawianie się kolejnych statków
    Private Sub DoubleBufferPanel1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel1.MouseClick
        ' Clicks on board 1. In setup, right click cycles the ship type and redraws the preview,
        ' and left click commits the previewed ship. In play, a left click on an unfired cell is a
        ' shot: it records a hit or miss, repaints from czystabitmapa, and either keeps the turn
        ' on a hit or hands it over through Gracz1Strzela on a miss.
        If graZaczeta = False Then

            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Type cycles 0, 1, 2, 3 and back to 0; the image below follows it.
                If statekFocus + 1 = 4 Then
                    statekFocus = 0
                Else
                    statekFocus += 1
                End If

                ' Image per type: 3 uses statek2_mini, 2 Statek1_min, 1 statek3_mini and 0
                ' statek4_mini, the same pairing as the selector panels.
                If statekFocus = 3 Then
                    wybranyStatek = My.Resources.statek2_mini
                ElseIf statekFocus = 2 Then
                    wybranyStatek = My.Resources.Statek1_min
                ElseIf statekFocus = 1 Then
                    wybranyStatek = My.Resources.statek3_mini
                ElseIf statekFocus = 0 Then
                    wybranyStatek = My.Resources.statek4_mini
                End If

                ' Same preview routine as MouseMove, rerun at the click point so the new type
                ' shows and allowleftclick is recomputed at once.
                Dim temp As New Bitmap(bitglowna)
                Dim myGraphic As Graphics = Graphics.FromImage(temp)
                Dim allowDraw As Boolean = False

                For col As Integer = 0 To 9
                    For row As Integer = 0 To 9
                        If rects(row, col).Location.X - 2 <= e.X And rects(row, col).Location.X + rects(row, col).Width + 2 >= e.X Then
                            If rects(row, col).Location.Y - 2 <= e.Y And rects(row, col).Location.Y + rects(row, col).Height + 2 >= e.Y Then
                                ' No preview over an existing ship's cell; the cursor then reverts
                                ' to Arrow below.
                                If isShipPart(row, col) = False Then
                                    Dim bmp As New Bitmap(wybranyStatek)
                                    Dim czymozna As Boolean = sprawdezczymozna(row, col)

                                    If czymozna = False Then
                                        allowleftclick = True
                                        For i As Integer = 0 To bmp.Width - 1
                                            For j As Integer = 0 To bmp.Height - 1
                                                Dim clr As Color = bmp.GetPixel(i, j)
                                                If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                    bmp.SetPixel(i, j, Color.FromArgb(100, 0, 255, 0))
                                                End If
                                            Next
                                        Next
                                    Else
                                        allowleftclick = False
                                        For i As Integer = 0 To bmp.Width - 1
                                            For j As Integer = 0 To bmp.Height - 1
                                                Dim clr As Color = bmp.GetPixel(i, j)
                                                If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                    bmp.SetPixel(i, j, Color.FromArgb(100, 255, 0, 0))
                                                End If
                                            Next
                                        Next
                                    End If

                                    If pozycjaStatku = 1 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate270FlipX)
                                    ElseIf pozycjaStatku = 2 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate180FlipX)
                                    ElseIf pozycjaStatku = 3 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate90FlipX)
                                    End If

                                    myGraphic.DrawImage(bmp, rects(row, col).Location.X, rects(row, col).Location.Y)

                                    allowDraw = True
                                End If
                            End If
                        End If
                    Next
                Next
                If allowDraw = True Then
                    Me.Cursor = Cursors.Hand
                    jestemwedycji = True
                Else
                    Me.Cursor = Cursors.Arrow
                    jestemwedycji = False
                End If

                DoubleBufferPanel1.BackgroundImage = temp
                myGraphic.Dispose()
                Me.Refresh()
            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                ' Only placed if the latest preview allowed it; otherwise the click does nothing.
                If allowleftclick = True Then
                    'przykrywanie statku tłem
                    Dim temp As New Bitmap(bitglowna)
                    Dim myGraphic As Graphics = Graphics.FromImage(temp)
                    Dim allowDraw As Boolean = False

                    For col As Integer = 0 To 9
                        For row As Integer = 0 To 9
                            If rects(row, col).Location.X - 2 <= e.X And rects(row, col).Location.X + rects(row, col).Width + 2 >= e.X Then
                                If rects(row, col).Location.Y - 2 <= e.Y And rects(row, col).Location.Y + rects(row, col).Height + 2 >= e.Y Then
                                    If isShipPart(row, col) = False Then

                                        ' The committed image gets the same rotation as the
                                        ' preview but no tint, and it is kept in the record as
                                        ' mojObrazek.
                                        Dim bmp As New Bitmap(wybranyStatek)
                                        If pozycjaStatku = 0 Then
                                        ElseIf pozycjaStatku = 1 Then
                                            bmp.RotateFlip(RotateFlipType.Rotate270FlipX)
                                        ElseIf pozycjaStatku = 2 Then
                                            bmp.RotateFlip(RotateFlipType.Rotate180FlipX)
                                        ElseIf pozycjaStatku = 3 Then
                                            bmp.RotateFlip(RotateFlipType.Rotate90FlipX)
                                        End If
                                        ' This must come before the ship is recorded. It also
                                        ' marks the anchor in isShipPart, so a second click on
                                        ' the same cell is skipped by the test above.
                                        blokujPanele(row, col)

                                        'Utworzenie nowego statku, poprzez wypełnienie deklaracji struct
                                        Dim newShip As warship
                                        ' Every branch fills the same record shape; only the
                                        ' number of cells differs: 4, 3, 1 and 2 for types 0 to 3.
                                        If statekFocus = 0 Then
                                            newShip.statekFocus = 0
                                            ' rect starts with the anchor cell; rect(0) is where
                                            ' the image is drawn, both now and when the ship
                                            ' sinks.
                                            Dim tempRectsArray As New List(Of Rectangle)
                                            tempRectsArray.Add(rects(row, col))
                                            ' These offsets need no bounds check when the preview
                                            ' ran at this cell: sprawdezczymozna returns True for
                                            ' any anchor too near the edge, which leaves
                                            ' allowleftclick False.
                                            If pozycjaStatku = 1 Or pozycjaStatku = 3 Then
                                                ' The cells listed here must be exactly those
                                                ' blokujPanele marks in isShipPart. Hits are
                                                ' matched against this list, while placement
                                                ' blocking uses the arrays.
                                                tempRectsArray.Add(rects(row, col + 1))
                                                tempRectsArray.Add(rects(row, col + 2))
                                                tempRectsArray.Add(rects(row, col + 3))
                                            Else
                                                tempRectsArray.Add(rects(row + 1, col))
                                                tempRectsArray.Add(rects(row + 2, col))
                                                tempRectsArray.Add(rects(row + 3, col))
                                            End If
                                            newShip.rect = tempRectsArray
                                            newShip.mojObrazek = bmp
                                            ' Its Count is what the quota checks and the ten-ship
                                            ' test read.
                                            kolekcjaStatkow.Add(newShip)
                                        ElseIf statekFocus = 1 Then
                                            newShip.statekFocus = 1
                                            Dim tempRectsArray As New List(Of Rectangle)
                                            tempRectsArray.Add(rects(row, col))
                                            If pozycjaStatku = 1 Or pozycjaStatku = 3 Then
                                                tempRectsArray.Add(rects(row, col + 1))
                                                tempRectsArray.Add(rects(row, col + 2))
                                            Else
                                                tempRectsArray.Add(rects(row + 1, col))
                                                tempRectsArray.Add(rects(row + 2, col))
                                            End If
                                            newShip.rect = tempRectsArray
                                            newShip.mojObrazek = bmp
                                            kolekcjaStatkow.Add(newShip)
                                        ElseIf statekFocus = 2 Then
                                            ' One-cell ship: only the anchor, whatever the
                                            ' orientation.
                                            newShip.statekFocus = 2
                                            Dim tempRectsArray As New List(Of Rectangle)
                                            tempRectsArray.Add(rects(row, col))
                                            newShip.rect = tempRectsArray
                                            newShip.mojObrazek = bmp
                                            kolekcjaStatkow.Add(newShip)
                                        ElseIf statekFocus = 3 Then
                                            ' Two-cell ship: the anchor plus one neighbour in the
                                            ' chosen direction.
                                            newShip.statekFocus = 3
                                            Dim tempRectsArray As New List(Of Rectangle)
                                            tempRectsArray.Add(rects(row, col))
                                            If pozycjaStatku = 1 Or pozycjaStatku = 3 Then
                                                tempRectsArray.Add(rects(row, col + 1))

                                            Else
                                                tempRectsArray.Add(rects(row + 1, col))
                                            End If

                                            newShip.rect = tempRectsArray
                                            newShip.mojObrazek = bmp
                                            kolekcjaStatkow.Add(newShip)
                                        End If

                                        ' The ship goes onto temp, which becomes the new bitglowna
                                        ' below, so later previews keep showing it.
                                        myGraphic.DrawImage(bmp, rects(row, col).Location.X, rects(row, col).Location.Y)
                                        allowDraw = True

                                    End If
                                End If
                            End If
                        Next
                    Next
                    If allowDraw = True Then
                        Me.Cursor = Cursors.Hand
                        jestemwedycji = True
                    Else
                        Me.Cursor = Cursors.Arrow
                        jestemwedycji = False
                    End If
                    ' Committing temp as the base is what makes the ship permanent for setup.
                    bitglowna = temp
                    DoubleBufferPanel1.BackgroundImage = bitglowna
                    myGraphic.Dispose()

                    Me.Refresh()


                    ' Played on every successful placement.
                    My.Computer.Audio.Play(My.Resources.Shot, AudioPlayMode.Background)

                    ' Ten ships is the sum of all quotas (1 + 2 + 4 + 3), so this fires once the
                    ' fleet is complete. Button1 then moves setup to board 6, and all four
                    ' selector panels turn red.
                    If kolekcjaStatkow.Count = 10 Then
                        Button1.Enabled = True
                        Button1.Visible = True
                        DoubleBufferPanel2.BackColor = Color.Red
                        DoubleBufferPanel3.BackColor = Color.Red
                        DoubleBufferPanel4.BackColor = Color.Red
                        DoubleBufferPanel5.BackColor = Color.Red
                    End If

                    ' Called only for its side effect: if the placement just filled the current
                    ' type's quota, the loop inside disables and reddens that type's selector
                    ' panel. The returned value is ignored.
                    sprawdezczymozna(0, 0)

                End If
            End If

        Else
            ' Play phase: only the left button fires.
            If e.Button = Windows.Forms.MouseButtons.Left Then

                ' temp is the picture shown after this shot, while myGraphic2 writes onto
                ' czystabitmapa itself so a sunk ship stays in every later redraw.
                Dim temp As New Bitmap(czystabitmapa)
                Dim myGraphic As Graphics = Graphics.FromImage(temp)
                Dim myGraphic2 As Graphics = Graphics.FromImage(czystabitmapa)
                Dim statekstrzelono As Boolean = False
                ' strzeldowodyili becomes True only when the click lands on an unfired cell,
                ' statekstrzelono when that cell belongs to a ship; sprawdzpudlo stays True until
                ' a ship cell matches.
                Dim strzeldowodyili As Boolean = False
                Dim sprawdzpudlo As Boolean = True
                Dim sprawdzpudlo2 As Rectangle
                For col As Integer = 0 To 9
                    For row As Integer = 0 To 9
                        If rects(row, col).Location.X - 2 <= e.X And rects(row, col).Location.X + rects(row, col).Width + 2 >= e.X Then
                            If rects(row, col).Location.Y - 2 <= e.Y And rects(row, col).Location.Y + rects(row, col).Height + 2 >= e.Y Then
                                ' Already fired cells are ignored, so clicking one again changes
                                ' nothing and passes no turn.
                                If listapudlo.Contains(rects(row, col)) = False And trafione.Contains(rects(row, col)) = False Then
                                    strzeldowodyili = True
                                    ' Every record is scanned. Placement keeps ships from sharing
                                    ' cells, so at most one cell across all records matches.
                                    For i As Integer = 1 To kolekcjaStatkow.Count
                                        For j As Integer = 0 To kolekcjaStatkow(i).rect.count - 1
                                            ' Only the Location is compared; ship cells were
                                            ' copied from rects, so equal locations mean the same
                                            ' cell.
                                            If kolekcjaStatkow(i).rect(j).location = rects(row, col).Location Then
                                                statekstrzelono = True
                                                ' A 40-px marker is added over the hit cell as a
                                                ' child of the board; Timer8 animates it by swapping
                                                ' its Image.
                                                Dim myPCBox As New PictureBox
                                                myPCBox.Size = New Size(40, 40)
                                                myPCBox.BackColor = Color.White
                                                myPCBox.SizeMode = PictureBoxSizeMode.Zoom
                                                myPCBox.Location = New Point(rects(row, col).Location.X, rects(row, col).Location.Y)
                                                myPCBox.BackColor = Color.Transparent

                                                ' listaPCB collects markers from both boards so one
                                                ' timer animates them all.
                                                listaPCB.Add(myPCBox)
                                                ' Timer8 is started by the first hit and afterwards
                                                ' only when it is not already running.
                                                If Timer8.Enabled = False Then
                                                    Timer8.Start()
                                                End If

                                                DoubleBufferPanel1.Controls.Add(myPCBox)
                                                ' Adding the cell before the sunk test below means
                                                ' the current hit already counts toward it.
                                                trafione.Add(rects(row, col))
                                                sprawdzpudlo = False

                                                ' The ship is sunk when every one of its cells is in
                                                ' trafione; the first missing cell ends the scan.
                                                Dim zatopiony As Boolean = True
                                                For k2 As Integer = 0 To kolekcjaStatkow(i).rect.count - 1
                                                    If trafione.Contains(kolekcjaStatkow(i).rect(k2)) = False Then
                                                        zatopiony = False
                                                        Exit For
                                                    End If
                                                Next

                                                If zatopiony = True Then
                                                    Dim img As Image = kolekcjaStatkow(i).mojObrazek

                                                    ' The image is drawn at rect(0), the anchor, on both
                                                    ' the shown copy and czystabitmapa, so the wreck
                                                    ' stays on later redraws.
                                                    myGraphic.DrawImage(img, kolekcjaStatkow(i).rect(0).Location.X, kolekcjaStatkow(i).rect(0).Location.Y)
                                                    myGraphic2.DrawImage(img, kolekcjaStatkow(i).rect(0).Location.X, kolekcjaStatkow(i).rect(0).Location.Y)

                                                End If
                                            Else
                                                ' Any ship cell that does not match stores the
                                                ' clicked cell here. With ships on the board at
                                                ' least one comparison fails, so on a miss this
                                                ' holds the clicked cell.
                                                sprawdzpudlo2 = rects(row, col)
                                            End If
                                        Next
                                    Next
                                End If
                            End If
                        End If
                    Next
                Next

                ' No ship cell matched, so the cell is recorded as a miss.
                If sprawdzpudlo = True Then
                    listapudlo.Add(sprawdzpudlo2)
                End If


                ' Repaint on the clean copy: untouched cells get the white tint, hit cells red,
                ' and missed cells stay bare so the background shows.
                Dim mybrush As New SolidBrush(Color.FromArgb(60, 255, 0, 0))
                Dim mybrush2 As New SolidBrush(Color.FromArgb(60, 255, 255, 255))

                For i As Integer = 0 To 9
                    For j As Integer = 0 To 9
                        ' Misses are in listapudlo and get no fill here.
                        If listapudlo.Contains(rects(i, j)) = False And trafione.Contains(rects(i, j)) = False Then
                            myGraphic.FillRectangle(mybrush2, rects(i, j))
                        End If
                        If trafione.Contains(rects(i, j)) = True Then
                            myGraphic.FillRectangle(mybrush, rects(i, j))
                        End If
                    Next
                Next

                ' The shown image is replaced on each shot; czystabitmapa keeps the lasting state.
                DoubleBufferPanel1.BackgroundImage = temp
                myGraphic.Dispose()
                myGraphic2.Dispose()
                Me.Refresh()

                ' Nothing follows unless an unfired cell was hit. A miss calls Gracz1Strzela,
                ' which disables board 1 and enables board 6, and restarts all four banner timers;
                ' a hit leaves board 1 enabled so the same side fires again.
                If strzeldowodyili = True Then
                    If statekstrzelono = False Then

                        Gracz1Strzela()
                        My.Computer.Audio.Play(My.Resources.Hit, AudioPlayMode.Background)

                        ' zwingracza1 False sends PictureBox1/2 right to 311, zwingracza2 True
                        ' sends PictureBox6/4 right to 671, and both trafil flags False send the
                        ' hit banners back, PictureBox3 to 139 and PictureBox5 to 671.
                        zwingracza1 = False
                        zwingracza2 = True
                        gracz1trafil = False
                        gracz2trafil = False

                        ' All four banner timers run at once, each moving its picture boxes
                        ' according to the flags just set.
                        Timer4.Start()
                        Timer5.Start()
                        Timer2.Start()
                        Timer3.Start()


                    Else
                        ' A hit keeps the turn: Gracz1Strzela is not called, so board 1 stays
                        ' enabled.
                        My.Computer.Audio.Play(My.Resources.Bomb_SoundBible_com_891110113, AudioPlayMode.Background)

                        ' Only the first of consecutive hits starts Timer5 to slide PictureBox5
                        ' left; later hits find the flag already set, and the next miss clears it.
                        If gracz2trafil = False Then
                            gracz2trafil = True
                            Timer5.Start()
                        End If

                    End If
                    ' Refreshes board 1's fleet strip after every counted shot; when no ship is
                    ' left afloat, this ends the game on board 1.
                    generujstatkiGracza1()


                End If

            End If
        End If

    End Sub

#Region "Zmiana statku przy którym stoi kursor.."

    ''' <summary>
    ''' The four selector panels pick a ship type: DoubleBufferPanel5 type 0, 4 type 1, 3 type 2 and
    ''' this one type 3, the two-cell ship. Each sets both boards' images, resets pozycjaStatku to
    ''' 0, highlights itself light green, and clears the others to Transparent unless they are red,
    ''' because red marks a type whose quota is already full.
    ''' </summary>
    Private Sub DoubleBufferPanel2_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel2.MouseClick
        pozycjaStatku = 0
        statekFocus = 3
        wybranyStatek = My.Resources.statek2_mini
        wybranyStatek2 = My.Resources.statek2_mini
        DoubleBufferPanel2.BackColor = Color.FromArgb(128, 255, 128)
        If Not DoubleBufferPanel3.BackColor = Color.Red Then
            DoubleBufferPanel3.BackColor = Color.Transparent
        End If
        If Not DoubleBufferPanel4.BackColor = Color.Red Then
            DoubleBufferPanel4.BackColor = Color.Transparent
        End If
        If Not DoubleBufferPanel5.BackColor = Color.Red Then
            DoubleBufferPanel5.BackColor = Color.Transparent
        End If


    End Sub
    ''' <summary>
    ''' Selects type 2, the one-cell ship.
    ''' </summary>
    Private Sub DoubleBufferPanel3_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel3.MouseClick
        pozycjaStatku = 0
        statekFocus = 2
        wybranyStatek = My.Resources.Statek1_min
        wybranyStatek2 = My.Resources.Statek1_min
        If Not DoubleBufferPanel2.BackColor = Color.Red Then
            DoubleBufferPanel2.BackColor = Color.Transparent
        End If

        DoubleBufferPanel3.BackColor = Color.FromArgb(128, 255, 128)
        If Not DoubleBufferPanel4.BackColor = Color.Red Then
            DoubleBufferPanel4.BackColor = Color.Transparent
        End If
        If Not DoubleBufferPanel5.BackColor = Color.Red Then
            DoubleBufferPanel5.BackColor = Color.Transparent
        End If
    End Sub
    ''' <summary>
    ''' Selects type 1, the three-cell ship.
    ''' </summary>
    Private Sub DoubleBufferPanel4_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel4.MouseClick
        pozycjaStatku = 0
        statekFocus = 1
        wybranyStatek = My.Resources.statek3_mini
        wybranyStatek2 = My.Resources.statek3_mini
        If Not DoubleBufferPanel2.BackColor = Color.Red Then
            DoubleBufferPanel2.BackColor = Color.Transparent
        End If
        If Not DoubleBufferPanel3.BackColor = Color.Red Then
            DoubleBufferPanel3.BackColor = Color.Transparent
        End If

        DoubleBufferPanel4.BackColor = Color.FromArgb(128, 255, 128)

        If Not DoubleBufferPanel5.BackColor = Color.Red Then
            DoubleBufferPanel5.BackColor = Color.Transparent
        End If
    End Sub
    ''' <summary>
    ''' Selects type 0, the four-cell ship.
    ''' </summary>
    Private Sub DoubleBufferPanel5_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel5.MouseClick
        pozycjaStatku = 0
        statekFocus = 0
        wybranyStatek = My.Resources.statek4_mini
        wybranyStatek2 = My.Resources.statek4_mini
        If Not DoubleBufferPanel2.BackColor = Color.Red Then
            DoubleBufferPanel2.BackColor = Color.Transparent
        End If
        If Not DoubleBufferPanel3.BackColor = Color.Red Then
            DoubleBufferPanel3.BackColor = Color.Transparent
        End If
        If Not DoubleBufferPanel4.BackColor = Color.Red Then
            DoubleBufferPanel4.BackColor = Color.Transparent
        End If

        DoubleBufferPanel5.BackColor = Color.FromArgb(128, 255, 128)

    End Sub

#End Region
    'Przypisanie każdemu obszarowi na planszy charakterystyki dotyczącej możliwości bezpiecznego postawienia statku
    Private Sub blokujPanele(ByVal x As Integer, ByVal y As Integer)

        ' Marks a placed ship on board 1: its cells go into isShipPart and rectsgranicy, and the
        ' ring of cells around it into rectsgranicy only. Ring cells are bounds-checked; ship
        ' cells are not, because placement only happens after sprawdezczymozna has accepted the
        ' anchor.
        If statekFocus = 2 Then
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True
            ' One-cell ship: the eight surrounding cells, each kept only if on the board. Example:
            ' at (0, 0) only (1,0), (0,1) and (1,1) are marked besides the ship itself.
            If x + 1 <= 9 Then
                rectsgranicy(x + 1, y) = True
            Else

            End If

            If x - 1 >= 0 Then
                rectsgranicy(x - 1, y) = True
            End If
            If y - 1 >= 0 Then
                rectsgranicy(x, y - 1) = True
            End If
            If y + 1 <= 9 Then
                rectsgranicy(x, y + 1) = True
            End If

            ' Diagonals need both coordinates checked, since a corner can leave the board in
            ' either direction.
            If x + 1 <= 9 And y - 1 >= 0 Then
                rectsgranicy(x + 1, y - 1) = True
            End If
            If x - 1 >= 0 And y - 1 >= 0 Then
                rectsgranicy(x - 1, y - 1) = True
            End If
            If x - 1 >= 0 And y + 1 <= 9 Then
                rectsgranicy(x - 1, y + 1) = True
            End If
            If y + 1 <= 9 And x + 1 <= 9 Then
                rectsgranicy(x + 1, y + 1) = True
            End If


        ElseIf statekFocus = 3 Then

            ' Type 3 is the two-cell ship. isShipPart marks only the ship's cells, and
            ' rectsgranicy marks the ship together with its ring.
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True
            ' Vertical two-cell ship at (x, y) and (x+1, y): side columns y-1 and y+1 for both
            ' rows, then caps at rows x+2 and x-1 with their diagonals. A ship on rows 8 and 9
            ' gets no lower cap since x + 2 = 10.
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                rectsgranicy(x + 1, y) = True
                isShipPart(x + 1, y) = True
                ' Side cells exist only when column y+1 (or y-1) is on the board; the ship cells
                ' themselves need no check.
                If y + 1 <= 9 Then
                    rectsgranicy(x, y + 1) = True
                    rectsgranicy(x + 1, y + 1) = True
                End If

                If y - 1 >= 0 Then
                    rectsgranicy(x, y - 1) = True
                    rectsgranicy(x + 1, y - 1) = True
                End If

                ' Cap below the ship at row x+2, with its two diagonals.
                If x + 2 <= 9 Then
                    rectsgranicy(x + 2, y) = True
                End If
                If x + 2 <= 9 And y + 1 <= 9 Then
                    rectsgranicy(x + 2, y + 1) = True
                End If
                If x + 2 <= 9 And y - 1 >= 0 Then
                    rectsgranicy(x + 2, y - 1) = True
                End If

                ' Cap above the ship at row x-1, with its two diagonals.
                If x - 1 >= 0 Then
                    rectsgranicy(x - 1, y) = True
                End If
                If x - 1 >= 0 And y + 1 <= 9 Then
                    rectsgranicy(x - 1, y + 1) = True
                End If
                If x - 1 >= 0 And y - 1 >= 0 Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
            Else
                ' Horizontal form: ship at (x, y) and (x, y+1); rows x-1 and x+1 alongside it,
                ' then caps at column y+2 and column y-1.
                rectsgranicy(x, y + 1) = True
                isShipPart(x, y + 1) = True

                If x + 1 <= 9 Then
                    rectsgranicy(x + 1, y) = True
                    rectsgranicy(x + 1, y + 1) = True

                End If

                If x - 1 >= 0 Then
                    rectsgranicy(x - 1, y) = True
                    rectsgranicy(x - 1, y + 1) = True
                End If
                ' Cap to the right at column y+2, with its diagonals.
                If y + 2 <= 9 Then
                    rectsgranicy(x, y + 2) = True
                End If

                If y + 2 <= 9 And x - 1 >= 0 Then
                    rectsgranicy(x - 1, y + 2) = True
                End If
                If y + 2 <= 9 And x + 1 <= 9 Then
                    rectsgranicy(x + 1, y + 2) = True
                End If
                If y - 1 >= 0 Then
                    rectsgranicy(x, y - 1) = True
                End If

                If y - 1 >= 0 And x - 1 >= 0 Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
                If y - 1 >= 0 And x + 1 <= 9 Then
                    rectsgranicy(x + 1, y - 1) = True
                End If
            End If

        ElseIf statekFocus = 1 Then

            ' Three-cell ship: same scheme as the two-cell one, stretched to three ship cells with
            ' caps at x+3 or y+3.
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True
            ' Vertical: ship rows x to x+2 in column y.
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                rectsgranicy(x + 1, y) = True
                isShipPart(x + 1, y) = True
                rectsgranicy(x + 2, y) = True
                isShipPart(x + 2, y) = True


                If y + 1 <= 9 Then
                    rectsgranicy(x, y + 1) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 2, y + 1) = True
                End If

                If y - 1 >= 0 Then
                    rectsgranicy(x, y - 1) = True
                    rectsgranicy(x + 1, y - 1) = True
                    rectsgranicy(x + 2, y - 1) = True
                End If

                ' Bottom cap at row x+3; for an anchor on row 7 this is row 10 and is skipped.
                If x + 3 <= 9 Then
                    rectsgranicy(x + 3, y) = True
                End If
                If x + 3 <= 9 And y + 1 <= 9 Then
                    rectsgranicy(x + 3, y + 1) = True
                End If
                If x + 3 <= 9 And y - 1 >= 0 Then
                    rectsgranicy(x + 3, y - 1) = True
                End If

                If x - 1 >= 0 Then
                    rectsgranicy(x - 1, y) = True
                End If
                If x - 1 >= 0 And y + 1 <= 9 Then
                    rectsgranicy(x - 1, y + 1) = True
                End If
                If x - 1 >= 0 And y - 1 >= 0 Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
            Else
                ' Horizontal: ship columns y to y+2 in row x, caps at columns y+3 and y-1.
                rectsgranicy(x, y + 1) = True
                isShipPart(x, y + 1) = True
                rectsgranicy(x, y + 2) = True
                isShipPart(x, y + 2) = True


                If x + 1 <= 9 Then
                    rectsgranicy(x + 1, y) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 1, y + 2) = True
                End If

                If x - 1 >= 0 Then
                    rectsgranicy(x - 1, y) = True
                    rectsgranicy(x - 1, y + 1) = True
                    rectsgranicy(x - 1, y + 2) = True
                End If
                If y + 3 <= 9 Then
                    rectsgranicy(x, y + 3) = True
                End If

                If y + 3 <= 9 And x - 1 >= 0 Then
                    rectsgranicy(x - 1, y + 3) = True
                End If
                If y + 3 <= 9 And x + 1 <= 9 Then
                    rectsgranicy(x + 1, y + 3) = True
                End If
                If y - 1 >= 0 Then
                    rectsgranicy(x, y - 1) = True
                End If

                If y - 1 >= 0 And x - 1 >= 0 Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
                If y - 1 >= 0 And x + 1 <= 9 Then
                    rectsgranicy(x + 1, y - 1) = True
                End If
            End If
        ElseIf statekFocus = 0 Then

            ' Four-cell ship. Example, vertical at (6, 2): ship rows 6 to 9 in column 2, side
            ' cells in columns 1 and 3 for rows 6 to 9, and a top cap of row 5, columns 1 to 3; x
            ' + 4 = 10, so no bottom cap, 15 cells in all.
            rectsgranicy(x, y) = True
            isShipPart(x, y) = True
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then
                rectsgranicy(x + 1, y) = True
                isShipPart(x + 1, y) = True
                rectsgranicy(x + 2, y) = True
                isShipPart(x + 2, y) = True
                rectsgranicy(x + 3, y) = True
                isShipPart(x + 3, y) = True

                If y + 1 <= 9 Then
                    rectsgranicy(x, y + 1) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 2, y + 1) = True
                    rectsgranicy(x + 3, y + 1) = True
                End If

                If y - 1 >= 0 Then
                    rectsgranicy(x, y - 1) = True
                    rectsgranicy(x + 1, y - 1) = True
                    rectsgranicy(x + 2, y - 1) = True
                    rectsgranicy(x + 3, y - 1) = True
                End If

                ' Bottom cap at row x+4 with its diagonals.
                If x + 4 <= 9 Then
                    rectsgranicy(x + 4, y) = True
                End If
                If x + 4 <= 9 And y + 1 <= 9 Then
                    rectsgranicy(x + 4, y + 1) = True
                End If
                If x + 4 <= 9 And y - 1 >= 0 Then
                    rectsgranicy(x + 4, y - 1) = True
                End If

                If x - 1 >= 0 Then
                    rectsgranicy(x - 1, y) = True
                End If
                If x - 1 >= 0 And y + 1 <= 9 Then
                    rectsgranicy(x - 1, y + 1) = True
                End If
                If x - 1 >= 0 And y - 1 >= 0 Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
            Else
                ' Horizontal four-cell ship on columns y to y+3; the same example mirrored,
                ' anchored at (2, 6), also marks 15 cells and has no right cap.
                rectsgranicy(x, y + 1) = True
                isShipPart(x, y + 1) = True
                rectsgranicy(x, y + 2) = True
                isShipPart(x, y + 2) = True
                rectsgranicy(x, y + 3) = True
                isShipPart(x, y + 3) = True

                If x + 1 <= 9 Then
                    rectsgranicy(x + 1, y) = True
                    rectsgranicy(x + 1, y + 1) = True
                    rectsgranicy(x + 1, y + 2) = True
                    rectsgranicy(x + 1, y + 3) = True
                End If

                If x - 1 >= 0 Then
                    rectsgranicy(x - 1, y) = True
                    rectsgranicy(x - 1, y + 1) = True
                    rectsgranicy(x - 1, y + 2) = True
                    rectsgranicy(x - 1, y + 3) = True
                End If
                If y + 4 <= 9 Then
                    rectsgranicy(x, y + 4) = True
                End If

                If y + 4 <= 9 And x - 1 >= 0 Then
                    rectsgranicy(x - 1, y + 4) = True
                End If
                If y + 4 <= 9 And x + 1 <= 9 Then
                    rectsgranicy(x + 1, y + 4) = True
                End If
                If y - 1 >= 0 Then
                    rectsgranicy(x, y - 1) = True
                End If

                If y - 1 >= 0 And x - 1 >= 0 Then
                    rectsgranicy(x - 1, y - 1) = True
                End If
                If y - 1 >= 0 And x + 1 <= 9 Then
                    rectsgranicy(x + 1, y - 1) = True
                End If

            End If
        End If

    End Sub

    'Przycisk specjalny do przejscia gry dla gracza 1 do etapu 2
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' Ends board 1's setup: shows the grid without ships so the placements are hidden, and
        ' turns input over to board 6.
        DoubleBufferPanel1.BackgroundImage = bitglownaGry
        ' Button2 stays disabled until board 6 also has ten ships.
        Button2.Enabled = False
        Button1.Enabled = False
        Button1.Visible = False
        ' Board 1 takes no clicks until the intro enables it.
        DoubleBufferPanel1.Enabled = False
        DoubleBufferPanel6.Enabled = True
        ' Setup on board 6 restarts at type 0 with every selector panel enabled again, since
        ' sprawdezczymozna disabled them as board 1's quotas filled.
        statekFocus = 0
        DoubleBufferPanel5.Enabled = True
        DoubleBufferPanel4.Enabled = True
        DoubleBufferPanel3.Enabled = True
        DoubleBufferPanel2.Enabled = True

        ' Panel 5 is highlighted to match type 0 and the rest cleared, replacing the red set at
        ' the end of board 1's setup.
        DoubleBufferPanel5.BackColor = Color.FromArgb(128, 255, 128)
        DoubleBufferPanel4.BackColor = Color.Transparent
        DoubleBufferPanel3.BackColor = Color.Transparent
        DoubleBufferPanel2.BackColor = Color.Transparent

        ' Board 6's image is reset to the four-cell ship to match the reset type.
        wybranyStatek2 = My.Resources.statek4_mini

        ' From now on the wheel redraws the preview on board 6.
        ukladagracz1 = False
    End Sub

    'Funkcja powoduje obrót statku graczy 
    Private Sub Form1_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Rotation only exists during setup; both orientation counters move together, whichever
        ' board is active.
        If graZaczeta = False Then
            ' A positive delta steps forward 0, 1, 2, 3, 0; any other delta steps backward 0, 3,
            ' 2, 1, 0.
            If e.Delta > 0 Then
                If pozycjaStatku + 1 <> 4 Then
                    pozycjaStatku += 1
                Else
                    pozycjaStatku = 0
                End If
                ' Selector panel clicks reset only pozycjaStatku, so the two counters can differ.
                If pozycjaStatku2 + 1 <> 4 Then
                    pozycjaStatku2 += 1
                Else
                    pozycjaStatku2 = 0
                End If
            Else
                If pozycjaStatku - 1 <> -1 Then
                    pozycjaStatku -= 1
                Else
                    pozycjaStatku = 3
                End If

                If pozycjaStatku2 - 1 <> -1 Then
                    pozycjaStatku2 -= 1
                Else
                    pozycjaStatku2 = 3
                End If


            End If

            ' The preview is redrawn at once on the board being set up, so the new orientation and
            ' its verdict show without moving the mouse.
            If ukladagracz1 = True Then
                Dim temp As New Bitmap(bitglowna)
                Dim myGraphic As Graphics = Graphics.FromImage(temp)
                Dim allowDraw As Boolean = False
                Dim m As Point = DoubleBufferPanel1.PointToClient(Cursor.Position)

                For col As Integer = 0 To 9
                    For row As Integer = 0 To 9
                        ' The wheel event's coordinates depend on where it arrives, so the cell is
                        ' taken from the mouse position in DoubleBufferPanel1's own coordinates.
                        If rects(row, col).Location.X - 2 <= m.X And rects(row, col).Location.X + rects(row, col).Width + 2 >= m.X Then
                            If rects(row, col).Location.Y - 2 <= m.Y And rects(row, col).Location.Y + rects(row, col).Height + 2 >= m.Y Then
                                If isShipPart(row, col) = False Then
                                    Dim bmp As New Bitmap(wybranyStatek)
                                    Dim czymozna As Boolean = sprawdezczymozna(row, col)

                                    If czymozna = False Then
                                        allowleftclick = True
                                        For i As Integer = 0 To bmp.Width - 1
                                            For j As Integer = 0 To bmp.Height - 1
                                                Dim clr As Color = bmp.GetPixel(i, j)
                                                If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                    bmp.SetPixel(i, j, Color.FromArgb(100, 0, 255, 0))
                                                End If
                                            Next
                                        Next
                                    Else
                                        allowleftclick = False
                                        For i As Integer = 0 To bmp.Width - 1
                                            For j As Integer = 0 To bmp.Height - 1
                                                Dim clr As Color = bmp.GetPixel(i, j)
                                                If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                    bmp.SetPixel(i, j, Color.FromArgb(100, 255, 0, 0))
                                                End If
                                            Next
                                        Next
                                    End If

                                    If pozycjaStatku = 1 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate270FlipX)
                                    ElseIf pozycjaStatku = 2 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate180FlipX)
                                    ElseIf pozycjaStatku = 3 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate90FlipX)
                                    End If

                                    myGraphic.DrawImage(bmp, rects(row, col).Location.X, rects(row, col).Location.Y)

                                    allowDraw = True
                                End If
                            End If
                        End If
                    Next
                Next
                If allowDraw = True Then
                    Me.Cursor = Cursors.Hand
                    jestemwedycji = True
                Else
                    Me.Cursor = Cursors.Arrow
                    jestemwedycji = False
                End If

                DoubleBufferPanel1.BackgroundImage = temp
                myGraphic.Dispose()
                Me.Refresh()
            Else
                ' Board 6 preview, using rects2, isShipPart2, sprawdezczymozna2 and
                ' allowleftclick2.
                Dim temp As New Bitmap(bitglowna2)
                Dim myGraphic As Graphics = Graphics.FromImage(temp)
                Dim allowDraw As Boolean = False
                Dim m As Point = DoubleBufferPanel6.PointToClient(Cursor.Position)

                For col As Integer = 0 To 9
                    For row As Integer = 0 To 9
                        ' Likewise, in DoubleBufferPanel6's own coordinates.
                        If rects2(row, col).Location.X - 2 <= m.X And rects2(row, col).Location.X + rects2(row, col).Width + 2 >= m.X Then
                            If rects2(row, col).Location.Y - 2 <= m.Y And rects2(row, col).Location.Y + rects2(row, col).Height + 2 >= m.Y Then
                                If isShipPart2(row, col) = False Then
                                    Dim bmp As New Bitmap(wybranyStatek2)
                                    Dim czymozna As Boolean = sprawdezczymozna2(row, col)

                                    If czymozna = False Then
                                        allowleftclick2 = True
                                        For i As Integer = 0 To bmp.Width - 1
                                            For j As Integer = 0 To bmp.Height - 1
                                                Dim clr As Color = bmp.GetPixel(i, j)
                                                If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                    bmp.SetPixel(i, j, Color.FromArgb(100, 0, 255, 0))
                                                End If
                                            Next
                                        Next
                                    Else
                                        allowleftclick2 = False
                                        For i As Integer = 0 To bmp.Width - 1
                                            For j As Integer = 0 To bmp.Height - 1
                                                Dim clr As Color = bmp.GetPixel(i, j)
                                                If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                    bmp.SetPixel(i, j, Color.FromArgb(100, 255, 0, 0))
                                                End If
                                            Next
                                        Next
                                    End If

                                    If pozycjaStatku2 = 1 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate270FlipX)
                                    ElseIf pozycjaStatku2 = 2 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate180FlipX)
                                    ElseIf pozycjaStatku2 = 3 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate90FlipX)
                                    End If

                                    myGraphic.DrawImage(bmp, rects2(row, col).Location.X, rects2(row, col).Location.Y)

                                    allowDraw = True
                                End If
                            End If
                        End If
                    Next
                Next
                If allowDraw = True Then
                    Me.Cursor = Cursors.Hand
                    jestemwedycji2 = True
                Else
                    Me.Cursor = Cursors.Arrow
                    jestemwedycji2 = False
                End If

                DoubleBufferPanel6.BackgroundImage = temp
                myGraphic.Dispose()
                Me.Refresh()
            End If
        End If
    End Sub

#End Region

#Region "Przygotowanie statków gracza 2"

    Private Sub initRectangles2()

        ' Same construction as initRectangles, with board 2's own random background.
        kolekcjaStatkow2 = New Collection
        kolekcjaStatkow2.Clear()

        Dim myGraphic As Graphics = Graphics.FromImage(bitglowna2)
        Dim myGraphic2 As Graphics = Graphics.FromImage(bitglownaGry2)
        Dim myGraphic3 As Graphics = Graphics.FromImage(czystabitmapa2)
        Dim wybierzTlo As Integer = ran.Next(0, 4)

        If wybierzTlo = 0 Then
            myGraphic.DrawImage(My.Resources.tlo1, 0, 0)
            myGraphic2.DrawImage(My.Resources.tlo1, 0, 0)
            myGraphic3.DrawImage(My.Resources.tlo1, 0, 0)
        ElseIf wybierzTlo = 1 Then
            myGraphic.DrawImage(My.Resources.tlo2, 0, 0)
            myGraphic2.DrawImage(My.Resources.tlo2, 0, 0)
            myGraphic3.DrawImage(My.Resources.tlo2, 0, 0)
        ElseIf wybierzTlo = 2 Then
            myGraphic.DrawImage(My.Resources.tlo3, 0, 0)
            myGraphic2.DrawImage(My.Resources.tlo3, 0, 0)
            myGraphic3.DrawImage(My.Resources.tlo3, 0, 0)
        ElseIf wybierzTlo = 3 Then
            myGraphic.DrawImage(My.Resources.tlo4, 0, 0)
            myGraphic2.DrawImage(My.Resources.tlo4, 0, 0)
            myGraphic3.DrawImage(My.Resources.tlo4, 0, 0)
        End If

        ReDim rects2(9, 9)
        ReDim rectsgranicy2(9, 9)
        ReDim isShipPart2(9, 9)

        Dim mybrush As New SolidBrush(Color.FromArgb(60, 255, 255, 255))

        For j As Integer = 0 To 9
            For i As Integer = 0 To 9
                ' Board 2 cells are 40 px from 12, on the same 46-px pitch. Example: row 0, column
                ' 9 gives X = 12 + 414 = 426, ending at 466 inside the 478-px bitmap.
                rects2(i, j) = New Rectangle(12 + 46 * j, 12 + 46 * i, 40, 40)
                isShipPart2(i, j) = False
                rectsgranicy2(i, j) = False
                myGraphic.FillRectangle(mybrush, rects2(i, j))
                myGraphic2.FillRectangle(mybrush, rects2(i, j))
            Next
        Next
        ' Board 6 starts on its setup image.
        DoubleBufferPanel6.BackgroundImage = bitglowna2
        myGraphic.Dispose()
        myGraphic2.Dispose()
        myGraphic3.Dispose()
        Me.Refresh()
    End Sub

    Private Sub DoubleBufferPanel6_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel6.MouseMove
        ' Mouse movement over board 6, mirroring board 1's handler with board 2's arrays,
        ' sprawdezczymozna2 and allowleftclick2.
        If graZaczeta = False Then
            Dim temp As New Bitmap(bitglowna2)
            Dim myGraphic As Graphics = Graphics.FromImage(temp)
            Dim allowDraw As Boolean = False

            For col As Integer = 0 To 9
                For row As Integer = 0 To 9
                    ' With 40-px cells from 12, the widened range of column 0 is X 10 to 54 and
                    ' column 1 starts at 56, so a pointer at X = 55 maps to no cell and draws no
                    ' preview.
                    If rects2(row, col).Location.X - 2 <= e.X And rects2(row, col).Location.X + rects2(row, col).Width + 2 >= e.X Then
                        If rects2(row, col).Location.Y - 2 <= e.Y And rects2(row, col).Location.Y + rects2(row, col).Height + 2 >= e.Y Then
                            ' No preview over board 2's existing ship cells.
                            If isShipPart2(row, col) = False Then
                                Dim bmp As New Bitmap(wybranyStatek2)
                                Dim czymozna As Boolean = sprawdezczymozna2(row, col)

                                If czymozna = False Then
                                    allowleftclick2 = True
                                    For i As Integer = 0 To bmp.Width - 1
                                        For j As Integer = 0 To bmp.Height - 1
                                            Dim clr As Color = bmp.GetPixel(i, j)
                                            If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                bmp.SetPixel(i, j, Color.FromArgb(100, 0, 255, 0))
                                            End If
                                        Next
                                    Next
                                Else
                                    allowleftclick2 = False
                                    For i As Integer = 0 To bmp.Width - 1
                                        For j As Integer = 0 To bmp.Height - 1
                                            Dim clr As Color = bmp.GetPixel(i, j)
                                            If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                bmp.SetPixel(i, j, Color.FromArgb(100, 255, 0, 0))
                                            End If
                                        Next
                                    Next
                                End If

                                If pozycjaStatku2 = 1 Then
                                    bmp.RotateFlip(RotateFlipType.Rotate270FlipX)
                                ElseIf pozycjaStatku2 = 2 Then
                                    bmp.RotateFlip(RotateFlipType.Rotate180FlipX)
                                ElseIf pozycjaStatku2 = 3 Then
                                    bmp.RotateFlip(RotateFlipType.Rotate90FlipX)
                                End If

                                myGraphic.DrawImage(bmp, rects2(row, col).Location.X, rects2(row, col).Location.Y)
                                bmp.Dispose()

                                allowDraw = True
                            End If
                        End If
                    End If
                Next
            Next

            If allowDraw = True Then
                Me.Cursor = Cursors.Hand
                jestemwedycji2 = True
            Else
                Me.Cursor = Cursors.Arrow
                jestemwedycji2 = False
            End If

            ' Frees the previous preview bitmap, never bitglowna2, which later previews still
            ' copy.
            If DoubleBufferPanel6.BackgroundImage IsNot bitglowna2 Then DoubleBufferPanel6.BackgroundImage.Dispose()
            DoubleBufferPanel6.BackgroundImage = temp
            myGraphic.Dispose()
            Me.Refresh()
        Else

            Dim allowDraw As Boolean = False

            For col As Integer = 0 To 9
                For row As Integer = 0 To 9
                    ' In play this test has no 2-px margin: column 0 spans X 12 to 52 only.
                    If rects2(row, col).Location.X <= e.X And rects2(row, col).Location.X + rects2(row, col).Width >= e.X Then
                        If rects2(row, col).Location.Y <= e.Y And rects2(row, col).Location.Y + rects2(row, col).Height >= e.Y Then
                            If listapudlo2.Contains(rects2(row, col)) = False And trafione2.Contains(rects2(row, col)) = False Then
                                allowDraw = True
                            End If
                        End If
                    End If
                Next
            Next

            If allowDraw = True Then
                Me.Cursor = Cursors.Hand
                jestemwedycji2 = True
            Else
                Me.Cursor = Cursors.Arrow
                jestemwedycji2 = False
            End If
        End If

    End Sub

#End Region

    Private Function sprawdezczymozna(ByVal i As Integer, ByVal j As Integer) As Boolean
        ' sprawdzenie czy mozna dokonczyc statek
        Dim ileTegoTypu As Integer = 0
        ' First pass: quota check over the ships already placed. It returns True, and disables and
        ' reddens the type's selector panel, once the count for the current type reaches its
        ' limit: one four-cell, two three-cell, four one-cell or three two-cell ships.
        Dim koniec As Integer = kolekcjaStatkow.Count
        ' koniec is read once; nothing is added to the Collection during the loop.
        For x As Integer = 1 To koniec
            ' mamy dokonczony czterodzielny statek a chcemy ustawic trzy lub dwudzielny
            If statekFocus = 0 Then
                ' A single four-cell ship is enough to block type 0.
                If kolekcjaStatkow(x).statekFocus = 0 Then
                    DoubleBufferPanel5.Enabled = False
                    DoubleBufferPanel5.BackColor = Color.Red
                    Return True
                End If
            ElseIf statekFocus = 1 Then
                If kolekcjaStatkow(x).statekFocus = 1 Then
                    ileTegoTypu += 1
                End If
                ' The count is tested after each record, so the function returns as soon as the
                ' second type-1 ship is seen. Example: records of types 0, 1, 2, 1 return True at
                ' the fourth.
                If ileTegoTypu = 2 Then
                    DoubleBufferPanel4.Enabled = False
                    DoubleBufferPanel4.BackColor = Color.Red
                    Return True
                End If
            ElseIf statekFocus = 2 Then
                If kolekcjaStatkow(x).statekFocus = 2 Then
                    ileTegoTypu += 1
                End If
                ' Four one-cell ships fill type 2.
                If ileTegoTypu = 4 Then
                    DoubleBufferPanel3.Enabled = False
                    DoubleBufferPanel3.BackColor = Color.Red
                    Return True
                End If
            ElseIf statekFocus = 3 Then
                If kolekcjaStatkow(x).statekFocus = 3 Then
                    ileTegoTypu += 1
                End If
                ' Three two-cell ships fill type 3.
                If ileTegoTypu = 3 Then
                    DoubleBufferPanel2.Enabled = False
                    DoubleBufferPanel2.BackColor = Color.Red
                    Return True
                End If
            End If
        Next

        ' Second pass: the ship's own cells must all be free in rectsgranicy. Ring cells need no
        ' check of their own, because every earlier ship marked its full ring, so any new cell
        ' touching a ship, even diagonally, is already True.
        If statekFocus = 2 Then
            If Not rectsgranicy(i, j) Then
                Return False
            Else
                Return True
            End If
        ElseIf statekFocus = 3 Then

            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then

                ' The far end must fit: a vertical two-cell ship needs row i + 1 no more than 9,
                ' otherwise it is rejected.
                If i + 1 <= 9 Then

                    ' Both cells must be False in rectsgranicy for a False (allowed) result.
                    If Not rectsgranicy(i, j) And Not rectsgranicy(i + 1, j) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else
                ' A horizontal two-cell ship needs column j + 1 no more than 9.
                If j + 1 <= 9 Then
                    If Not rectsgranicy(i, j + 1) And Not rectsgranicy(i, j) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            End If
        ElseIf statekFocus = 1 Then

            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then

                ' Example: a vertical three-cell ship anchored on row 8 would need row 10, so it
                ' is rejected; on row 7 it checks rows 7, 8 and 9.
                If i + 2 <= 9 Then

                    If Not rectsgranicy(i, j) And Not rectsgranicy(i + 1, j) And Not rectsgranicy(i + 2, j) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else
                If j + 2 <= 9 Then
                    If Not rectsgranicy(i, j + 1) And Not rectsgranicy(i, j) And Not rectsgranicy(i, j + 2) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            End If
        ElseIf statekFocus = 0 Then
            If pozycjaStatku = 0 Or pozycjaStatku = 2 Then

                ' A vertical four-cell ship fits only with its anchor on rows 0 to 6.
                If i + 3 <= 9 Then

                    If Not rectsgranicy(i, j) And Not rectsgranicy(i + 1, j) And Not rectsgranicy(i + 2, j) And Not rectsgranicy(i + 3, j) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else
                ' Horizontal: anchor on columns 0 to 6; the cells are tested in the order j+1, j,
                ' j+2, j+3, which does not change the result.
                If j + 3 <= 9 Then
                    If Not rectsgranicy(i, j + 1) And Not rectsgranicy(i, j) And Not rectsgranicy(i, j + 2) And Not rectsgranicy(i, j + 3) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            End If
        End If

        ' Any other statekFocus counts as blocked.
        Return True

    End Function

    Private Function sprawdezczymozna2(ByVal i As Integer, ByVal j As Integer) As Boolean
        ' sprawdzenie czy mozna dokonczyc statek
        Dim ileTegoTypu As Integer = 0
        ' Same checks for board 2, reading kolekcjaStatkow2, rectsgranicy2 and pozycjaStatku2. The
        ' selector panels are shared, so its quota hits disable the same panels board 1 used.
        Dim koniec As Integer = kolekcjaStatkow2.Count
        For x As Integer = 1 To koniec
            If statekFocus = 0 Then
                If kolekcjaStatkow2(x).statekFocus = 0 Then
                    DoubleBufferPanel5.Enabled = False
                    DoubleBufferPanel5.BackColor = Color.Red
                    Return True
                End If
            ElseIf statekFocus = 1 Then
                If kolekcjaStatkow2(x).statekFocus = 1 Then
                    ileTegoTypu += 1
                End If
                If ileTegoTypu = 2 Then
                    DoubleBufferPanel4.Enabled = False
                    DoubleBufferPanel4.BackColor = Color.Red
                    Return True
                End If
            ElseIf statekFocus = 2 Then
                If kolekcjaStatkow2(x).statekFocus = 2 Then
                    ileTegoTypu += 1
                End If
                If ileTegoTypu = 4 Then
                    DoubleBufferPanel3.Enabled = False
                    DoubleBufferPanel3.BackColor = Color.Red
                    Return True
                End If
            ElseIf statekFocus = 3 Then
                If kolekcjaStatkow2(x).statekFocus = 3 Then
                    ileTegoTypu += 1
                End If
                If ileTegoTypu = 3 Then
                    DoubleBufferPanel2.Enabled = False
                    DoubleBufferPanel2.BackColor = Color.Red
                    Return True
                End If
            End If
        Next

        If statekFocus = 2 Then
            If Not rectsgranicy2(i, j) Then
                Return False
            Else
                Return True
            End If
        ElseIf statekFocus = 3 Then

            If pozycjaStatku2 = 0 Or pozycjaStatku2 = 2 Then

                If i + 1 <= 9 Then

                    If Not rectsgranicy2(i, j) And Not rectsgranicy2(i + 1, j) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else
                If j + 1 <= 9 Then
                    If Not rectsgranicy2(i, j + 1) And Not rectsgranicy2(i, j) Then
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

                If i + 2 <= 9 Then

                    If Not rectsgranicy2(i, j) And Not rectsgranicy2(i + 1, j) And Not rectsgranicy2(i + 2, j) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else
                If j + 2 <= 9 Then
                    If Not rectsgranicy2(i, j + 1) And Not rectsgranicy2(i, j) And Not rectsgranicy2(i, j + 2) Then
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

                If i + 3 <= 9 Then

                    If Not rectsgranicy2(i, j) And Not rectsgranicy2(i + 1, j) And Not rectsgranicy2(i + 2, j) And Not rectsgranicy2(i + 3, j) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else
                If j + 3 <= 9 Then
                    If Not rectsgranicy2(i, j + 1) And Not rectsgranicy2(i, j) And Not rectsgranicy2(i, j + 2) And Not rectsgranicy2(i, j + 3) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            End If
        End If

        Return True

    End Function

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        ' Board 6 now shows only its grid, hiding board 2's ships, and takes no input until the
        ' intro ends.
        DoubleBufferPanel6.BackgroundImage = bitglownaGry2
        DoubleBufferPanel6.Enabled = False

        Button2.Visible = False
        Button1.Visible = False
        ' Button3 starts the intro.
        Button3.Visible = True

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ' The selector panels and their labels are hidden before the intro, since both fleets are
        ' set.
        DoubleBufferPanel5.Visible = False
        Label1.Visible = False
        DoubleBufferPanel4.Visible = False
        Label2.Visible = False
        DoubleBufferPanel3.Visible = False
        Label3.Visible = False
        DoubleBufferPanel2.Visible = False
        Label4.Visible = False

        Button3.Visible = False

        ' Timer1 drives the intro; its final tick starts play.
        Timer1.Start()

    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick

        ' First phase: the boards close in until board 6's left edge is at most 1 px right of
        ' board 1's right edge.
        If zderzenie = False Then


            ' Board 1 moves right and board 6 left by 10 px each, so their gap shrinks by 20 px
            ' per tick.
            DoubleBufferPanel1.Location = New Point(DoubleBufferPanel1.Location.X + 10, DoubleBufferPanel1.Location.Y)
            DoubleBufferPanel6.Location = New Point(DoubleBufferPanel6.Location.X - 10, DoubleBufferPanel6.Location.Y)
            If DoubleBufferPanel6.Location.X - 1 <= (DoubleBufferPanel1.Location.X + DoubleBufferPanel1.Width) Then
                ' Switches to the rebound phase from the next tick.
                zderzenie = True
                My.Computer.Audio.Play(My.Resources.Bomb_SoundBible_com_891110113, AudioPlayMode.Background)

            End If
        Else

            ' Phase two backs both boards off 5 px per tick. From 103 it takes 18 steps to reach
            ' 13, by which time the other board is back at 666, and the next tick stops the timer.
            ' Both boards are then snapped to their designer locations.
            If DoubleBufferPanel1.Location.X <= 13 Then
                Timer1.Stop()

                DoubleBufferPanel1.Location = New Point(13, 13)
                ' Enabling both boards here is temporary: the Gracz1Strzela or Gracz2Strzela call
                ' below disables one of them again.
                DoubleBufferPanel1.Enabled = True
                DoubleBufferPanel6.Location = New Point(666, 13)
                DoubleBufferPanel6.Enabled = True

                ' Fleet strips are drawn for the first time, with all ten ships of each board
                ' afloat.
                generujstatkiGracza1()
                generujstatkiGracza2()

                ' Values 0 to 49 lead to Gracz1Strzela and 50 to 99 to Gracz2Strzela, so each has
                ' probability one half. Gracz1Strzela leaves board 6 enabled for shots,
                ' Gracz2Strzela board 1.
                Dim kto As Integer = ran.Next(0, 100)

                If kto < 50 Then
                    Gracz1Strzela()
                    Timer2.Start()
                Else
                    Gracz2Strzela()
                    Timer3.Start()
                End If

            Else

                ' Each rebound tick moves the boards 5 px apart and shakes them vertically.
                DoubleBufferPanel1.Location = New Point(DoubleBufferPanel1.Location.X - 5, DoubleBufferPanel1.Location.Y)
                DoubleBufferPanel6.Location = New Point(DoubleBufferPanel6.Location.X + 5, DoubleBufferPanel6.Location.Y)

                ' tikacz alternates, so consecutive ticks cancel vertically and the boards bounce
                ' by 3 px.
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

    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick

        ' zwingracza1 True slides PictureBox1 and PictureBox2 left to 139, otherwise right to 311,
        ' 20 px per tick. The 172-px distance is not a multiple of 20, so the last step overshoots
        ' and the snap puts it back: from 311 the ninth tick reaches 131 and is set to 139.
        If zwingracza1 = True Then

            PictureBox1.Location = New Point(PictureBox1.Location.X - 20, PictureBox1.Location.Y)
            PictureBox2.Location = New Point(PictureBox2.Location.X - 20, PictureBox2.Location.Y)
            If PictureBox1.Location.X <= 139 Then
                Timer2.Stop()
                PictureBox1.Location = New Point(139, 18)
                PictureBox2.Location = New Point(139, 269)

            End If
        Else
            PictureBox1.Location = New Point(PictureBox1.Location.X + 20, PictureBox1.Location.Y)
            PictureBox2.Location = New Point(PictureBox2.Location.X + 20, PictureBox2.Location.Y)
            If PictureBox1.Location.X >= 311 Then
                Timer2.Stop()
                PictureBox1.Location = New Point(311, 18)
                PictureBox2.Location = New Point(311, 269)

            End If
        End If


    End Sub

    'przesunięcie obrazka - napisu gracz 1 trafił
    Private Sub Timer4_Tick(sender As System.Object, e As System.EventArgs) Handles Timer4.Tick

        ' gracz1trafil True slides PictureBox3 right to 311, otherwise left to 139, snapping at
        ' the end like Timer2.
        If gracz1trafil = True Then
            PictureBox3.Location = New Point(PictureBox3.Location.X + 20, PictureBox3.Location.Y)
            If PictureBox3.Location.X >= 311 Then
                Timer4.Stop()
                PictureBox3.Location = New Point(311, 380)
            End If
        Else
            PictureBox3.Location = New Point(PictureBox3.Location.X - 20, PictureBox3.Location.Y)
            If PictureBox3.Location.X <= 139 Then
                Timer4.Stop()
                PictureBox3.Location = New Point(139, 380)
            End If
        End If

    End Sub

    Private Sub Timer6_Tick(sender As System.Object, e As System.EventArgs) Handles Timer6.Tick

        ' Started when board 2's fleet is gone; slides PictureBox7 right until it rests at 311.
        PictureBox7.Location = New Point(PictureBox7.Location.X + 20, PictureBox7.Location.Y)
        If PictureBox7.Location.X >= 311 Then
            Timer6.Stop()
            PictureBox7.Location = New Point(311, 158)
        End If

    End Sub

#Region "Timer 3 i 4"
    Private Sub Timer3_Tick(sender As System.Object, e As System.EventArgs) Handles Timer3.Tick
        ' Mirror of Timer2 for PictureBox6 and PictureBox4 between 499 and 671: zwingracza2 True
        ' moves them right, otherwise left.
        If zwingracza2 = True Then
            PictureBox6.Location = New Point(PictureBox6.Location.X + 20, PictureBox6.Location.Y)
            PictureBox4.Location = New Point(PictureBox4.Location.X + 20, PictureBox4.Location.Y)
            If PictureBox6.Location.X >= 671 Then
                Timer3.Stop()
                PictureBox6.Location = New Point(671, 18)
                PictureBox4.Location = New Point(671, 269)

            End If
        Else
            PictureBox6.Location = New Point(PictureBox6.Location.X - 20, PictureBox6.Location.Y)
            PictureBox4.Location = New Point(PictureBox4.Location.X - 20, PictureBox4.Location.Y)
            If PictureBox6.Location.X <= 499 Then
                Timer3.Stop()
                PictureBox6.Location = New Point(499, 18)
                PictureBox4.Location = New Point(499, 269)

            End If
        End If
    End Sub

    'przesunięcie obrazka - napisu gracz 2 trafił
    Private Sub Timer5_Tick(sender As System.Object, e As System.EventArgs) Handles Timer5.Tick
        ' gracz2trafil True slides PictureBox5 left to 499, otherwise right to 671. Example from
        ' 671: after 8 ticks it is at 511, the ninth reaches 491 and is snapped to 499.
        If gracz2trafil = True Then
            PictureBox5.Location = New Point(PictureBox5.Location.X - 20, PictureBox5.Location.Y)
            If PictureBox5.Location.X <= 499 Then
                Timer5.Stop()
                PictureBox5.Location = New Point(499, 380)
            End If
        Else
            PictureBox5.Location = New Point(PictureBox5.Location.X + 20, PictureBox5.Location.Y)
            If PictureBox5.Location.X >= 671 Then
                Timer5.Stop()
                PictureBox5.Location = New Point(671, 380)
            End If
        End If

    End Sub

#End Region
    Private Sub Timer7_Tick(sender As System.Object, e As System.EventArgs) Handles Timer7.Tick

        ' Started when board 1's fleet is gone; slides PictureBox8 left until it rests at 499.
        PictureBox8.Location = New Point(PictureBox8.Location.X - 20, PictureBox8.Location.Y)
        If PictureBox8.Location.X <= 499 Then
            Timer7.Stop()
            PictureBox8.Location = New Point(499, 158)
        End If

    End Sub
    'Dodawania statków na planszę gracza 2 i walidacja
    Private Sub DoubleBufferPanel6_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DoubleBufferPanel6.MouseClick
        ' Clicks on board 6, mirroring board 1's handler with the suffix-2 state. Placing the
        ' tenth ship here also ends setup for both boards, and shots here go through Gracz2Strzela
        ' on a miss.
        If graZaczeta = False Then 'JEszcze statki nie sa wystawiane

            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' statekFocus is shared with board 1, so a right click here continues from
                ' whatever type was last chosen.
                If statekFocus + 1 = 4 Then
                    statekFocus = 0
                Else
                    statekFocus += 1
                End If

                If statekFocus = 3 Then
                    wybranyStatek2 = My.Resources.statek2_mini
                ElseIf statekFocus = 2 Then
                    wybranyStatek2 = My.Resources.Statek1_min
                ElseIf statekFocus = 1 Then
                    wybranyStatek2 = My.Resources.statek3_mini
                ElseIf statekFocus = 0 Then
                    wybranyStatek2 = My.Resources.statek4_mini
                End If

                ' Preview redraw at the click point for the new type, as on board 1.
                Dim temp As New Bitmap(bitglowna2)
                Dim myGraphic As Graphics = Graphics.FromImage(temp)
                Dim allowDraw As Boolean = False

                For col As Integer = 0 To 9
                    For row As Integer = 0 To 9
                        If rects2(row, col).Location.X - 2 <= e.X And rects2(row, col).Location.X + rects2(row, col).Width + 2 >= e.X Then
                            If rects2(row, col).Location.Y - 2 <= e.Y And rects2(row, col).Location.Y + rects2(row, col).Height + 2 >= e.Y Then
                                If isShipPart2(row, col) = False Then
                                    Dim bmp As New Bitmap(wybranyStatek2)
                                    Dim czymozna As Boolean = sprawdezczymozna2(row, col)

                                    If czymozna = False Then
                                        allowleftclick2 = True
                                        For i As Integer = 0 To bmp.Width - 1
                                            For j As Integer = 0 To bmp.Height - 1
                                                Dim clr As Color = bmp.GetPixel(i, j)
                                                If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                    bmp.SetPixel(i, j, Color.FromArgb(100, 0, 255, 0))
                                                End If
                                            Next
                                        Next
                                    Else
                                        allowleftclick2 = False
                                        For i As Integer = 0 To bmp.Width - 1
                                            For j As Integer = 0 To bmp.Height - 1
                                                Dim clr As Color = bmp.GetPixel(i, j)
                                                If clr = Color.FromArgb(0, 0, 0, 0) Then
                                                    bmp.SetPixel(i, j, Color.FromArgb(100, 255, 0, 0))
                                                End If
                                            Next
                                        Next
                                    End If

                                    If pozycjaStatku2 = 1 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate270FlipX)
                                    ElseIf pozycjaStatku2 = 2 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate180FlipX)
                                    ElseIf pozycjaStatku2 = 3 Then
                                        bmp.RotateFlip(RotateFlipType.Rotate90FlipX)
                                    End If

                                    myGraphic.DrawImage(bmp, rects2(row, col).Location.X, rects2(row, col).Location.Y)

                                    allowDraw = True
                                End If
                            End If
                        End If
                    Next
                Next
                If allowDraw = True Then
                    Me.Cursor = Cursors.Hand
                    jestemwedycji2 = True
                Else
                    Me.Cursor = Cursors.Arrow
                    jestemwedycji2 = False
                End If

                DoubleBufferPanel6.BackgroundImage = temp
                myGraphic.Dispose()
                Me.Refresh()
            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then

                ' Placement is gated by the latest board 6 preview, as on board 1.
                If allowleftclick2 = True Then
                    ' temp copies bitglowna2 and becomes the new base below.
                    Dim temp As New Bitmap(bitglowna2)
                    Dim myGraphic As Graphics = Graphics.FromImage(temp)
                    Dim allowDraw As Boolean = False

                    For col As Integer = 0 To 9
                        For row As Integer = 0 To 9
                            If rects2(row, col).Location.X - 2 <= e.X And rects2(row, col).Location.X + rects2(row, col).Width + 2 >= e.X Then
                                If rects2(row, col).Location.Y - 2 <= e.Y And rects2(row, col).Location.Y + rects2(row, col).Height + 2 >= e.Y Then
                                    If isShipPart2(row, col) = False Then
                                        ' Rotated with pozycjaStatku2 for board 6.
                                        Dim bmp As New Bitmap(wybranyStatek2)
                                        If pozycjaStatku2 = 0 Then
                                        ElseIf pozycjaStatku2 = 1 Then
                                            bmp.RotateFlip(RotateFlipType.Rotate270FlipX)
                                        ElseIf pozycjaStatku2 = 2 Then
                                            bmp.RotateFlip(RotateFlipType.Rotate180FlipX)
                                        ElseIf pozycjaStatku2 = 3 Then
                                            bmp.RotateFlip(RotateFlipType.Rotate90FlipX)
                                        End If

                                        ' Marks board 2's blocking and ship arrays from the anchor
                                        ' with the current type and pozycjaStatku2; the record
                                        ' below must list the same cells.
                                        blokujPanele2(row, col)

                                        ' Built as on board 1: anchor first, then the following
                                        ' cells in the chosen direction.
                                        Dim newship2 As warship2
                                        If statekFocus = 0 Then
                                            newship2.statekFocus = 0
                                            Dim tempRectsArray As New List(Of Rectangle)
                                            tempRectsArray.Add(rects2(row, col))
                                            ' Orientations 1 and 3 run along the row, 0 and 2 down
                                            ' the column, consistent with blokujPanele2.
                                            If pozycjaStatku2 = 1 Or pozycjaStatku2 = 3 Then
                                                tempRectsArray.Add(rects2(row, col + 1))
                                                tempRectsArray.Add(rects2(row, col + 2))
                                                tempRectsArray.Add(rects2(row, col + 3))
                                            Else
                                                tempRectsArray.Add(rects2(row + 1, col))
                                                tempRectsArray.Add(rects2(row + 2, col))
                                                tempRectsArray.Add(rects2(row + 3, col))
                                            End If
                                            newship2.rect = tempRectsArray
                                            newship2.mojObrazek = bmp
                                            kolekcjaStatkow2.Add(newship2)
                                        ElseIf statekFocus = 1 Then
                                            newship2.statekFocus = 1
                                            Dim tempRectsArray As New List(Of Rectangle)
                                            tempRectsArray.Add(rects2(row, col))
                                            If pozycjaStatku2 = 1 Or pozycjaStatku2 = 3 Then
                                                tempRectsArray.Add(rects2(row, col + 1))
                                                tempRectsArray.Add(rects2(row, col + 2))
                                            Else
                                                tempRectsArray.Add(rects2(row + 1, col))
                                                tempRectsArray.Add(rects2(row + 2, col))
                                            End If
                                            newship2.rect = tempRectsArray
                                            newship2.mojObrazek = bmp
                                            kolekcjaStatkow2.Add(newship2)
                                        ElseIf statekFocus = 2 Then
                                            ' One-cell ship: anchor only.
                                            newship2.statekFocus = 2
                                            Dim tempRectsArray As New List(Of Rectangle)
                                            tempRectsArray.Add(rects2(row, col))
                                            newship2.rect = tempRectsArray
                                            newship2.mojObrazek = bmp
                                            kolekcjaStatkow2.Add(newship2)
                                        ElseIf statekFocus = 3 Then
                                            newship2.statekFocus = 3
                                            Dim tempRectsArray As New List(Of Rectangle)
                                            tempRectsArray.Add(rects2(row, col))
                                            If pozycjaStatku2 = 1 Or pozycjaStatku2 = 3 Then
                                                tempRectsArray.Add(rects2(row, col + 1))

                                            Else
                                                tempRectsArray.Add(rects2(row + 1, col))
                                            End If

                                            newship2.rect = tempRectsArray
                                            newship2.mojObrazek = bmp
                                            kolekcjaStatkow2.Add(newship2)
                                        End If

                                        myGraphic.DrawImage(bmp, rects2(row, col).Location.X, rects2(row, col).Location.Y)
                                        allowDraw = True

                                    End If
                                End If
                            End If
                        Next
                    Next
                    If allowDraw = True Then
                        Me.Cursor = Cursors.Hand
                        jestemwedycji = True
                    Else
                        Me.Cursor = Cursors.Arrow
                        jestemwedycji = False
                    End If
                    ' The ship drawn on temp becomes part of bitglowna2, the base of all later
                    ' board 6 previews.
                    bitglowna2 = temp
                    DoubleBufferPanel6.BackgroundImage = bitglowna2
                    myGraphic.Dispose()

                    Me.Refresh()

                    ' The same full-fleet check for player 2. It also sets graZaczeta, which
                    ' switches both boards' mouse handlers to shooting, so it must only be set
                    ' once the second player has finished. Board 2 then stops taking clicks until
                    ' the intro, so none counts as a shot before the ready button.
                    If kolekcjaStatkow2.Count = 10 Then
                        Button2.Enabled = True
                        Button2.Visible = True
                        graZaczeta = True
                        DoubleBufferPanel6.Enabled = False
                        DoubleBufferPanel2.BackColor = Color.Red
                        DoubleBufferPanel3.BackColor = Color.Red
                        DoubleBufferPanel4.BackColor = Color.Red
                        DoubleBufferPanel5.BackColor = Color.Red
                    End If
                    My.Computer.Audio.Play(My.Resources.Shot, AudioPlayMode.Background)
                    ' Side-effect call: disables the current type's selector panel if board 2's
                    ' quota for it is now full.
                    sprawdezczymozna2(0, 0)

                End If
            End If
        Else
            ' Play phase on board 6: left clicks only.
            If e.Button = Windows.Forms.MouseButtons.Left Then

                ' Same scheme as board 1: redrawn from czystabitmapa2, with sunk ships written
                ' into it through myGraphic2.
                Dim temp As New Bitmap(czystabitmapa2)
                Dim myGraphic As Graphics = Graphics.FromImage(temp)
                Dim myGraphic2 As Graphics = Graphics.FromImage(czystabitmapa2)
                Dim statekstrzelono As Boolean = False
                Dim strzeldowodyili As Boolean = False
                Dim sprawdzpudlo As Boolean = True
                Dim sprawdzpudlo2 As Rectangle
                For col As Integer = 0 To 9
                    For row As Integer = 0 To 9
                        If rects2(row, col).Location.X - 2 <= e.X And rects2(row, col).Location.X + rects2(row, col).Width + 2 >= e.X Then
                            If rects2(row, col).Location.Y - 2 <= e.Y And rects2(row, col).Location.Y + rects2(row, col).Height + 2 >= e.Y Then
                                ' Fired cells are skipped, so the click neither counts nor passes
                                ' the turn.
                                If listapudlo2.Contains(rects2(row, col)) = False And trafione2.Contains(rects2(row, col)) = False Then
                                    strzeldowodyili = True
                                    For i As Integer = 1 To kolekcjaStatkow2.Count
                                        For j As Integer = 0 To kolekcjaStatkow2(i).rect.count - 1
                                            ' Location match against board 2's ship cells.
                                            If kolekcjaStatkow2(i).rect(j).location = rects2(row, col).Location Then
                                                statekstrzelono = True
                                                Dim myPCBox As New PictureBox
                                                myPCBox.Size = New Size(40, 40)
                                                myPCBox.BackColor = Color.White
                                                myPCBox.SizeMode = PictureBoxSizeMode.Zoom
                                                myPCBox.Location = New Point(rects2(row, col).Location.X, rects2(row, col).Location.Y)
                                                myPCBox.BackColor = Color.Transparent
                                                ' Board 6 markers join the same list as board 1's,
                                                ' so Timer8 animates both.
                                                listaPCB.Add(myPCBox)
                                                If Timer8.Enabled = False Then
                                                    Timer8.Start()
                                                End If

                                                DoubleBufferPanel6.Controls.Add(myPCBox)
                                                ' Places the new marker above the panel's other
                                                ' child controls, including earlier markers.
                                                myPCBox.BringToFront()
                                                ' Counted before the sunk test below, so this hit
                                                ' already counts toward it.
                                                trafione2.Add(rects2(row, col))
                                                sprawdzpudlo = False

                                                ' Sunk when every cell of this ship is in trafione2.
                                                Dim zatopiony As Boolean = True
                                                For k2 As Integer = 0 To kolekcjaStatkow2(i).rect.count - 1
                                                    If trafione2.Contains(kolekcjaStatkow2(i).rect(k2)) = False Then
                                                        zatopiony = False
                                                        Exit For
                                                    End If
                                                Next

                                                If zatopiony = True Then
                                                    Dim img As Image = kolekcjaStatkow2(i).mojObrazek

                                                    ' Drawn at rect(0) onto the shown copy and onto
                                                    ' czystabitmapa2 so it persists.
                                                    myGraphic.DrawImage(img, kolekcjaStatkow2(i).rect(0).Location.X, kolekcjaStatkow2(i).rect(0).Location.Y)
                                                    myGraphic2.DrawImage(img, kolekcjaStatkow2(i).rect(0).Location.X, kolekcjaStatkow2(i).rect(0).Location.Y)

                                                End If
                                            Else
                                                ' Holds the clicked cell for the miss record, as on
                                                ' board 1.
                                                sprawdzpudlo2 = rects2(row, col)
                                            End If
                                        Next
                                    Next
                                End If
                            End If
                        End If
                    Next
                Next

                ' No match: recorded as a miss on board 2.
                If sprawdzpudlo = True Then
                    listapudlo2.Add(sprawdzpudlo2)
                End If


                ' Brush names are swapped compared with board 1, but the result is the same: white
                ' for untouched cells, red for hits, nothing for misses.
                Dim mybrush As New SolidBrush(Color.FromArgb(60, 255, 255, 255))
                Dim mybrush2 As New SolidBrush(Color.FromArgb(60, 255, 0, 0))

                For i As Integer = 0 To 9
                    For j As Integer = 0 To 9

                        If listapudlo2.Contains(rects2(i, j)) = False And trafione2.Contains(rects2(i, j)) = False Then
                            myGraphic.FillRectangle(mybrush, rects2(i, j))
                        End If

                        If trafione2.Contains(rects2(i, j)) = True Then
                            myGraphic.FillRectangle(mybrush2, rects2(i, j))
                        End If
                    Next
                Next

                DoubleBufferPanel6.BackgroundImage = temp
                myGraphic.Dispose()
                myGraphic2.Dispose()
                Me.Refresh()

                ' Only a shot at an unfired cell continues past here.
                If strzeldowodyili = True Then
                    If statekstrzelono = False Then

                        ' A miss disables board 6 and enables board 1 through Gracz2Strzela; a hit
                        ' keeps board 6 enabled.
                        Gracz2Strzela()
                        My.Computer.Audio.Play(My.Resources.Hit, AudioPlayMode.Background)

                        ' Mirror of the board 1 miss: PictureBox1/2 slide left to 139,
                        ' PictureBox6/4 left to 499, and both hit banners go back.
                        zwingracza1 = True
                        zwingracza2 = False
                        gracz1trafil = False
                        Timer4.Start()
                        gracz2trafil = False
                        Timer5.Start()
                        Timer2.Start()
                        Timer3.Start()

                    Else
                        ' A hit on board 6 keeps it enabled; only the sound and a banner react.
                        My.Computer.Audio.Play(My.Resources.Bomb_SoundBible_com_891110113, AudioPlayMode.Background)

                        ' The first of consecutive hits here slides PictureBox3 right through
                        ' Timer4.
                        If gracz1trafil = False Then
                            gracz1trafil = True
                            Timer4.Start()
                        End If

                    End If
                    ' Refreshes board 6's fleet strip and ends the game there if nothing is
                    ' afloat.
                    generujstatkiGracza2()


                End If


            End If
        End If

    End Sub

#Region "Walidacja dokladania statkow gracza 2"
    Private Sub blokujPanele2(ByVal x As Integer, ByVal y As Integer)
        ' Board 2 counterpart of blokujPanele, using pozycjaStatku2 and the suffix-2 arrays with
        ' the same ring shapes. Ship cells are again unchecked, relying on sprawdezczymozna2
        ' having rejected anchors too near the edge.
        If statekFocus = 2 Then
            rectsgranicy2(x, y) = True
            isShipPart2(x, y) = True
            If x + 1 <= 9 Then
                rectsgranicy2(x + 1, y) = True
            Else

            End If

            If x - 1 >= 0 Then
                rectsgranicy2(x - 1, y) = True
            End If
            If y - 1 >= 0 Then
                rectsgranicy2(x, y - 1) = True
            End If
            If y + 1 <= 9 Then
                rectsgranicy2(x, y + 1) = True
            End If

            If x + 1 <= 9 And y - 1 >= 0 Then
                rectsgranicy2(x + 1, y - 1) = True
            End If
            If x - 1 >= 0 And y - 1 >= 0 Then
                rectsgranicy2(x - 1, y - 1) = True
            End If
            If x - 1 >= 0 And y + 1 <= 9 Then
                rectsgranicy2(x - 1, y + 1) = True
            End If
            If y + 1 <= 9 And x + 1 <= 9 Then
                rectsgranicy2(x + 1, y + 1) = True
            End If


        ElseIf statekFocus = 3 Then

            rectsgranicy2(x, y) = True
            isShipPart2(x, y) = True
            If pozycjaStatku2 = 0 Or pozycjaStatku2 = 2 Then
                rectsgranicy2(x + 1, y) = True
                isShipPart2(x + 1, y) = True
                If y + 1 <= 9 Then
                    rectsgranicy2(x, y + 1) = True
                    rectsgranicy2(x + 1, y + 1) = True
                End If

                If y - 1 >= 0 Then
                    rectsgranicy2(x, y - 1) = True
                    rectsgranicy2(x + 1, y - 1) = True
                End If

                If x + 2 <= 9 Then
                    rectsgranicy2(x + 2, y) = True
                End If
                If x + 2 <= 9 And y + 1 <= 9 Then
                    rectsgranicy2(x + 2, y + 1) = True
                End If
                If x + 2 <= 9 And y - 1 >= 0 Then
                    rectsgranicy2(x + 2, y - 1) = True
                End If

                If x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y) = True
                End If
                If x - 1 >= 0 And y + 1 <= 9 Then
                    rectsgranicy2(x - 1, y + 1) = True
                End If
                If x - 1 >= 0 And y - 1 >= 0 Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
            Else
                rectsgranicy2(x, y + 1) = True
                isShipPart2(x, y + 1) = True

                If x + 1 <= 9 Then
                    rectsgranicy2(x + 1, y) = True
                    rectsgranicy2(x + 1, y + 1) = True

                End If

                If x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y) = True
                    rectsgranicy2(x - 1, y + 1) = True
                End If
                If y + 2 <= 9 Then
                    rectsgranicy2(x, y + 2) = True
                End If

                If y + 2 <= 9 And x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y + 2) = True
                End If
                If y + 2 <= 9 And x + 1 <= 9 Then
                    rectsgranicy2(x + 1, y + 2) = True
                End If
                If y - 1 >= 0 Then
                    rectsgranicy2(x, y - 1) = True
                End If

                If y - 1 >= 0 And x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
                If y - 1 >= 0 And x + 1 <= 9 Then
                    rectsgranicy2(x + 1, y - 1) = True
                End If
            End If

        ElseIf statekFocus = 1 Then

            rectsgranicy2(x, y) = True
            isShipPart2(x, y) = True
            If pozycjaStatku2 = 0 Or pozycjaStatku2 = 2 Then
                rectsgranicy2(x + 1, y) = True
                isShipPart2(x + 1, y) = True
                rectsgranicy2(x + 2, y) = True
                isShipPart2(x + 2, y) = True


                If y + 1 <= 9 Then
                    rectsgranicy2(x, y + 1) = True
                    rectsgranicy2(x + 1, y + 1) = True
                    rectsgranicy2(x + 2, y + 1) = True
                End If

                If y - 1 >= 0 Then
                    rectsgranicy2(x, y - 1) = True
                    rectsgranicy2(x + 1, y - 1) = True
                    rectsgranicy2(x + 2, y - 1) = True
                End If

                If x + 3 <= 9 Then
                    rectsgranicy2(x + 3, y) = True
                End If
                If x + 3 <= 9 And y + 1 <= 9 Then
                    rectsgranicy2(x + 3, y + 1) = True
                End If
                If x + 3 <= 9 And y - 1 >= 0 Then
                    rectsgranicy2(x + 3, y - 1) = True
                End If

                If x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y) = True
                End If
                If x - 1 >= 0 And y + 1 <= 9 Then
                    rectsgranicy2(x - 1, y + 1) = True
                End If
                If x - 1 >= 0 And y - 1 >= 0 Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
            Else
                rectsgranicy2(x, y + 1) = True
                isShipPart2(x, y + 1) = True
                rectsgranicy2(x, y + 2) = True
                isShipPart2(x, y + 2) = True


                If x + 1 <= 9 Then
                    rectsgranicy2(x + 1, y) = True
                    rectsgranicy2(x + 1, y + 1) = True
                    rectsgranicy2(x + 1, y + 2) = True
                End If

                If x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y) = True
                    rectsgranicy2(x - 1, y + 1) = True
                    rectsgranicy2(x - 1, y + 2) = True
                End If
                If y + 3 <= 9 Then
                    rectsgranicy2(x, y + 3) = True
                End If

                If y + 3 <= 9 And x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y + 3) = True
                End If
                If y + 3 <= 9 And x + 1 <= 9 Then
                    rectsgranicy2(x + 1, y + 3) = True
                End If
                If y - 1 >= 0 Then
                    rectsgranicy2(x, y - 1) = True
                End If

                If y - 1 >= 0 And x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
                If y - 1 >= 0 And x + 1 <= 9 Then
                    rectsgranicy2(x + 1, y - 1) = True
                End If
            End If
        ElseIf statekFocus = 0 Then

            rectsgranicy2(x, y) = True
            isShipPart2(x, y) = True
            If pozycjaStatku2 = 0 Or pozycjaStatku2 = 2 Then
                rectsgranicy2(x + 1, y) = True
                isShipPart2(x + 1, y) = True
                rectsgranicy2(x + 2, y) = True
                isShipPart2(x + 2, y) = True
                rectsgranicy2(x + 3, y) = True
                isShipPart2(x + 3, y) = True

                If y + 1 <= 9 Then
                    rectsgranicy2(x, y + 1) = True
                    rectsgranicy2(x + 1, y + 1) = True
                    rectsgranicy2(x + 2, y + 1) = True
                    rectsgranicy2(x + 3, y + 1) = True
                End If

                If y - 1 >= 0 Then
                    rectsgranicy2(x, y - 1) = True
                    rectsgranicy2(x + 1, y - 1) = True
                    rectsgranicy2(x + 2, y - 1) = True
                    rectsgranicy2(x + 3, y - 1) = True
                End If

                If x + 4 <= 9 Then
                    rectsgranicy2(x + 4, y) = True
                End If
                If x + 4 <= 9 And y + 1 <= 9 Then
                    rectsgranicy2(x + 4, y + 1) = True
                End If
                If x + 4 <= 9 And y - 1 >= 0 Then
                    rectsgranicy2(x + 4, y - 1) = True
                End If

                If x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y) = True
                End If
                If x - 1 >= 0 And y + 1 <= 9 Then
                    rectsgranicy2(x - 1, y + 1) = True
                End If
                If x - 1 >= 0 And y - 1 >= 0 Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
            Else
                rectsgranicy2(x, y + 1) = True
                isShipPart2(x, y + 1) = True
                rectsgranicy2(x, y + 2) = True
                isShipPart2(x, y + 2) = True
                rectsgranicy2(x, y + 3) = True
                isShipPart2(x, y + 3) = True

                If x + 1 <= 9 Then
                    rectsgranicy2(x + 1, y) = True
                    rectsgranicy2(x + 1, y + 1) = True
                    rectsgranicy2(x + 1, y + 2) = True
                    rectsgranicy2(x + 1, y + 3) = True
                End If

                If x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y) = True
                    rectsgranicy2(x - 1, y + 1) = True
                    rectsgranicy2(x - 1, y + 2) = True
                    rectsgranicy2(x - 1, y + 3) = True
                End If
                If y + 4 <= 9 Then
                    rectsgranicy2(x, y + 4) = True
                End If

                If y + 4 <= 9 And x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y + 4) = True
                End If
                If y + 4 <= 9 And x + 1 <= 9 Then
                    rectsgranicy2(x + 1, y + 4) = True
                End If
                If y - 1 >= 0 Then
                    rectsgranicy2(x, y - 1) = True
                End If

                If y - 1 >= 0 And x - 1 >= 0 Then
                    rectsgranicy2(x - 1, y - 1) = True
                End If
                If y - 1 >= 0 And x + 1 <= 9 Then
                    rectsgranicy2(x + 1, y - 1) = True
                End If

            End If
        End If

    End Sub
#End Region
#Region "Ustawianie obrazu na planszy gracza 1 za pomoca PCBox'ow"
    'Funkcja ustawia obrazy "statków" na planszy gracza 1
    Private Sub generujstatkiGracza1()
        ' Redraws the strip on DoubleBufferPanel7 with board 1's ships still afloat, and ends the
        ' game on board 1 when none is. The strip has two rows: the top holds three-cell ships
        ' from the left and one-cell ships from the right, the half-height row the four-cell ship
        ' at the left and two-cell ships from the right.
        Dim buf As New Bitmap(DoubleBufferPanel7.Width, DoubleBufferPanel7.Height)

        Dim gtm As Graphics = Graphics.FromImage(buf)
        Dim trzymasztowce As Integer = 0

        Dim jednomasztowce As Integer = 0
        Dim dwumasztowce As Integer = 0
        ' Counts ships still afloat; zero means board 1's fleet is gone.
        Dim ile As Integer = 0

        For i As Integer = 1 To kolekcjaStatkow.Count

            ' plywa turns True as soon as a ship has a cell not yet hit. Only ships still afloat
            ' are drawn and counted in ile.
            Dim plywa As Boolean = False
            Dim ile2 As Integer
            ' Index of the last cell; a one-cell ship gives 0, so the loop below still checks its
            ' one cell.
            ile2 = (kolekcjaStatkow(i).rect.count - 1)

            For j As Integer = 0 To ile2
                If trafione.Contains(kolekcjaStatkow(i).rect(j)) = False Then
                    plywa = True
                    Exit For
                End If

            Next
            If plywa = True Then
                ' Each afloat ship adds to ile and is drawn by its type.
                If kolekcjaStatkow(i).statekFocus = 0 Then
                    ile += 1
                    Dim img As Image = My.Resources.statek4_mini
                    ' Rotate270FlipX is the transform used for orientation 1, so strip ships lie
                    ' along the row.
                    img.RotateFlip(RotateFlipType.Rotate270FlipX)
                    ' CInt rounds half to even, so for a 101-px-tall strip the second row starts
                    ' at y = 50.
                    gtm.DrawImage(img, 5, CInt(buf.Height / 2))
                ElseIf kolekcjaStatkow(i).statekFocus = 1 Then
                    ile += 1
                    Dim img As Image = My.Resources.statek3_mini
                    img.RotateFlip(RotateFlipType.Rotate270FlipX)
                    ' Three-cell ships step right by their width plus 5 px: x = 5, then 5 + (w +
                    ' 5), and so on.
                    gtm.DrawImage(img, 5 + trzymasztowce * (img.Width + 5), 2)
                    trzymasztowce += 1
                ElseIf kolekcjaStatkow(i).statekFocus = 2 Then
                    ile += 1
                    Dim img As Image = My.Resources.Statek1_min
                    img.RotateFlip(RotateFlipType.Rotate270FlipX)
                    ' One-cell ships fill leftward from the right edge with no gap: the first ends
                    ' at the edge, the next one width further left.
                    gtm.DrawImage(img, buf.Width - img.Width - jednomasztowce * img.Width, 2)
                    jednomasztowce += 1
                ElseIf kolekcjaStatkow(i).statekFocus = 3 Then
                    ile += 1
                    Dim img As Image = My.Resources.statek2_mini
                    img.RotateFlip(RotateFlipType.Rotate270FlipX)
                    ' Two-cell ships fill leftward from the right edge on the second row.
                    gtm.DrawImage(img, buf.Width - img.Width - dwumasztowce * img.Width, CInt(buf.Height / 2))
                    dwumasztowce += 1
                End If

            End If
        Next

        DoubleBufferPanel7.BackgroundImage = buf
        gtm.Dispose()
        ' No ship left: Timer7 slides PictureBox8 in, board 1 is repainted with the red tint on
        ' every cell over the clean background, disabled, and the Game_Start sound plays.
        If ile = 0 Then
            Timer7.Start()

            Dim temp As New Bitmap(czystabitmapa)
            Dim myGraphic As Graphics = Graphics.FromImage(temp)
            Dim mybrush As New SolidBrush(Color.FromArgb(60, 255, 0, 0))

            For i As Integer = 0 To 9
                For j As Integer = 0 To 9

                    ' Each cell is either untouched, hit or missed, so exactly one of these three
                    ' fills applies; all use the same red brush.
                    If listapudlo.Contains(rects(i, j)) = False And trafione.Contains(rects(i, j)) = False Then
                        myGraphic.FillRectangle(mybrush, rects(i, j))
                    End If

                    If trafione.Contains(rects(i, j)) = True Then
                        myGraphic.FillRectangle(mybrush, rects(i, j))
                    End If

                    If listapudlo.Contains(rects(i, j)) = True Then
                        myGraphic.FillRectangle(mybrush, rects(i, j))
                    End If

                Next
            Next

            ' The red board replaces the play image and board 1 takes no more clicks.
            DoubleBufferPanel1.BackgroundImage = temp
            DoubleBufferPanel1.Enabled = False
            My.Computer.Audio.Play(My.Resources.Game_Start, AudioPlayMode.Background)
            myGraphic.Dispose()
        Else


        End If
    End Sub


#End Region
#Region "Ustawianie obrazu na planszy gracza 2 za pomoca wzorca zgniłych aut"
    'Funkcja ustawia obrazy "statków" na planszy gracza 2
    Private Sub generujstatkiGracza2()
        ' Board 2 counterpart of generujstatkiGracza1 on DoubleBufferPanel8, mirrored left to
        ' right: four-cell ship at the right, three-cell ships from the right, one- and two-cell
        ' ships from the left edge. Ships use Rotate90FlipX, the orientation 3 transform.
        Dim buf As New Bitmap(DoubleBufferPanel8.Width, DoubleBufferPanel8.Height)
        Dim gtm As Graphics = Graphics.FromImage(buf)

        Dim trzymasztowce As Integer = 0

        Dim jednomasztowce As Integer = 0
        Dim dwumasztowce As Integer = 0
        Dim ile As Integer = 0

        ' Same afloat test as for board 1: a ship counts until all its cells are in trafione2.
        For i As Integer = 1 To kolekcjaStatkow2.Count


                Dim plywa As Boolean = False
                Dim ile2 As Integer = kolekcjaStatkow2(i).rect.count - 1
                For j As Integer = 0 To ile2
                    If trafione2.Contains(kolekcjaStatkow2(i).rect(j)) = False Then
                        plywa = True
                        Exit For
                    End If
                Next
                If plywa = True Then
                    If kolekcjaStatkow2(i).statekFocus = 0 Then
                        ile += 1
                        Dim img As Image = My.Resources.statek4_mini
                        img.RotateFlip(RotateFlipType.Rotate90FlipX)
                        ' Four-cell ship 5 px from the right edge on the second row.
                        gtm.DrawImage(img, buf.Width - img.Width - 5, CInt(buf.Height / 2))
                    ElseIf kolekcjaStatkow2(i).statekFocus = 1 Then
                        ile += 1
                        Dim img As Image = My.Resources.statek3_mini
                        img.RotateFlip(RotateFlipType.Rotate90FlipX)
                        ' Three-cell ships step left from the right edge by their width plus 5 px.
                        gtm.DrawImage(img, buf.Width - img.Width - 5 - trzymasztowce * (img.Width + 5), 2)
                        trzymasztowce += 1
                    ElseIf kolekcjaStatkow2(i).statekFocus = 2 Then
                        ile += 1
                        Dim img As Image = My.Resources.Statek1_min
                        img.RotateFlip(RotateFlipType.Rotate90FlipX)
                        ' One-cell ships run rightward from x = 0 with no gap.
                        gtm.DrawImage(img, jednomasztowce * img.Width, 2)
                        jednomasztowce += 1
                    ElseIf kolekcjaStatkow2(i).statekFocus = 3 Then
                        ile += 1
                        Dim img As Image = My.Resources.statek2_mini
                        img.RotateFlip(RotateFlipType.Rotate90FlipX)
                        ' Two-cell ships run rightward from x = 0 on the second row.
                        gtm.DrawImage(img, dwumasztowce * img.Width, CInt(buf.Height / 2))
                        dwumasztowce += 1
                    End If
                End If

        Next
        DoubleBufferPanel8.BackgroundImage = buf
        gtm.Dispose()
        ' Board 2's fleet is gone: Timer6 slides PictureBox7 in and board 6 is tinted red and
        ' disabled.
        If ile = 0 Then
            Timer6.Start()

            Dim temp As New Bitmap(czystabitmapa2)
            Dim myGraphic As Graphics = Graphics.FromImage(temp)
            Dim mybrush As New SolidBrush(Color.FromArgb(60, 255, 0, 0))

            For i As Integer = 0 To 9
                For j As Integer = 0 To 9

                    If listapudlo2.Contains(rects2(i, j)) = False And trafione2.Contains(rects2(i, j)) = False Then
                        myGraphic.FillRectangle(mybrush, rects2(i, j))
                    End If

                    If trafione2.Contains(rects2(i, j)) = True Then
                        myGraphic.FillRectangle(mybrush, rects2(i, j))
                    End If

                    If listapudlo2.Contains(rects2(i, j)) = True Then
                        myGraphic.FillRectangle(mybrush, rects2(i, j))
                    End If

                Next
            Next

            ' Board 6 shows the all-red grid and takes no more clicks.
            DoubleBufferPanel6.BackgroundImage = temp
            DoubleBufferPanel6.Enabled = False
            My.Computer.Audio.Play(My.Resources.Game_Start, AudioPlayMode.Background)
            myGraphic.Dispose()
        Else


        End If
    End Sub
#End Region
    'Wmiana postaci kursora
    'Efekt trafienia/pudła na planszy gracza 2
    Private Sub Gracz1Strzela()
        ' Hands the shots to board 6: board 1 gets the gracz1 image stamped at (4, 4) and is
        ' disabled, board 6 is enabled and repainted from czystabitmapa2 with the current hit and
        ' miss tints, which also clears any stamp Gracz2Strzela left there.
        Dim temp As New Bitmap(DoubleBufferPanel1.BackgroundImage)
        Dim myGraphic As Graphics = Graphics.FromImage(temp)
        Dim tempImage As Image = My.Resources.gracz1
        myGraphic.DrawImage(tempImage, 4, 4)
        DoubleBufferPanel1.BackgroundImage = temp
        ' Only board 6 takes clicks now, so the next shot lands there.
        DoubleBufferPanel1.Enabled = False
        DoubleBufferPanel6.Enabled = True

        ' Board 6 is rebuilt from its clean background rather than its current image, so only sunk
        ' ships and tints appear.
        Dim temp2 As New Bitmap(czystabitmapa2)
        Dim myGraphic2 As Graphics = Graphics.FromImage(temp2)

        ' Same tints as the shot handlers: white for untouched, red for hits.
        Dim mybrush As New SolidBrush(Color.FromArgb(60, 255, 255, 255))
        Dim mybrush2 As New SolidBrush(Color.FromArgb(60, 255, 0, 0))

        For i As Integer = 0 To 9
            For j As Integer = 0 To 9

                If listapudlo2.Contains(rects2(i, j)) = False And trafione2.Contains(rects2(i, j)) = False Then
                    myGraphic2.FillRectangle(mybrush, rects2(i, j))
                End If

                If trafione2.Contains(rects2(i, j)) = True Then
                    myGraphic2.FillRectangle(mybrush2, rects2(i, j))
                End If

            Next
        Next

        DoubleBufferPanel6.BackgroundImage = temp2
        myGraphic2.Dispose()
        myGraphic.Dispose()
        Me.Refresh()
        ' Arrow stays until the next mouse move over an enabled board sets the cursor again.
        Me.Cursor = Cursors.Arrow

    End Sub
    'Efekt trafienia/pudła na planszy gracza 1
    Private Sub Gracz2Strzela()
        ' Mirror of Gracz1Strzela: stamps gracz2 on board 6, disables it, enables board 1 and
        ' repaints board 1 from czystabitmapa, which removes the gracz1 stamp.
        Dim temp2 As New Bitmap(DoubleBufferPanel6.BackgroundImage)
        Dim myGraphic2 As Graphics = Graphics.FromImage(temp2)
        Dim tempImage As Image = My.Resources.gracz2
        myGraphic2.DrawImage(tempImage, 4, 4)
        DoubleBufferPanel6.BackgroundImage = temp2
        ' Only board 1 takes clicks after this.
        DoubleBufferPanel1.Enabled = True
        DoubleBufferPanel6.Enabled = False

        ' Board 1 rebuilt from czystabitmapa with its hit tints.
        Dim temp As New Bitmap(czystabitmapa)
        Dim myGraphic As Graphics = Graphics.FromImage(temp)

        Dim mybrush As New SolidBrush(Color.FromArgb(60, 255, 255, 255))
        Dim mybrush2 As New SolidBrush(Color.FromArgb(60, 255, 0, 0))

        For i As Integer = 0 To 9
            For j As Integer = 0 To 9

                If listapudlo.Contains(rects(i, j)) = False And trafione.Contains(rects(i, j)) = False Then
                    myGraphic.FillRectangle(mybrush, rects(i, j))
                End If

                If trafione.Contains(rects(i, j)) = True Then
                    myGraphic.FillRectangle(mybrush2, rects(i, j))
                End If

            Next
        Next

        DoubleBufferPanel1.BackgroundImage = temp
        myGraphic.Dispose()
        myGraphic2.Dispose()
        Me.Refresh()
        Me.Cursor = Cursors.Arrow

    End Sub

    'Powrocót do menu - zamknięcie okna
    Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing this form calls Show on menuForm.
        menuForm.Show()
    End Sub

    'Efekt trafienia
    Private Sub Timer8_Tick(sender As System.Object, e As System.EventArgs) Handles Timer8.Tick
        ' Steps all hit markers through the frame images, one frame per tick. Because the tests
        ' run from 16 down to 0, the value one block raises is never tested again in the same
        ' tick. The 16 block resets the counter to 0, which the 0 block at the end then handles in
        ' that same tick.
        If licznikgifow = 16 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_16_delay_0_01s
            Next
            licznikgifow = 0
        End If


        If licznikgifow = 15 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_15_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 14 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_14_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 13 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_13_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 12 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_12_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 11 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_11_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 10 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_10_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 9 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_9_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 8 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_8_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 7 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_7_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 6 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_6_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 5 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_5_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 4 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_4_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 3 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_3_delay_0_01s
            Next
            licznikgifow += 1
        End If


        If licznikgifow = 2 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_2_delay_0_01s
            Next
            licznikgifow += 1
        End If

        If licznikgifow = 1 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_1_delay_0_01s
            Next
            licznikgifow += 1
        End If
        If licznikgifow = 0 Then
            For i As Integer = 0 To listaPCB.Count - 1
                listaPCB.Item(i).Image = My.Resources.frame_0_delay_0_01s
            Next
            licznikgifow += 1
        End If


    End Sub

End Class
