''' <summary>
''' Runs a single-player snake game on a grid that is painted into a bitmap and shown as the form's
''' background image. The form's Load handler (when graZprzszkodami is set) or the Start button
''' calls initialize. That method builds the grid, obstacles and timer speed in selectRectangles,
''' then places the snake and a token. After that, each Timer1 tick runs moveSnake, which advances
''' the head, ends the game on a wall, self or obstacle hit, handles eating the token and repaints
''' the whole frame. The arrays pola, zajetepola and przeszkody are indexed (row, column), and
''' main_KeyDown changes curDirection between ticks.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Pauza is the starting value set by initialize; while it holds, moveSnake keeps the head in
    ''' place and skips collision checks.
    ''' </summary>
    Private Enum Direction
        Rightward 'right direction of movement (column +1)
        Downward 'down direction of movement (row +1)
        Leftward 'left direction of movement (column -1)
        Upward 'up direction of movement (row -1)
        Pauza
    End Enum

    ''' <summary>
    ''' One snake segment: x is the row (first array index), y the column, and rect is the pixel
    ''' cell pola(x, y) copied when the segment is made.
    ''' </summary>
    Private Structure structSnake
        Dim rect As Rectangle
        Dim x As Integer
        Dim y As Integer
        Dim KolorWeza As Color
    End Structure
    '' wielkośc 400.. 20/20 - 150
    '' wielkośc 900.. 30/30 - 110
    '' wielkośc 1225.. 35/35 - 95
    '' wielkośc 1600.. 40/40 - 85
    '' wielkośc 2400.. 60/40 - 80
    Public wielkoscGryX As Integer = 20
    ''' <summary>
    ''' wielkoscGryX is the number of rows (vertical, first array index) and wielkoscGryY the number
    ''' of columns; their product picks the scenario set and the timer interval.
    ''' </summary>
    Public wielkoscGryY As Integer = 20
    ''' <summary>
    ''' Pixel rectangle of each cell, built in selectRectangles; bounds are 0..wielkoscGryX and
    ''' 0..wielkoscGryY, but only 0..X-1 and 0..Y-1 are filled and used.
    ''' </summary>
    Private pola(,) As Rectangle '' informacje o polach
    ''' <summary>
    ''' True where a snake segment stands; moveSnake clears it for the removed tail and sets it for
    ''' the new head, and setToken avoids these cells.
    ''' </summary>
    Private zajetepola(,) As Boolean
    Private przeszkody(,) As Boolean
    Private scenariusze As New Class1
    Private StartGry As Boolean = False
    Public kolorw As Color
    Public SIZEPLANSZY As Size
    Private PlanszaGlowna As Bitmap
    ''' <summary>
    ''' Semi-transparent black (alpha 200) used for empty cells.
    ''' </summary>
    Private kolorPola As New System.Drawing.SolidBrush(Color.FromArgb(200, 0, 0, 0))
    Public maksymalna As Boolean = False
    Public graZprzszkodami As Boolean = False
    ''' <summary>
    ''' VB Collection, so indexes start at 1: item 1 is the head and the last item is the tail
    ''' removed on each move.
    ''' </summary>
    Private snake As Collection
    Private INITIAL_SNAKE_RECT_COUNT As Int32 = 3
    Private snakeSpeed As Double
    Private snakeLength As Integer
    Private gracz1smierc As Boolean = False
    Private curDirection As Direction = Direction.Pauza
    Private backBrush As Brush = New SolidBrush(Color.FromArgb(255, 255, 255))
    Private punkty As Integer = 0
    Private PAUZA As Boolean = True
    ''' <summary>
    ''' Set when a key changes direction and cleared after the next completed move, so only one turn
    ''' is taken per tick; two quick turns could otherwise reverse the snake onto its own neck.
    ''' </summary>
    Private jestemWruch As Boolean = False
    Private kc As New KeysConverter
    Private token As Rectangle = New Rectangle()
    Private rand As Random = New Random()


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' With graZprzszkodami set the game starts at once and selectRectangles loads no scenario,
        ' so the board has no obstacles.
        ComboBox1.SelectedIndex = 0
        If graZprzszkodami Then
            ComboBox1.Enabled = False
            MyBase.Select()
            initialize()

        Else
            Panel1.Location = New Point((Width - Panel1.Width) / 2, (Height - Panel1.Height) / 2)
            scenariusze.LadujScenariusze()

            ' Board area picks the scenario list: 20x20 = 400 gives index 0, up to 2400 giving
            ' index 4; any other area adds no entries.
            Select Case (wielkoscGryX * wielkoscGryY)
                Case Is = 400
                    scenariusze.dodajScenariuszeDoComboBoxa(ComboBox1, 0)
                Case Is = 900
                    scenariusze.dodajScenariuszeDoComboBoxa(ComboBox1, 1)
                Case Is = 1225
                    scenariusze.dodajScenariuszeDoComboBoxa(ComboBox1, 2)
                Case Is = 1600
                    scenariusze.dodajScenariuszeDoComboBoxa(ComboBox1, 3)
                Case Is = 2400
                    scenariusze.dodajScenariuszeDoComboBoxa(ComboBox1, 4)
            End Select

            Panel1.Visible = True
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel1.Visible = False
        ComboBox1.Enabled = False
        MyBase.Focus()
        initialize()
    End Sub

    ' Mono gives the focus back to the hidden Start button when a message box is answered with the
    ' mouse; the form takes it, so that the keys reach main_KeyDown.
    Private Sub Button1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.GotFocus
        ' Only when the start panel is hidden, i.e. during a game; before the start the button
        ' keeps focus normally.
        If Panel1.Visible = False Then MyBase.Focus()
    End Sub

    ''' <summary>
    ''' Order matters: the grid arrays must exist before initSnake reads pola and before setToken
    ''' checks zajetepola and przeszkody. The optional argument is only passed on to
    ''' selectRectangles.
    ''' </summary>
    Private Sub initialize(Optional ByVal x As Integer = -1)
        curDirection = Direction.Pauza
        punkty = 0
        selectRectangles(x)
        initSnake()
        setToken()
        Timer1.Start()
        StartGry = True
    End Sub

    Private Sub selectRectangles(Optional ByVal x As Integer = -1)
        PlanszaGlowna = New Bitmap(SIZEPLANSZY.Width, SIZEPLANSZY.Height)
        Dim g As Graphics = Graphics.FromImage(PlanszaGlowna)
        ' Cell size is the board size divided by the cell count less one pixel, leaving a 1-pixel
        ' gap; e.g. a width of 600 over 20 columns gives 29-pixel cells starting every 30 pixels.
        Dim sizeX As Integer = (SIZEPLANSZY.Width / wielkoscGryY) - 1
        Dim sizeY As Integer = SIZEPLANSZY.Height / wielkoscGryX - 1
        ' ReDim discards the previous game's occupancy and obstacles, so a restart always begins
        ' from a clear board.
        ReDim pola(wielkoscGryX, wielkoscGryY)
        ReDim zajetepola(wielkoscGryX, wielkoscGryY)
        ReDim przeszkody(wielkoscGryX, wielkoscGryY)

        For n As Integer = 0 To wielkoscGryY - 1
            For j As Integer = 0 To wielkoscGryX - 1
                ' j is the row and sets the vertical pixel position; n is the column and sets the
                ' horizontal one.
                pola(j, n) = New Rectangle((sizeX + 1) * n, (sizeY + 1) * j, sizeX, sizeY)
                zajetepola(j, n) = False
                przeszkody(j, n) = False
                g.FillRectangle(kolorPola, pola(j, n))

            Next
        Next

        BackgroundImage = PlanszaGlowna
        g.Dispose()
        Refresh()
        If graZprzszkodami = False Then
            ' Index 0 loads the area's default scenario, index 1 leaves the board empty, and any
            ' other index loads the scenario named by the selected item.
            If ComboBox1.SelectedIndex = 0 Then '' puste pole
                Select Case (wielkoscGryX * wielkoscGryY)
                    Case Is = 400
                        scenariusze.scenarisze(przeszkody, 0)
                    Case Is = 900
                        scenariusze.scenarisze(przeszkody, 1)
                    Case Is = 1225
                        scenariusze.scenarisze(przeszkody, 2)
                    Case Is = 1600
                        scenariusze.scenarisze(przeszkody, 3)
                    Case Is = 2400
                        scenariusze.scenarisze(przeszkody, 4)
                End Select
            ElseIf ComboBox1.SelectedIndex <> 1 Then
                scenariusze.scenariszeZwyboru(przeszkody, ComboBox1.SelectedItem.ToString())
            End If
        End If

        ' Starting tick interval in ms by board area; e.g. 20x20 = 400 gives 150, which moveSnake
        ' shows as speed 100 + (100 - 150) = 50.
        Select Case (wielkoscGryX * wielkoscGryY)
            Case Is = 400
                Timer1.Interval = 150
            Case Is = 900
                Timer1.Interval = 110
            Case Is = 1225
                Timer1.Interval = 95
            Case Is = 1600
                Timer1.Interval = 85
            Case Is = 2400
                Timer1.Interval = 80
        End Select

    End Sub

    Private Sub initSnake()
        snake = New Collection
        Dim xs, ys As Integer
        xs = 3
        ys = 3
        'add to snake collection the INITIAL_SNAKE_RECT_COUNT rectangles
        Dim snakeStruct As structSnake
        ' All starting segments are copies of cell (3,3); the snake unfolds from that cell as
        ' moves drop the tail copies one by one.
        For i As Integer = 1 To INITIAL_SNAKE_RECT_COUNT
            snakeStruct.rect = pola(xs, ys)
            snakeStruct.x = xs
            snakeStruct.y = ys
            snakeStruct.KolorWeza = kolorw
            snake.Add(snakeStruct)
        Next
        zajetepola(xs, ys) = True
        snakeLength = INITIAL_SNAKE_RECT_COUNT
        ' Overwritten by moveSnake on the first tick from the timer interval.
        snakeSpeed = 400    'set default snake speed to 400
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        moveSnake()
        Application.DoEvents()
    End Sub


    Private Sub moveSnake()
        ' The timer is stopped for the whole move and turned back on only after a successful
        ' repaint, so ticks never overlap a move or a game-over dialog; every game-over path
        ' leaves it off until initialize starts it again.
        Timer1.Enabled = False
        Dim snakeStruct As structSnake
        Dim x1, y1 As Integer
        Dim rect As Rectangle = New Rectangle()
        Dim i As Integer

        'move snake forward, if it have moved backward then restore backBrush over lasprevious rectangle
        Dim backbmp As New Bitmap(SIZEPLANSZY.Width, SIZEPLANSZY.Height)
        Dim g As Graphics = Graphics.FromImage(backbmp)
        Dim poprzedniaKlatka As Image = BackgroundImage
        ' A new frame is drawn into a fresh bitmap each tick and swapped in at the end.
        snakeStruct = snake.Item(snake.Count) 'last item
        g.FillRectangle(backBrush, snakeStruct.rect)

        'remove last rectangle
        snake.Remove(snake.Count)
        zajetepola(snakeStruct.x, snakeStruct.y) = False
        ' The cell stays taken while another segment stands on it, such as the head copy that a
        ' token adds or the start cell that all segments share.
        For Each segment As structSnake In snake
            If segment.x = snakeStruct.x And segment.y = snakeStruct.y Then zajetepola(segment.x, segment.y) = True
        Next

        'add new rectangle as first element, unless it has moved onto a filled field
        snakeStruct = snake.Item(1)
        x1 = snakeStruct.x
        y1 = snakeStruct.y

        'check direction of head, if can not move, then end game
        PAUZA = False
        Select Case curDirection
            Case Direction.Downward '' zmiana poza pole powrót na drugie pole
                x1 = x1 + 1
                ' Rows run 0..wielkoscGryX-1; leaving them ends the game. Yes restarts via
                ' initialize, No clears StartGry so keys are then ignored.
                If x1 > wielkoscGryX - 1 Then
                    Timer1.Enabled = False
                    Dim msg As New DialogResult
                    msg = MessageBox.Show("Uderzyłeś w krawędź planszy, czy chcesz zacząć grę od nowa?", "Gra skończona!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If msg = Windows.Forms.DialogResult.Yes Then
                        initialize()
                        Exit Sub
                    Else
                        StartGry = False
                        Exit Sub
                    End If
                End If
            Case Direction.Leftward
                y1 = y1 - 1
                If y1 < 0 Then
                    Timer1.Enabled = False
                    Dim msg As New DialogResult
                    msg = MessageBox.Show("Uderzyłeś w krawędź planszy, czy chcesz zacząć grę od nowa?", "Gra skończona!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If msg = Windows.Forms.DialogResult.Yes Then
                        initialize()
                        Exit Sub
                    Else
                        StartGry = False
                        Exit Sub
                    End If
                End If
            Case Direction.Rightward
                y1 = y1 + 1
                If y1 > wielkoscGryY - 1 Then
                    Timer1.Enabled = False
                    Dim msg As New DialogResult
                    msg = MessageBox.Show("Uderzyłeś w krawędź planszy, czy chcesz zacząć grę od nowa?", "Gra skończona!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If msg = Windows.Forms.DialogResult.Yes Then
                        initialize()
                        Exit Sub
                    Else
                        StartGry = False
                        Exit Sub
                    End If
                End If
            Case Direction.Upward
                x1 = x1 - 1
                If x1 < 0 Then
                    Timer1.Enabled = False
                    Dim msg As New DialogResult
                    msg = MessageBox.Show("Uderzyłeś w krawędź planszy, czy chcesz zacząć grę od nowa?", "Gra skończona!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If msg = Windows.Forms.DialogResult.Yes Then
                        initialize()
                        Exit Sub
                    Else
                        StartGry = False
                        Exit Sub
                    End If
                End If
            Case Direction.Pauza
                PAUZA = True
        End Select


        ' In the initial paused state every segment sits on (3,3) and the head does not move, so
        ' its own cell is not a collision and the head copy is put back in place.
        If zajetepola(x1, y1) = True And PAUZA = False Then
            Timer1.Enabled = False

            Dim msg As New DialogResult
            msg = MessageBox.Show("Zjadłeś własny ogon, czy chcesz zacząć grę od nowa?", "Gra skończona!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If msg = Windows.Forms.DialogResult.Yes Then
                initialize()
            Else
                StartGry = False
            End If
        ElseIf przeszkody(x1, y1) = True Then
            Timer1.Enabled = False
            Dim msg As New DialogResult
            msg = MessageBox.Show("Uderzyłeś w przeszkodę, czy chcesz zacząć grę od nowa?", "Gra skończona!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If msg = Windows.Forms.DialogResult.Yes Then
                initialize()
            Else
                StartGry = False
            End If
        Else

            'ok to move here
            If PAUZA = False Then
                ' When paused, snakeStruct is still the old head, so the line below puts a copy of
                ' it back at the front in place of the removed tail.
                rect = pola(x1, y1) '' kolejny zajęty punkt
                snakeStruct.x = x1
                snakeStruct.y = y1
                snakeStruct.rect = rect
                zajetepola(x1, y1) = True
            End If

            snake.Add(snakeStruct, , 1)

            'now the head has moved onto a filled field, then a token has been found 
            If pola(x1, y1).Location = token.Location Then
                punkty += 1
                snakeStruct.rect = pola(snakeStruct.x, snakeStruct.y)
                g.FillRectangle(backBrush, snakeStruct.rect)
                Me.BackgroundImage = backbmp
                ' A copy of the new head is put at the end of the collection, after the tail. On
                ' the next tick that copy is removed instead of the real tail, so the tail stays
                ' one tick longer and the snake grows by one cell.
                snake.Add(snakeStruct, , , snake.Count)
                snakeLength = snake.Count
                'increment speed
                With Timer1
                    ' Each token shortens the interval by 2 ms, e.g. 150 to 148; it never drops
                    ' below 1.
                    If .Interval > 2 Then .Interval = .Interval - 2 Else .Interval = 1
                End With
                setToken()
            End If

            ' Only free cells are repainted here; snake cells are painted by the loop below, and
            ' the token gets a new random colour each tick.
            For i = 0 To wielkoscGryY - 1
                For j = 0 To wielkoscGryX - 1
                    If zajetepola(j, i) = False Then
                        If przeszkody(j, i) = True Then
                            g.FillRectangle(New SolidBrush(Color.White), pola(j, i))
                        Else
                            g.FillRectangle(kolorPola, pola(j, i))
                        End If
                    End If
                    If token = pola(j, i) Then
                        g.FillRectangle(New SolidBrush(migajacykolor()), pola(j, i))
                    End If
                Next
            Next

            For s As Integer = 1 To snake.Count
                g.FillRectangle(New SolidBrush(snake(s).KolorWeza), snake(s).rect)
            Next

            g.FillRectangle(New SolidBrush(snakeStruct.KolorWeza), snakeStruct.rect)
            g.Dispose()
            Me.BackgroundImage = backbmp
            ' The previous frame is released only after the form shows the new bitmap; releasing
            ' it earlier would leave the form painting an image that is already gone.
            poprzedniaKlatka.Dispose()
            ' Speed rises as the interval falls: interval 80 gives 100 + 20 = 120, interval 150
            ' gives 50.
            snakeSpeed = 100 + (((100 - Timer1.Interval) / 100) * 100)
            Me.Text = "Zebrane punkty: " + punkty.ToString + " ,szybkość gry: " + snakeSpeed.ToString
            Me.Refresh()
            Timer1.Enabled = True
            jestemWruch = False
        End If

    End Sub

    Private Sub main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys count only while a game runs and before the current turn has been applied by a
        ' move.
        If StartGry = True Then
            If jestemWruch = False Then
                Select Case e.KeyCode   '' 1 gracz
                    Case kc.ConvertFromString(menuForma.Gracz1down)
                        ' Turning onto the current axis is ignored, so the snake can neither
                        ' reverse nor repeat its direction.
                        If curDirection = Direction.Downward Or curDirection = Direction.Upward Then
                        Else
                            curDirection = Direction.Downward
                            jestemWruch = True
                        End If
                    Case kc.ConvertFromString(menuForma.Gracz1left)
                        If curDirection = Direction.Leftward Or curDirection = Direction.Rightward Then
                        Else
                            curDirection = Direction.Leftward
                            jestemWruch = True
                        End If
                    Case kc.ConvertFromString(menuForma.Gracz1right)
                        If curDirection = Direction.Rightward Or curDirection = Direction.Leftward Then
                        Else
                            curDirection = Direction.Rightward
                            jestemWruch = True
                        End If
                    Case kc.ConvertFromString(menuForma.Gracz1Up)
                        If curDirection = Direction.Upward Or curDirection = Direction.Downward Then
                        Else
                            curDirection = Direction.Upward
                            jestemWruch = True
                        End If
                    ' Space toggles the timer, which pauses or resumes the game without changing
                    ' curDirection.
                    Case Keys.Space
                        If Timer1.Enabled Then
                            'Jeżeli obsługa gracza działa , wyłącz go
                            PAUZA = True
                            Timer1.Enabled = False
                        Else
                            'Włącz go
                            PAUZA = False
                            Timer1.Enabled = True
                        End If
                End Select
            End If
        End If


    End Sub

    ''' <summary>
    ''' Draws random cells until one has neither a snake segment nor an obstacle; the token is
    ''' stored as that cell's rectangle.
    ''' </summary>
    Private Sub setToken()
        Dim x, y As Integer
        Randomize()
        'Find a random rectangle that is not already filled
        Do
            x = rand.Next(0, wielkoscGryX)
            y = rand.Next(0, wielkoscGryY)
        Loop While zajetepola(x, y) = True Or przeszkody(x, y) = True
        token = pola(x, y)
    End Sub

    Private Function migajacykolor() As Color
        ' The upper bound is exclusive, so the result is 0 to 12 and every value matches one of
        ' the branches below.
        Dim znajdzLosowyKolor As Integer = rand.Next(0, 13)
        If znajdzLosowyKolor = 0 Then
            Return Color.FromArgb(154, 38, 248)
        ElseIf znajdzLosowyKolor = 1 Then
            Return Color.FromArgb(101, 100, 254)
        ElseIf znajdzLosowyKolor = 2 Then
            Return Color.FromArgb(43, 151, 250)
        ElseIf znajdzLosowyKolor = 3 Then
            Return Color.FromArgb(2, 196, 231)
        ElseIf znajdzLosowyKolor = 4 Then
            Return Color.FromArgb(22, 230, 204)
        ElseIf znajdzLosowyKolor = 5 Then
            Return Color.FromArgb(46, 249, 160)
        ElseIf znajdzLosowyKolor = 6 Then
            Return Color.FromArgb(103, 255, 108)
        ElseIf znajdzLosowyKolor = 7 Then
            Return Color.FromArgb(198, 229, 1)
        ElseIf znajdzLosowyKolor = 8 Then
            Return Color.FromArgb(231, 197, 1)
        ElseIf znajdzLosowyKolor = 9 Then
            Return Color.FromArgb(255, 106, 99)
        ElseIf znajdzLosowyKolor = 10 Then
            Return Color.FromArgb(248, 45, 152)
        ElseIf znajdzLosowyKolor = 11 Then
            Return Color.FromArgb(232, 48, 206)
        ElseIf znajdzLosowyKolor = 12 Then
            Return Color.FromArgb(197, 1, 255)
        End If
    End Function

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing this form brings Form2 back into view.
        Form2.Show()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex = 0 Then '' puste pole
            DoubleBufferPanel1.BackgroundImage = Nothing
            DoubleBufferPanel1.BackColor = Color.Black
        Else
            DoubleBufferPanel1.BackColor = Color.Red
            ' The obstacle array is cleared and refilled from the chosen scenario so the preview
            ' reflects only that one; selectRectangles clears it again when the game starts.
            ReDim przeszkody(wielkoscGryX, wielkoscGryY)
            scenariusze.scenariszeZwyboru(przeszkody, ComboBox1.SelectedItem.ToString())

            ' Preview cell size is the panel height over the column count; e.g. a 240-pixel panel
            ' with 20 columns gives 12-pixel squares, row j drawn vertically and column i
            ' horizontally as on the board.
            Dim sizemapa As Integer = DoubleBufferPanel1.Height / wielkoscGryY
            Dim Mapa As New Bitmap(240, 240)
            Dim g As Graphics = Graphics.FromImage(Mapa)
            For i As Integer = 0 To wielkoscGryY - 1
                For j As Integer = 0 To wielkoscGryX - 1
                    If przeszkody(j, i) = True Then
                        g.FillRectangle(New SolidBrush(Color.White), New Rectangle(sizemapa * i, sizemapa * j, sizemapa, sizemapa))
                    Else
                        g.FillRectangle(New SolidBrush(Color.Black), New Rectangle(sizemapa * i, sizemapa * j, sizemapa, sizemapa))
                    End If

                Next
            Next

            DoubleBufferPanel1.BackgroundImage = Mapa
            g.Dispose()
            Refresh()
        End If
    End Sub
End Class
