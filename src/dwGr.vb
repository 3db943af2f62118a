''' <summary>
''' Runs a two-player snake game on a grid drawn as the form's background image. The form either
''' starts at once (graZprzszkodami True) or shows Panel1, where the player picks an obstacle
''' scenario and presses Start; both paths lead to initialize. initialize builds the grid and
''' obstacles, places both snakes and the token, and starts Timer1. Each tick calls moveSnake, which
''' moves both snakes in the directions set by main_KeyDown, checks the board edges, occupied cells
''' and obstacles, and handles tokens. It then draws a fresh frame and either continues or ends the
''' game with a result dialog. Both snakes and setToken share the zajetepola occupancy grid.
''' </summary>
Public Class dwGr

    Public wielkoscGryX As Integer = 20
    Public wielkoscGryY As Integer = 20

    ''' <summary>
    ''' Screen rectangle of every cell, indexed (row, column); the first index picks the vertical
    ''' position and the second the horizontal one, as built in selectRectangles.
    ''' </summary>
    Private pola(,) As Rectangle
    ''' <summary>
    ''' One occupancy grid shared by both snakes: a True cell kills any moving head that enters it,
    ''' and setToken never places the token there.
    ''' </summary>
    Private zajetepola(,) As Boolean
    ''' <summary>
    ''' Obstacle cells, filled by the scenario loader; entering one kills a head even while that
    ''' snake is still paused.
    ''' </summary>
    Private przeszkody(,) As Boolean
    Public kolorw As Color
    Public kolorwGracz2 As Color
    Public SIZEPLANSZY As Size
    Private PlanszaGlowna As Bitmap
    ''' <summary>
    ''' Alpha 200 makes empty cells a translucent black over the form's background colour.
    ''' </summary>
    Private kolorPola As New SolidBrush(Color.FromArgb(200, 0, 0, 0))
    Public maksymalna As Boolean = False
    Public graZprzszkodami As Boolean = False

    Private snake As Collection
    Private INITIAL_SNAKE_RECT_COUNT As Integer = 3
    Private snakeSpeed As Double
    Private snakeLength As Integer
    Private Enum Direction
        Rightward
        Downward
        Leftward
        Upward
        Pauza
    End Enum
    ''' <summary>
    ''' Collection items are boxed copies of this structure, so changing a segment means taking it
    ''' out, editing the copy and adding it back, as moveSnake does with the head.
    ''' </summary>
    Private Structure structSnake
        Dim rect As Rectangle
        Dim x As Integer
        Dim y As Integer
        Dim KolorWeza As Color
    End Structure

    Private snakeGracz2 As Collection
    Private INITIAL_SNAKE_RECT_COUNTGracz2 As Integer = 3
    Private snakeLengthGracz2 As Integer
    Private Enum DirectionGracz2
        Rightward
        Downward
        Leftward
        Upward
        Pauza
    End Enum
    Private Structure structSnakeGracz2
        Dim rect As Rectangle
        Dim x As Integer
        Dim y As Integer
        Dim KolorWeza As Color
    End Structure

    Dim scenariusze As New Class1()
    Private startgry As Boolean = False
    Private gracz1smierc As Boolean = False
    Private curDirection As Direction = Direction.Pauza
    Private curDirectionGracz2 As DirectionGracz2 = DirectionGracz2.Pauza
    Private backBrush As Brush = New SolidBrush(Color.FromArgb(255, 255, 255))
    Private punkty As Integer = 0
    Private punktyGracz2 As Integer = 0
    ''' <summary>
    ''' Set again on every tick: True while player 1 has not pressed a direction yet, which turns
    ''' off the occupancy check for that snake.
    ''' </summary>
    Private PAUZA As Boolean = True
    Private PAUZAGracza2 As Boolean = True
    Private gracz1dead As Boolean = False
    Private gracz2dead As Boolean = False
    ''' <summary>
    ''' At most one accepted turn per tick: main_KeyDown sets it, and moveSnake clears it after a
    ''' frame is shown. Without it, two quick perpendicular keys within one tick could reverse the
    ''' snake onto its own neck.
    ''' </summary>
    Private jestemWruch As Boolean = False
    Private jestemWruch2 As Boolean = False


    Private Sub dwGr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ComboBox1.SelectedIndex = 0
        ' When True, the game starts at once, and no scenario is loaded because selectRectangles
        ' only loads obstacles when this flag is False.
        If graZprzszkodami = True Then
            ComboBox1.Enabled = False
            Me.Select()
            initialize()
        Else
            ' Centres the start panel on the form; the division result is rounded when converted
            ' to the Point's integer coordinates.
            Panel1.Location = New Point((Me.Width - Panel1.Width) / 2, (Me.Height - Panel1.Height) / 2)
            scenariusze.LadujScenariusze()
            ' The cell count picks the scenario set: 400, 900, 1225, 1600 and 2400 map to sets 0
            ' to 4. Any other product leaves the combo box without scenario entries.
            Select Case wielkoscGryX * wielkoscGryY
                Case 400
                    scenariusze.dodajScenariuszeDoComboBoxa(ComboBox1, 0)
                Case 900
                    scenariusze.dodajScenariuszeDoComboBoxa(ComboBox1, 1)
                Case 1225
                    scenariusze.dodajScenariuszeDoComboBoxa(ComboBox1, 2)
                Case 1600
                    scenariusze.dodajScenariuszeDoComboBoxa(ComboBox1, 3)
                Case 2400
                    scenariusze.dodajScenariuszeDoComboBoxa(ComboBox1, 4)
            End Select

            Panel1.Visible = True
        End If

    End Sub

    Private kc As New KeysConverter
    Private token As Rectangle = New Rectangle()
    ''' <summary>
    ''' Resets both players and rebuilds the whole board. It is used for the first start and for
    ''' every replay, so the grid must be rebuilt by selectRectangles before the snakes and the
    ''' token read pola and zajetepola.
    ''' </summary>
    Private Sub initialize()
        gracz1dead = False
        gracz2dead = False
        curDirection = Direction.Pauza
        curDirectionGracz2 = DirectionGracz2.Pauza
        punkty = 0
        punktyGracz2 = 0
        selectRectangles()
        initSnake()
        initSnakeGracz2()
        setToken()
        ' Starts Timer1 because moveSnake left it disabled when the previous game ended.
        Timer1.Start()
        startgry = True
    End Sub

    Private Sub selectRectangles()

        ' Each game gets a new base image; moveSnake later disposes whichever image is the current
        ' background before replacing it.
        PlanszaGlowna = New Bitmap(SIZEPLANSZY.Width, SIZEPLANSZY.Height)
        Dim D As Graphics = Graphics.FromImage(PlanszaGlowna)


        ' Cell width comes from the column count and cell height from the row count, each minus
        ' one pixel for the gap. For example, 600 pixels over 20 columns gives 29-pixel cells
        ' placed every 30 pixels.
        Dim szerokosc As Integer = SIZEPLANSZY.Width / wielkoscGryY - 1
        Dim wysokosc As Integer = SIZEPLANSZY.Height / wielkoscGryX - 1

        ' ReDim with the counts as upper bounds gives one spare row and column; the game only uses
        ' indices 0 to count minus 1.
        ReDim pola(wielkoscGryX, wielkoscGryY)
        ReDim zajetepola(wielkoscGryX, wielkoscGryY)
        ReDim przeszkody(wielkoscGryX, wielkoscGryY)

        Dim x As Integer = 0
        Dim y As Integer = 0

        For y = 0 To wielkoscGryY - 1
            For x = 0 To wielkoscGryX - 1
                ' Left is the column times the pitch and top is the row times the pitch, so the
                ' one-pixel gap of background shows between cells.
                pola(x, y) = New Rectangle((szerokosc + 1) * y, (wysokosc + 1) * x, szerokosc, wysokosc)
                zajetepola(x, y) = False
                przeszkody(x, y) = False
                D.FillRectangle(kolorPola, pola(x, y))
            Next x
        Next y

        Me.BackgroundImage = PlanszaGlowna
        D.Dispose()
        Me.Refresh()

        ' Obstacles come from the combo box: item 0 loads the default scenario for this board
        ' size, item 1 leaves the board empty, and any other item loads the scenario named by its
        ' text.
        If graZprzszkodami = False Then
            If ComboBox1.SelectedIndex = 0 Then
                Select Case wielkoscGryX * wielkoscGryY
                    Case 400
                        scenariusze.scenarisze(przeszkody, 0)
                    Case 900
                        scenariusze.scenarisze(przeszkody, 1)
                    Case 1225
                        scenariusze.scenarisze(przeszkody, 2)
                    Case 1600
                        scenariusze.scenarisze(przeszkody, 3)
                    Case 2400
                        scenariusze.scenarisze(przeszkody, 4)
                End Select
            ElseIf ComboBox1.SelectedIndex = 1 Then

            Else
                ' Replaces the przeszkody array that the combo preview filled, so the obstacles in
                ' play come from this call.
                scenariusze.scenariszeZwyboru(przeszkody, ComboBox1.SelectedItem.ToString)
            End If
        End If

        ' Base tick length in milliseconds by board size: 150 for 400 cells down to 80 for 2400.
        ' Each token then takes 2 ms off this.
        Select Case wielkoscGryX * wielkoscGryY
            Case 400
                Timer1.Interval = 150
            Case 900
                Timer1.Interval = 110
            Case 1225
                Timer1.Interval = 95
            Case 1600
                Timer1.Interval = 85
            Case 2400
                Timer1.Interval = 80
        End Select

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Panel1.Visible = False
        ComboBox1.Enabled = False
        ' Gives the form the focus so that the direction keys reach main_KeyDown rather than the
        ' combo box.
        Me.Focus()
        initialize()

    End Sub

    ' Mono gives the focus back to the hidden Start button when a message box is answered with the
    ' mouse; the form takes it, so that the keys reach main_KeyDown.
    Private Sub Button1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.GotFocus
        If Panel1.Visible = False Then Me.Focus()
    End Sub

    Private Sub initSnakeGracz2()
        snakeGracz2 = New Collection()

        ' Player 2 starts three cells in from the far corner: row x from wielkoscGryX, column y
        ' from wielkoscGryY.
        Dim x As Integer = wielkoscGryX - 3
        Dim y As Integer = wielkoscGryY - 3
        Dim i As Integer

        Dim struc As New structSnakeGracz2()

        ' All three segments share the start cell, so the snake unfolds as it moves. It keeps
        ' length 3 in place until the player picks a direction.
        For i = 1 To INITIAL_SNAKE_RECT_COUNT

            struc.rect = pola(x, y)
            struc.x = x
            struc.y = y
            struc.KolorWeza = kolorwGracz2
            snakeGracz2.Add(struc)


        Next i

        ' Only the shared start cell is marked, which is enough because all segments stand on it.
        zajetepola(x, y) = True

        snakeLengthGracz2 = INITIAL_SNAKE_RECT_COUNT

    End Sub


    Private Sub initSnake()

        snake = New Collection()

        Dim x As Integer = 3
        Dim y As Integer = 3
        Dim i As Integer

        Dim struc As New structSnake()

        For i = 1 To INITIAL_SNAKE_RECT_COUNT

            struc.rect = pola(x, y)
            struc.x = x
            struc.y = y
            struc.KolorWeza = kolorw
            snake.Add(struc)


        Next i

        ' Marks player 1's start cell (3, 3), which player 2's head will collide with if it
        ' reaches it before the snake moves away.
        zajetepola(x, y) = True

        snakeLength = INITIAL_SNAKE_RECT_COUNT
        snakeSpeed = 400

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        moveSnake()
        ' DoEvents processes key presses and repaints that arrived during the tick before the next
        ' one.
        Application.DoEvents()

    End Sub

    Private Sub moveSnake()

        ' Disabling the timer first keeps ticks from stacking up while the frame is built or a
        ' result dialog is open; the timer is only re-enabled when both players survive.
        Timer1.Enabled = False

        Dim PlanszaGlowna2 As New Bitmap(SIZEPLANSZY.Width, SIZEPLANSZY.Height)
        Dim D As Graphics = Graphics.FromImage(PlanszaGlowna2)

        ' Collection indices start at 1: Item(Count) is the tail and Item(1) is the head. Removing
        ' the tail before the head moves lets a head follow its own tail into the cell being
        ' freed.
        Dim deleteobject As structSnake = snake.Item(snake.Count)
        D.FillRectangle(backBrush, deleteobject.rect)

        snake.Remove(snake.Count)
        zajetepola(deleteobject.x, deleteobject.y) = False
        ' The cell stays taken while another segment stands on it, such as the head copy that a
        ' token adds or the start cell that all segments share.
        For Each segment As structSnake In snake
            If segment.x = deleteobject.x And segment.y = deleteobject.y Then zajetepola(segment.x, segment.y) = True
        Next

        ' The length never drops below the initial 3 segments, since each tick removes one segment
        ' and re-adds one, so the collection still has a head after the tail is removed.
        Dim movingObject As structSnake = snake.Item(1)

        Dim wiersz As Integer = movingObject.x
        Dim kolumna As Integer = movingObject.y
        Dim movingRect As Rectangle = New Rectangle()

        Dim deleteobjectGracz2 As structSnakeGracz2 = snakeGracz2.Item(snakeGracz2.Count)
        D.FillRectangle(backBrush, deleteobjectGracz2.rect)

        snakeGracz2.Remove(snakeGracz2.Count)
        zajetepola(deleteobjectGracz2.x, deleteobjectGracz2.y) = False
        For Each segment As structSnakeGracz2 In snakeGracz2
            If segment.x = deleteobjectGracz2.x And segment.y = deleteobjectGracz2.y Then zajetepola(segment.x, segment.y) = True
        Next

        Dim movingObjectGracz2 As structSnakeGracz2 = snakeGracz2.Item(1)

        Dim wierszGracz2 As Integer = movingObjectGracz2.x
        Dim kolumnaGracz2 As Integer = movingObjectGracz2.y
        Dim movingRectGracz2 As Rectangle = New Rectangle()

        ' pozaPlansza1 and pozaPlansza2 mark a head that left the board, so the grid lookups below
        ' are skipped for it.
        Dim pozaPlansza1 As Boolean = False
        Dim pozaPlansza2 As Boolean = False
        ' PAUZA is recomputed each tick from curDirection, so it only stays True until player 1's
        ' first key.
        PAUZA = False

        ' **** 
        ' Figure out which way the snake is going, 
        ' and kill it if it goes off the boundary
        ' *******
        Select Case curDirection

            ' Rows grow downward and columns grow rightward. A step past the last row or column,
            ' or below 0, kills the player and marks the head as off the board.
            Case Direction.Downward
                wiersz += 1

                If wiersz > wielkoscGryX - 1 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    pozaPlansza1 = True
                End If

            Case Direction.Leftward
                kolumna -= 1

                If kolumna < 0 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    pozaPlansza1 = True
                End If

            Case Direction.Rightward
                kolumna += 1

                If kolumna > wielkoscGryY - 1 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    pozaPlansza1 = True
                End If

            Case Direction.Upward
                wiersz -= 1

                If wiersz < 0 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    pozaPlansza1 = True
                End If

            ' A paused head keeps its current cell; the block below re-adds it at the front,
            ' keeping the snake in place.
            Case Direction.Pauza
                PAUZA = True
        End Select

        PAUZAGracza2 = False

        '####################### GRACZ nr 2 #########################################

        Select Case curDirectionGracz2

            Case DirectionGracz2.Downward
                wierszGracz2 += 1

                If wierszGracz2 > wielkoscGryX - 1 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    pozaPlansza2 = True

                End If

            Case DirectionGracz2.Leftward
                kolumnaGracz2 -= 1

                If kolumnaGracz2 < 0 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    pozaPlansza2 = True
                End If

            Case DirectionGracz2.Rightward
                kolumnaGracz2 += 1

                If kolumnaGracz2 > wielkoscGryY - 1 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    pozaPlansza2 = True

                End If

            Case DirectionGracz2.Upward
                wierszGracz2 -= 1

                If wierszGracz2 < 0 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    pozaPlansza2 = True

                End If

            Case DirectionGracz2.Pauza
                PAUZAGracza2 = True
        End Select

        '*******
        ' Gracz2
        ' See if the snake has run into itself
        ' If not, get the rectangle at the front of the
        ' snake and update the snake's data

        If pozaPlansza2 = False Then

            ' Player 2's move is applied before player 1's check. If both heads enter the same
            ' free cell, player 2 marks it first and only player 1 dies.
            If zajetepola(wierszGracz2, kolumnaGracz2) = True And PAUZAGracza2 = False Then
                Timer1.Enabled = False
                gracz2dead = True
            End If
            ' Unlike the occupancy check, this one also applies while paused, so a start cell
            ' placed on an obstacle ends the game on the first tick.
            If przeszkody(wierszGracz2, kolumnaGracz2) = True Then
                Timer1.Enabled = False
                gracz2dead = True
            End If

            If PAUZAGracza2 = False Then
                movingRectGracz2 = pola(wierszGracz2, kolumnaGracz2)
                movingObjectGracz2.x = wierszGracz2
                movingObjectGracz2.y = kolumnaGracz2
                movingObjectGracz2.rect = movingRectGracz2
                zajetepola(wierszGracz2, kolumnaGracz2) = True

            Else
                ' Pauza only holds before the first key, when every segment shares the start cell.
                ' The head stays on it, which is no collision, and the cell stays occupied.
                zajetepola(wierszGracz2, kolumnaGracz2) = True
            End If

            ' Inserting before index 1 makes the moved copy the new head.
            snakeGracz2.Add(movingObjectGracz2, , 1)
            '*******
            ' GRACZ 2
            ' Did the snake reach the token?

            If pola(wierszGracz2, kolumnaGracz2).Location = token.Location Then
                punktyGracz2 += 1
                ' The head cell is painted with the background before the segments are drawn over
                ' it.
                movingObjectGracz2.rect = pola(movingObjectGracz2.x, movingObjectGracz2.y)
                D.FillRectangle(backBrush, movingObjectGracz2.rect)
                ' Adding after index Count appends a copy of the head at the tail, so the snake
                ' grows by one. The copy stands on the head's cell; when it is removed later, the
                ' loop above keeps the cell taken while another segment is still there.
                snakeGracz2.Add(movingObjectGracz2, , , snakeGracz2.Count)
                snakeLengthGracz2 = snakeGracz2.Count
                ' Each token shortens the tick by 2 ms for both players, with a floor of 1 ms. For
                ' example, 150 becomes 148.
                If Timer1.Interval > 2 Then
                    Timer1.Interval -= 2
                Else
                    Timer1.Interval = 1
                End If
                setToken()
            End If
        End If

        '#######################

        '*******
        ' Gracz nr 1
        ' See if the snake has run into itself
        ' If not, get the rectangle at the front of the
        ' snake and update the snake's data

        If pozaPlansza1 = False Then

            ' This check runs after player 2 has moved, so it also sees the cell player 2's head
            ' just took and any token replaced by setToken.
            If zajetepola(wiersz, kolumna) = True And PAUZA = False Then
                Timer1.Enabled = False
                gracz1dead = True
            End If
            If przeszkody(wiersz, kolumna) = True Then
                Timer1.Enabled = False
                gracz1dead = True
            End If

            If PAUZA = False Then
                movingRect = pola(wiersz, kolumna)
                movingObject.x = wiersz
                movingObject.y = kolumna
                movingObject.rect = movingRect
                zajetepola(wiersz, kolumna) = True

            Else
                ' Same as for player 2: the paused snake's shared start cell stays occupied.
                zajetepola(wiersz, kolumna) = True
            End If

            ' As for player 2, the moved copy becomes the new head at index 1.
            snake.Add(movingObject, , 1)
            '*******
            ' GRACZ 1
            ' Did the snake reach the token?

            If pola(wiersz, kolumna).Location = token.Location Then
                punkty += 1
                movingObject.rect = pola(movingObject.x, movingObject.y)
                D.FillRectangle(backBrush, movingObject.rect)
                snake.Add(movingObject, , , snake.Count)
                snakeLength = snake.Count
                If Timer1.Interval > 2 Then
                    Timer1.Interval -= 2
                Else
                    Timer1.Interval = 1
                End If


                setToken()
            End If
        End If

        ' **** Rysuje
        For i As Integer = 0 To wielkoscGryY - 1
            ' Repaints only the free cells, white for obstacles and translucent black otherwise;
            ' occupied cells are covered afterwards by the segment loops.
            For c As Integer = 0 To wielkoscGryX - 1
                If Not zajetepola(c, i) = True Then

                    If przeszkody(c, i) = True Then
                        D.FillRectangle(New SolidBrush(Color.White), pola(c, i))

                    Else
                        D.FillRectangle(kolorPola, pola(c, i))
                    End If

                End If
                ' The token gets a new random colour every frame, which makes it flash.
                If token = pola(c, i) Then
                    D.FillRectangle(New SolidBrush(migajacykolor()), pola(c, i))
                End If
            Next
        Next

        ' Draws player 1's segments from head to tail, each in the colour it was created with.
        For i As Integer = 1 To snake.Count
            D.FillRectangle(New SolidBrush(snake.Item(i).KolorWeza), snake.Item(i).rect) '####### pokazanie naszego kwadracika na ekranie
        Next

        ' Draws the head again from the local copy, which keeps its final rectangle and colour
        ' even after a token appended a copy.
        D.FillRectangle(New SolidBrush(movingObject.KolorWeza), movingObject.rect)

        '####################### GRACZ nr 2 #########################################
        For i As Integer = 1 To snakeGracz2.Count
            D.FillRectangle(New SolidBrush(snakeGracz2.Item(i).KolorWeza), snakeGracz2.Item(i).rect) '####### pokazanie naszego kwadracika na ekranie
        Next

        D.FillRectangle(New SolidBrush(movingObjectGracz2.KolorWeza), movingObjectGracz2.rect)
        D.Dispose()
        ' Derived from the tick length: 80 ms gives 100 + 20 / 100 * 100 = 120, and 150 ms gives
        ' 50.
        snakeSpeed = 100 + (100 - Timer1.Interval) / 100 * 100
        Me.Text = "Gracz1 punkty: " & punkty.ToString() & " | Gracz2 punkty: " & punktyGracz2.ToString()

        ' When only one player died, the other wins. When both died in the same tick, the higher
        ' score wins and equal scores are a draw. Answering Yes calls initialize, which restarts
        ' the timer; No leaves it stopped.
        If gracz1dead = True And gracz2dead = False Then

            If MessageBox.Show("Wygrał Gracz 2, czy chcesz zagrać jeszcze raz?", "Gra skończona!", _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = _
                Windows.Forms.DialogResult.Yes Then
                initialize()

            End If


        ElseIf gracz1dead = False And gracz2dead = True Then

            If MessageBox.Show("Wygrał Gracz 1, czy chcesz zagrać jeszcze raz?", "Gra skończona!", _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = _
                Windows.Forms.DialogResult.Yes Then
                initialize()
            End If


        ElseIf gracz1dead = True And gracz2dead = True Then

            If punkty > punktyGracz2 Then
                If MessageBox.Show("Wygrał Gracz 1, czy chcesz zagrać jeszcze raz?", "Gra skończona!", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = _
                    Windows.Forms.DialogResult.Yes Then
                    initialize()
                End If
            ElseIf punkty < punktyGracz2 Then
                If MessageBox.Show("Wygrał Gracz 2, czy chcesz zagrać jeszcze raz?", "Gra skończona!", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = _
                    Windows.Forms.DialogResult.Yes Then
                    initialize()
                End If
            Else
                If MessageBox.Show("Remis, czy chcesz zagrać jeszcze raz?", "Gra skończona!", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = _
                    Windows.Forms.DialogResult.Yes Then
                    initialize()
                End If
            End If
        Else

            ' The frame shown until now is released as the new one replaces it.
            Me.BackgroundImage.Dispose()
            Me.BackgroundImage = PlanszaGlowna2
            Me.Refresh()

            ' The game continues only here, after the new frame is shown.
            Timer1.Enabled = True
            ' Clearing the flags after the frame lets each player make one new turn for the next
            ' tick.
            jestemWruch = False
            jestemWruch2 = False
        End If


    End Sub

    Private Sub main_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Keys are ignored until a game has started. Each key is compared with the binding stored
        ' in menuForma, converted by KeysConverter; if both players share a key, the first
        ' matching Case wins.
        If startgry = True Then
            Select Case e.KeyCode

                Case kc.ConvertFromString(menuForma.Gracz1down)
                    ' Only a turn to a perpendicular direction is accepted, so a snake cannot
                    ' reverse into itself. From Pauza any direction is accepted, which starts the
                    ' snake.
                    If (curDirection <> Direction.Downward) And (curDirection <> Direction.Upward) Then
                        If jestemWruch = False Then
                            curDirection = Direction.Downward
                            jestemWruch = True
                        End If
                    End If

                Case kc.ConvertFromString(menuForma.Gracz1left)
                    If (curDirection <> Direction.Leftward) And (curDirection <> Direction.Rightward) Then
                        If jestemWruch = False Then
                            curDirection = Direction.Leftward
                            jestemWruch = True
                        End If
                    End If

                Case kc.ConvertFromString(menuForma.Gracz1right)
                    If (curDirection <> Direction.Rightward) And (curDirection <> Direction.Leftward) Then
                        If jestemWruch = False Then
                            curDirection = Direction.Rightward
                            jestemWruch = True
                        End If
                    End If

                Case kc.ConvertFromString(menuForma.Gracz1Up)
                    If (curDirection <> Direction.Upward) And (curDirection <> Direction.Downward) Then
                        If jestemWruch = False Then
                            curDirection = Direction.Upward
                            jestemWruch = True
                        End If
                    End If

                Case kc.ConvertFromString(menuForma.Gracz2down)
                    If (curDirectionGracz2 <> DirectionGracz2.Downward) And (curDirectionGracz2 <> DirectionGracz2.Upward) Then
                        If jestemWruch2 = False Then
                            curDirectionGracz2 = DirectionGracz2.Downward
                            jestemWruch2 = True
                        End If
                    End If

                Case kc.ConvertFromString(menuForma.Gracz2left)
                    If (curDirectionGracz2 <> DirectionGracz2.Leftward) And (curDirectionGracz2 <> DirectionGracz2.Rightward) Then
                        If jestemWruch2 = False Then
                            curDirectionGracz2 = DirectionGracz2.Leftward
                            jestemWruch2 = True
                        End If
                    End If

                Case kc.ConvertFromString(menuForma.Gracz2right)
                    If (curDirectionGracz2 <> DirectionGracz2.Rightward) And (curDirectionGracz2 <> DirectionGracz2.Leftward) Then
                        If jestemWruch2 = False Then

                            curDirectionGracz2 = DirectionGracz2.Rightward
                            jestemWruch2 = True
                        End If
                    End If

                Case kc.ConvertFromString(menuForma.Gracz2Up)
                    If (curDirectionGracz2 <> DirectionGracz2.Upward) And (curDirectionGracz2 <> DirectionGracz2.Downward) Then
                        If jestemWruch2 = False Then
                            curDirectionGracz2 = DirectionGracz2.Upward
                            jestemWruch2 = True
                        End If
                    End If
            End Select


        End If

    End Sub

    Private Sub setToken()
        Dim tokenx As Integer
        Dim tokeny As Integer
        ' The loop draws random cells until one is neither occupied nor an obstacle. It needs at
        ' least one such cell and only ends when it finds one.
        Randomize()
        Do
            tokenx = rand.Next(0, wielkoscGryX)
            tokeny = rand.Next(0, wielkoscGryY)
        Loop Until zajetepola(tokenx, tokeny) = False And przeszkody(tokenx, tokeny) = False

        ' Stores a copy of the cell's rectangle; moveSnake finds the token by comparing its
        ' location with the head's cell.
        token = pola(tokenx, tokeny)
    End Sub
    Private rand As New Random()

    Private Function migajacykolor() As Color
        ' Next(0, 9) returns 0 to 8, so one of these nine colours is picked for each frame.
        Select Case rand.Next(0, 9)
            Case 0
                Return Color.Yellow
            Case 1
                Return Color.Red
            Case 2
                Return Color.Orange
            Case 3
                Return Color.Gold
            Case 4
                Return Color.SpringGreen
            Case 5
                Return Color.Aqua
            Case 6
                Return Color.Violet
            Case 7
                Return Color.Magenta
            Case 8
                Return Color.HotPink


        End Select

        Return Color.Crimson
    End Function

    Private Sub dwGr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Shows the dwochgraczy form again when this game window closes.
        dwochgraczy.Show()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Item 0 shows a plain black preview. Any other item loads its obstacles into przeszkody
        ' and draws a small preview map.
        If ComboBox1.SelectedIndex = 0 Then
            DoubleBufferPanel1.BackgroundImage = Nothing
            DoubleBufferPanel1.BackColor = Color.Black
        Else
            DoubleBufferPanel1.BackColor = Color.Red
            ' Clears the obstacles left by an earlier choice before the selected scenario is
            ' loaded; selectRectangles rebuilds the array again when the game starts.
            ReDim przeszkody(wielkoscGryX, wielkoscGryY)

            scenariusze.scenariszeZwyboru(przeszkody, ComboBox1.SelectedItem.ToString)
            ' Square preview cells sized from the panel height and the column count, e.g. 12
            ' pixels for a 240-pixel panel and 20 columns.
            Dim szerokosc As Integer = DoubleBufferPanel1.Height / wielkoscGryY
            ' The preview bitmap is a fixed 240 by 240 pixels; cells that fall outside it are
            ' clipped.
            Dim PlanszaGlowna2 As New Bitmap(240, 240)
            Dim D As Graphics = Graphics.FromImage(PlanszaGlowna2)

            For y = 0 To wielkoscGryY - 1
                For x = 0 To wielkoscGryX - 1
                    If przeszkody(x, y) = True Then
                        D.FillRectangle(New SolidBrush(Color.White), New Rectangle(szerokosc * y, szerokosc * x, szerokosc, szerokosc))

                    Else
                        D.FillRectangle(New SolidBrush(Color.Black), New Rectangle(szerokosc * y, szerokosc * x, szerokosc, szerokosc))
                    End If
                Next x
            Next y
            DoubleBufferPanel1.BackgroundImage = PlanszaGlowna2
            D.Dispose()
            Me.Refresh()

        End If
    End Sub
End Class
