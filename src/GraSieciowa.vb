' Runs a two-player networked snake game on a Windows Forms form, where the host (serwerczynie
' True) does all the game logic and the client only replays it. Every message is a short text sent
' over its own TCP connection to the peer's gport. A background listener thread receives the
' messages one at a time and hands each to the GUI thread, where ReportDoneReceiving dispatches it
' by substring. At start the host builds the grid and sends each obstacle cell, then
' "SerwerGotowy", the token cell and "startgry"; the client builds its board and answers
' "Gracz2Gotowy", which starts the host's Timer1. On each tick the host moves both snakes and
' sends a "ruch" message, which the client replays with moveSnake2 and acknowledges with "#juz",
' while the client's keys only send direction requests for the host to apply.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Text


Public Class GraSieciowa
    Public mojadresIp As String
    Public adresIpKlienta As String
    ''' <summary>
    ''' Port that startserver listens on and that wyslijwiadomosc and StopListening connect to, so
    ''' host and client must use the same value.
    ''' </summary>
    Public gport As Integer
    ''' <summary>
    ''' True on the host, which runs moveSnake on Timer1; False on the client, which only replays
    ''' the moves it receives in "ruch" messages.
    ''' </summary>
    Public serwerczynie As Boolean
    Public mojaksywa, ksywkaPrzeciwnika As String
    Public czasNaRuch As Integer = Nothing
    ''' <summary>
    ''' Set only when a message carrying the marker "@$%#$%9899#" arrives.
    ''' </summary>
    Private koniecgryPoddalsie As Boolean = False

    ''' <summary>
    ''' Listener used by startserver. If it already has a connection, a fresh socket bound to any
    ''' local address on gport replaces it; otherwise the existing socket is only put into listening
    ''' state.
    ''' </summary>
    Public gListeningSocket As System.Net.Sockets.Socket = Nothing
    ''' <summary>
    ''' True while the listener thread runs; startserver reads it to choose between starting and
    ''' stopping.
    ''' </summary>
    Private gListening As Boolean = False
    ''' <summary>
    ''' ListenBackground checks this before each Accept. Setting it alone does not end an Accept
    ''' that is already waiting, which is why StopListening also connects to its own port.
    ''' </summary>
    Private gStopListening As Boolean = False
    Private gConnectionIndex As Integer = -1

    ''' <summary>
    ''' Number of rows: the first index of pola, zajetepola and przeszkody and the vertical axis on
    ''' screen. wielkoscGryY is the number of columns: the second index, horizontal.
    ''' </summary>
    Public wielkoscGryX As Integer = 20
    Public wielkoscGryY As Integer = 20

    ''' <summary>
    ''' Pixel rectangle of each cell, indexed (row, column). ReDim with the counts as upper bounds
    ''' leaves one spare row and column that the fill loops never touch.
    ''' </summary>
    Private pola(,) As Rectangle
    ''' <summary>
    ''' True for cells under a snake segment; used for collisions and to keep setToken off the
    ''' snakes.
    ''' </summary>
    Private zajetepola(,) As Boolean

    ''' <summary>
    ''' True for obstacle cells; on the client it is filled entirely from "przeszkody" messages.
    ''' </summary>
    Private przeszkody(,) As Boolean


    Public kolorw, kolorwGracz2 As Color

    ''' <summary>
    ''' Pixel size of the board. Outside maksymalna mode the cell size comes from it: 400 x 400 on a
    ''' 20 x 20 grid gives 19-pixel cells on a 20-pixel pitch.
    ''' </summary>
    Public SIZEPLANSZY As Size
    Private PlanszaGlowna As Bitmap
    ''' <summary>
    ''' Black with alpha 200, the fill of an empty cell.
    ''' </summary>
    Private kolorPola As New SolidBrush(Color.FromArgb(200, 0, 0, 0))

    ''' <summary>
    ''' When True, selectRectangles sizes the grid from the form instead of from wielkoscGryX,
    ''' wielkoscGryY and SIZEPLANSZY.
    ''' </summary>
    Public maksymalna As Boolean = False
    Public graZprzszkodami As Boolean
#Region "gracz1"
    ''' <summary>
    ''' Player one's segments in a 1-based Collection of structSnake, with the head at item 1 and
    ''' the tail at the last item.
    ''' </summary>
    Private snake As Collection
    Private INITIAL_SNAKE_RECT_COUNT As Integer = 3
    Private snakeSpeed As Double
    Private snakeLength As Integer

    ''' <summary>
    ''' x is the row index and y the column index into pola; rect is that cell's rectangle and is
    ''' kept in step with them.
    ''' </summary>
    Private Structure structSnake
        Dim rect As Rectangle
        Dim x As Integer
        Dim y As Integer
        Dim KolorWeza As Color
    End Structure
#End Region
#Region "gracz2"

    ''' <summary>
    ''' Player two's segments, laid out like snake: head at item 1, tail last.
    ''' </summary>
    Private snakeGracz2 As Collection
    Private INITIAL_SNAKE_RECT_COUNTGracz2 As Integer = 3
    Private snakeLengthGracz2 As Integer

    Private Structure structSnakeGracz2
        Dim rect As Rectangle
        Dim x As Integer
        Dim y As Integer
        Dim KolorWeza As Color
    End Structure
#End Region

    ''' <summary>
    ''' Supplies the scenario list for ComboBox1 and fills przeszkody with obstacle layouts, chosen
    ''' by size slot or by scenario name.
    ''' </summary>
    Dim klasaScenariuszy As New Class1
    ''' <summary>
    ''' Latest connection accepted by ListenBackground.
    ''' </summary>
    Private publicznyjedensocked As System.Net.Sockets.Socket
    ''' <summary>
    ''' Signature used to marshal ReportDoneReceiving onto the GUI thread.
    ''' </summary>
    Private Delegate Sub ReportDoneReceiving_Delegate(ByVal pArg As Object)
    Private gSocket As System.Net.Sockets.Socket = Nothing
    ''' <summary>
    ''' Death flags of a round. startgry gates main_KeyDown, so keys do nothing before the game is
    ''' set up.
    ''' </summary>
    Private gracz1dead, gracz2dead, startgry As Boolean
    ''' <summary>
    ''' Direction code of the last move, as sent in "ruch": 0 down (row + 1), 1 left (column - 1), 2
    ''' right (column + 1), 3 up (row - 1), 4 paused.
    ''' </summary>
    Dim UZYTEKIERUNKIGRAC1 As Integer = 0
    Dim UZYTEKIERUNKIGRAC2 As Integer = 0

    Dim UZYjkierunkowgracz1, UZYjkierunkowgracz2 As Integer

    Dim gracz1smierc As Boolean = False
    ''' <summary>
    ''' The wire codes in UZYTEKIERUNKIGRAC1 are not these enum values. Downward is sent as 0
    ''' although its value here is 1, so moveSnake and moveSnake2 translate with explicit Select
    ''' Case blocks rather than by casting.
    ''' </summary>
    Private Enum Direction
        Rightward
        Downward
        Leftward
        Upward
        Pauza
    End Enum
    Private Enum DirectionGracz2
        Rightward
        Downward
        Leftward
        Upward
        Pauza
    End Enum
    ''' <summary>
    ''' Both players start paused, so a tick moves nobody until a key is pressed.
    ''' </summary>
    Private curDirection As Direction = Direction.Pauza
    Private curDirectionGracz2 As DirectionGracz2 = DirectionGracz2.Pauza

    Private backBrush As Brush = New SolidBrush(Color.FromArgb(255, 255, 255))
    Private punkty As Integer = 0
    Private punktyGracz2 As Integer = 0
    ''' <summary>
    ''' True while player one's direction for this tick is pause; it switches off the occupancy
    ''' check for that head.
    ''' </summary>
    Private PAUZA As Boolean = True
    Private PAUZAGracza2 As Boolean = True
    ''' <summary>
    ''' On the host, True when that player ate the token this tick; it is sent in "ruch" and cleared
    ''' by Timer1_Tick. On the client it is set from that message so that moveSnake2 grows the
    ''' snake.
    ''' </summary>
    Private tokenGracz1, tokenGracz2 As Boolean
    ''' <summary>
    ''' Set when the host accepts a turn key. Later turn keys are ignored until moveSnake or a
    ''' "#juz" message clears it, so at most one turn lands per tick.
    ''' </summary>
    Private jestemWruch As Boolean = False
    ''' <summary>
    ''' Turns the key names stored in menuForma into key values for main_KeyDown.
    ''' </summary>
    Private kc As New KeysConverter
    ''' <summary>
    ''' Once set, a copy of one of pola's entries, so it can be compared with cells by value or by
    ''' location.
    ''' </summary>
    Private token As New Rectangle
    Private rand As New Random

#Region "Networking 1"

    ''' <summary>
    ''' A second call while the listener runs stops it. When starting, the accept loop runs on a
    ''' background thread, so it does not keep the process alive after the form is gone.
    ''' </summary>
    Private Sub startserver()
        If (gListening = True) Then
            StopListening()
        Else
            Dim gListeningThread As Thread
            If gListeningSocket.Connected Then

                Dim tIpEndPoint As New System.Net.IPEndPoint(IPAddress.Any, gport)
                gListeningSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                gListeningSocket.Bind(tIpEndPoint)
                gListeningSocket.Listen(1000)

            Else

                gListeningSocket.Listen(1000)

            End If
            gListening = True
            gStopListening = False

            gListeningThread = New Thread(AddressOf ListenBackground)
            With gListeningThread
                .IsBackground = True
                .Name = "Nasłuchiwanie na porcie: " & gport
            End With
            gListeningThread.Start()
        End If

    End Sub
    ''' <summary>
    ''' Accepts one connection at a time and reads it fully through ReceiveBackground before
    ''' accepting the next. Messages are therefore handled in arrival order, and a slow handler
    ''' delays all later ones. Once gStopListening ends the loop, the listener is closed.
    ''' </summary>
    Private Sub ListenBackground()
        While gStopListening = False
            publicznyjedensocked = gListeningSocket.Accept

            If publicznyjedensocked.Connected = True Then

                ReceiveBackground(publicznyjedensocked)
            End If


        End While

        gListeningSocket.Close()
        gListening = False
    End Sub
    ''' <summary>
    ''' Sends one message over its own short-lived TCP connection to adresIpKlienta on gport,
    ''' encoded with the system default code page. A failed connect drops the message without
    ''' notice, so the caller cannot tell whether the peer got it. Using closes the socket right
    ''' after the send.
    ''' </summary>
    Private Sub wyslijwiadomosc(ByVal msg As String)

        Dim address As IPAddress = IPAddress.Parse(adresIpKlienta)
        Dim endpoint As New IPEndPoint(address, gport)

        'Timeoutsek jest musi być
        Dim tTimeoutAsInt As Integer = 500


        Using tSocket As New System.Net.Sockets.Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

            Try
                tSocket.Connect(endpoint)
            Catch ex As Exception
                Exit Sub
            End Try

            'connection must be established
            If tSocket.Connected = False Then
                Exit Sub
            End If

            tSocket.SendTimeout = tTimeoutAsInt
            tSocket.Send(System.Text.Encoding.Default.GetBytes(msg))

            tSocket.ReceiveTimeout = tTimeoutAsInt

        End Using

    End Sub
    ''' <summary>
    ''' Reads one message with a single Receive of at most 1024 bytes and a 500 ms timeout. A
    ''' timeout, an error, zero bytes or a dropped connection close the socket and discard the
    ''' message. The received bytes go to the GUI thread and are then echoed back before the socket
    ''' closes.
    ''' </summary>
    Private Sub ReceiveBackground(ByVal tSocket As System.Net.Sockets.Socket)


        Dim tTimeoutAsInt As Integer = 500
        tSocket.ReceiveTimeout = tTimeoutAsInt


        Dim tSizeAsInt As Integer = 1024
        Dim tBuffer As Byte() = New Byte(tSizeAsInt - 1) {}

        Dim tIntReceivedBytes As Integer = 0


        Try
            tIntReceivedBytes = tSocket.Receive(tBuffer, 0, tSizeAsInt, System.Net.Sockets.SocketFlags.None)
        Catch ex As Exception
            'Do nothing. It will occur if no data have been sent before the connection has timed out

            If tSocket.Connected = True Then tSocket.Close()

            Exit Sub

        End Try


        If tIntReceivedBytes < 1 OrElse tSocket.Connected = False Then
            If tSocket.Connected = True Then tSocket.Close()
            Exit Sub

        End If



        ' Trims the buffer to the received length, so the decoder in ReportDoneReceiving sees no
        ' trailing zero bytes.
        Dim tReceivedBytes As Byte() = New Byte(tIntReceivedBytes - 1) {}

        Array.Copy(tBuffer, tReceivedBytes, tIntReceivedBytes)


        Dim tSentOrReceivedData As New SentOrReceivedData
        tSentOrReceivedData.ActualBytes = tReceivedBytes


        'Inform the GUI thread
        ReportDoneReceiving_CrossThread(tSentOrReceivedData)

        'Ten kod reaguje na jakiekolwiek wiadomosci
        'Echo the bytes
        Try

            tSocket.Send(tReceivedBytes)

            tSocket.Close()
        Catch ex As Exception
            If tSocket.Connected = True Then tSocket.Close()
            Exit Sub

        End Try

    End Sub
    Private Sub StopListening()
        gStopListening = True


        Try
            'Send a client request, just to pop the listener from the Accept() statement
            Dim tEndPoint As New System.Net.IPEndPoint(System.Net.IPAddress.Parse("127.0.0.1"), gport)

            Using tSocket As New System.Net.Sockets.Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                tSocket.Connect(tEndPoint)
            End Using

            gListeningSocket.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs ReportDoneReceiving on the form's thread. Invoke waits until the handler returns, so
    ''' the listener thread stays blocked during any message box the handler shows.
    ''' </summary>
    Private Sub ReportDoneReceiving_CrossThread(ByVal pArg As Object)
        If Me.InvokeRequired = True Then
            Me.Invoke(New ReportDoneReceiving_Delegate(AddressOf ReportDoneReceiving), pArg)
        Else

            ReportDoneReceiving(pArg)

        End If

    End Sub

    ''' <summary>
    ''' Decodes the bytes one character each with ChrW, so only single-byte text comes through as it
    ''' was sent. It then tests substrings in a fixed order and returns after the first match.
    ''' Because matching uses Contains, the "przeszkody", "token" and "ruch" branches must stay
    ''' ahead of the direction checks at the end, which match two characters anywhere in the text.
    ''' Any new message kind must not contain an earlier keyword.
    ''' </summary>
    Private Sub ReportDoneReceiving(ByVal pArg As Object)


        Dim tReceivedData As SentOrReceivedData = pArg
        Dim ReceivedBytesAsByte As Byte() = tReceivedData.ActualBytes
        Dim FinalString As String = ""

        For Each ReceivedByte As Byte In ReceivedBytesAsByte
            FinalString = FinalString & ChrW(ReceivedByte)
        Next

        If FinalString = "%1" Then
            Exit Sub
        End If

        ' The markers "7564#" and "7565#" pass the text between the first and second '#' to
        ' wybierz and wybierz2. Split yields at least two parts here because the text contains
        ' '#'.
        If FinalString.Contains("7564#") Then

            Dim ArrTeren() As String = FinalString.Split("#")
            wybierz(ArrTeren(1))

            Exit Sub

        End If

        If FinalString.Contains("7565#") Then

            Dim ArrTeren() As String = FinalString.Split("#")
            wybierz2(ArrTeren(1))

            Exit Sub

        End If

        If FinalString.Contains("@$%#$%9899#") Then

            koniecgryPoddalsie = True

            Exit Sub
        End If

        ' "@!!!!#" comes from the peer's FormClosed. The round stops and this side's listener is
        ' shut down before the notice is shown.
        If FinalString.Contains("@!!!!#") Then

            Timer1.Stop()
            gStopListening = True

            StopListening()

            MessageBox.Show("Gracz " & ksywkaPrzeciwnika & " opuścił grę.")

            Exit Sub


        End If
        ' Obstacle cell from the host, as przeszkody#row#column#True or False. indeksPola rejects
        ' indexes outside the array and any message arriving while przeszkody is Nothing, which is
        ' why the client's Load allocates the array first.
        If FinalString.Contains("przeszkody") Then
            'przeszkody#1#1#True
            Dim ArrTeren() As String = FinalString.Split("#")
            Dim px, py As Integer
            Dim pWartosc As Boolean
            If ArrTeren.Length > 3 AndAlso indeksPola(przeszkody, 0, ArrTeren(1), px) _
                AndAlso indeksPola(przeszkody, 1, ArrTeren(2), py) _
                AndAlso Boolean.TryParse(ArrTeren(3), pWartosc) Then
                przeszkody(px, py) = pWartosc
            End If

            Exit Sub

        End If
        ' The host sends this after all its obstacle messages, so the client builds its board from
        ' the grid those messages filled.
        If FinalString.Contains("SerwerGotowy") Then

            budujFormeGracza2()

            Exit Sub

        End If
        ' Only the host reacts: the client's answer starts the move timer.
        If FinalString.Contains("Gracz2Gotowy") Then

            If serwerczynie = True Then
                Timer1.Start()
            End If

            Exit Sub

        End If
        ' token#row#column. On the client, pola stays Nothing until budujFormeGracza2 runs, so a
        ' token arriving earlier fails indeksPola and is dropped.
        If FinalString.Contains("token") Then
            'token#17#18
            Dim ArrTeren() As String = FinalString.Split("#")
            Dim tx, ty As Integer
            If ArrTeren.Length > 2 AndAlso indeksPola(pola, 0, ArrTeren(1), tx) _
                AndAlso indeksPola(pola, 1, ArrTeren(2), ty) Then
                token = pola(tx, ty)
            End If

            Exit Sub

        End If
        ' The client's acknowledgement of a replayed move; it reopens the host for a turn key.
        If FinalString.Contains("#juz") Then

            jestemWruch = False

            Exit Sub

        End If
        ' ruch#code1#code2#token1#token2 from the host's tick. Malformed text, or a move that
        ' arrives before both snakes exist, is ignored, because moveSnake2 reads both collections.
        If FinalString.Contains("ruch") Then
            'ruch#3#3#True#False
            Dim ArrTeren() As String = FinalString.Split("#")
            Dim kierunek1, kierunek2 As Integer
            Dim tok1, tok2 As Boolean
            If ArrTeren.Length < 5 OrElse Not Integer.TryParse(ArrTeren(1), kierunek1) _
                OrElse Not Integer.TryParse(ArrTeren(2), kierunek2) _
                OrElse Not Boolean.TryParse(ArrTeren(3), tok1) _
                OrElse Not Boolean.TryParse(ArrTeren(4), tok2) _
                OrElse snake Is Nothing OrElse snakeGracz2 Is Nothing Then
                Exit Sub
            End If
            tokenGracz1 = tok1
            tokenGracz2 = tok2
            poruszWszystko(kierunek1, kierunek2)

            Exit Sub

        End If

        ' Any remaining text containing '&' is discarded here, before the direction checks.
        If FinalString.Contains("&") Then


            Exit Sub

        End If

        ' Lets main_KeyDown act on keys; the host sets the same flag itself in initialize.
        If FinalString.Contains("startgry") Then

            startgry = True

            Exit Sub

        End If
        ' Verdicts sent by the host's moveSnake. The host shows its own box for the same result.
        If FinalString.Contains("wygG2") Then


            MessageBox.Show("Wygrał Gracz 2.", "Gra skończona!", MessageBoxButtons.OK, MessageBoxIcon.Information _
            , MessageBoxDefaultButton.Button1)

            Exit Sub

        End If
        If FinalString.Contains("wygG1") Then


            MessageBox.Show("Wygrał Gracz 1.", "Gra skończona!", MessageBoxButtons.OK, MessageBoxIcon.Information _
            , MessageBoxDefaultButton.Button1)

            Exit Sub

        End If
        If FinalString.Contains("wygR") Then


            MessageBox.Show("Remis!", "Gra skończona!", MessageBoxButtons.OK, MessageBoxIcon.Information _
            , MessageBoxDefaultButton.Button1)

            Exit Sub

        End If


        ' Direction requests. The host takes "2d", "2l", "2r" and "2u" from the client for player
        ' two; the client takes "1d" and the others from the host to mirror player one's
        ' direction. Only the first match in each ElseIf chain applies.
        If serwerczynie Then

            If FinalString.Contains("2d") Then

                curDirectionGracz2 = DirectionGracz2.Downward


                Exit Sub
            ElseIf FinalString.Contains("2l") Then

                curDirectionGracz2 = DirectionGracz2.Leftward


                Exit Sub

            ElseIf FinalString.Contains("2r") Then

                curDirectionGracz2 = DirectionGracz2.Rightward
                Exit Sub


            ElseIf FinalString.Contains("2u") Then

                curDirectionGracz2 = DirectionGracz2.Upward


                Exit Sub

            End If



        Else
            If FinalString.Contains("1d") Then

                curDirection = Direction.Downward


                Exit Sub
            ElseIf FinalString.Contains("1l") Then

                curDirection = Direction.Leftward


                Exit Sub

            ElseIf FinalString.Contains("1r") Then

                curDirection = Direction.Rightward
                Exit Sub


            ElseIf FinalString.Contains("1u") Then

                curDirection = Direction.Upward


                Exit Sub

            End If
        End If


    End Sub
    ''' <summary>
    ''' Returns True when tekst parses to an Integer from 0 up to the upper bound of dimension
    ''' wymiar, and writes it to indeks. The arrays are ReDim'd with the counts as bounds, so on a
    ''' 20 x 20 grid "20" passes while "21" and "-1" fail. A Nothing array gives False.
    ''' </summary>
    Private Function indeksPola(ByVal tablica As Array, ByVal wymiar As Integer, ByVal tekst As String, ByRef indeks As Integer) As Boolean
        Return tablica IsNot Nothing AndAlso Integer.TryParse(tekst, indeks) _
            AndAlso indeks >= 0 AndAlso indeks <= tablica.GetUpperBound(wymiar)
    End Function
    Private Sub wybierz(ByVal teren As String)



    End Sub
    Private Sub wybierz2(ByVal teren As String)

    End Sub

    ''' <summary>
    ''' Tells the peer this side is leaving; FormClosing has already stopped the listener by then.
    ''' </summary>
    Private Sub GraSieciowa_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        wyslijwiadomosc("@!!!!#")

    End Sub

#End Region



    ''' <summary>
    ''' Starts listening before anything else so the peer's first messages find a listener. The host
    ''' either starts the round at once (graZprzszkodami) or shows Panel1 with the scenarios for its
    ''' grid size; the client shows Panel2 and waits for the host.
    ''' </summary>
    Private Sub GraSieciowa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        startserver()

        If serwerczynie Then

            ' selectRectangles reads this index later: 0 takes a layout by grid size, 1 leaves the
            ' grid empty, and any other index loads a named scenario.
            ComboBox1.SelectedIndex = 0


            ' With graZprzszkodami the round starts without Panel1, and selectRectangles skips
            ' every obstacle source, so the obstacle grid stays all False.
            If graZprzszkodami Then
                ComboBox1.Enabled = False
                Me.Select()
                initialize()

            Else
                Panel1.Location = New Point((Me.Width - Panel1.Width) / 2, (Me.Height - Panel1.Height) / 2)
                klasaScenariuszy.LadujScenariusze()

                ' The size slot comes from the cell count: 400 gives 0 (20 x 20), 900 gives 1,
                ' 1225 gives 2, 1600 gives 3 and 2400 gives 4. Any other count adds nothing to the
                ' list.
                Select Case wielkoscGryX * wielkoscGryY
                    Case Is = 400
                        klasaScenariuszy.dodajScenariuszeDoComboBoxa(ComboBox1, 0)
                    Case Is = 900
                        klasaScenariuszy.dodajScenariuszeDoComboBoxa(ComboBox1, 1)
                    Case Is = 1225
                        klasaScenariuszy.dodajScenariuszeDoComboBoxa(ComboBox1, 2)
                    Case Is = 1600
                        klasaScenariuszy.dodajScenariuszeDoComboBoxa(ComboBox1, 3)
                    Case Is = 2400
                        klasaScenariuszy.dodajScenariuszeDoComboBoxa(ComboBox1, 4)
                End Select
                Panel1.Visible = True
            End If

        Else

            Panel2.Location = New Point((Me.Width - Panel2.Width) / 2, (Me.Height - Panel2.Height) / 2)

            Panel2.Visible = True
            ' Allocates the obstacle grid in this side's shape so incoming "przeszkody" messages
            ' have somewhere to land. Both sides need the same wielkoscGryX and wielkoscGryY for
            ' the indexes to match.
            ReDim przeszkody(wielkoscGryX, wielkoscGryY)


        End If

    End Sub


    ''' <summary>
    ''' Host-only start of a round. It resets state, builds the grid and sends the obstacles with
    ''' "SerwerGotowy", places both snakes, places and sends the token, then sends "startgry". The
    ''' snakes must exist before setToken so the token cannot land on them.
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

        wyslijwiadomosc("startgry")
        startgry = True

    End Sub
    ''' <summary>
    ''' Builds pola, clears zajetepola and przeszkody, paints the empty board as the form
    ''' background, and fills the obstacles from the chosen source. It then sets the tick interval
    ''' by grid size and sends every obstacle cell to the client before "SerwerGotowy".
    ''' </summary>
    Private Sub selectRectangles()

        Dim PlanszaGfx As Graphics

        If maksymalna Then

            PlanszaGlowna = New Bitmap(Me.Width, Me.Height)
            PlanszaGfx = Graphics.FromImage(PlanszaGlowna)

            Dim LengthOfHeight As Integer = 19
            Dim LengthOfWidth As Integer = 19


            ' In maksymalna mode the grid follows the form: rows = floor(Height / 20 - 2) and
            ' columns = floor(Width / 20). A 600 x 800 form gives 28 rows and 40 columns, 1120
            ' cells. That count matches no size slot below, so no size-based layout is loaded and
            ' Timer1.Interval keeps its old value.
            wielkoscGryX = Math.Floor((Me.Height / 20) - 2)
            wielkoscGryY = Math.Floor(Me.Width / 20)

            ' Each cell is 19 pixels with a 1-pixel gap, so every row and column takes 20 pixels.
            SIZEPLANSZY = New Size((LengthOfWidth + 1) * wielkoscGryY, (LengthOfHeight + 1) * wielkoscGryX)

            ReDim pola(wielkoscGryX, wielkoscGryY)
            ReDim zajetepola(wielkoscGryX, wielkoscGryY)
            ReDim przeszkody(wielkoscGryX, wielkoscGryY)



            For wsp1 = 0 To wielkoscGryY - 1
                For wsp2 = 0 To wielkoscGryX - 1
                    ' Column wsp1 sets the horizontal position and row wsp2 the vertical one, so
                    ' the first array index is the row.
                    pola(wsp2, wsp1) = New Rectangle((LengthOfHeight + 1) * wsp1, (LengthOfWidth + 1) * wsp2, LengthOfHeight, LengthOfWidth)
                    zajetepola(wsp2, wsp1) = False
                    przeszkody(wsp2, wsp1) = False

                    PlanszaGfx.FillRectangle(kolorPola, pola(wsp2, wsp1))


                Next
            Next

            Me.BackgroundImage = PlanszaGlowna
            PlanszaGfx.Dispose()

            Me.Refresh()

        Else

            PlanszaGlowna = New Bitmap(SIZEPLANSZY.Width, SIZEPLANSZY.Height)
            PlanszaGfx = Graphics.FromImage(PlanszaGlowna)

            ' Cell size comes from SIZEPLANSZY: with 400 x 400 and 20 x 20 each cell is 400 / 20 -
            ' 1 = 19 pixels. '/' is floating division, and assigning to Integer rounds the result.
            Dim LengthOfHeight As Integer = SIZEPLANSZY.Width / wielkoscGryY - 1
            Dim LengthOfWidth As Integer = SIZEPLANSZY.Height / wielkoscGryX - 1

            ReDim pola(wielkoscGryX, wielkoscGryY)
            ReDim zajetepola(wielkoscGryX, wielkoscGryY)
            ReDim przeszkody(wielkoscGryX, wielkoscGryY)


            For wsp1 = 0 To wielkoscGryY - 1
                For wsp2 = 0 To wielkoscGryX - 1
                    pola(wsp2, wsp1) = New Rectangle((LengthOfHeight + 1) * wsp1, (LengthOfWidth + 1) * wsp2, LengthOfHeight, LengthOfWidth)
                    zajetepola(wsp2, wsp1) = False
                    przeszkody(wsp2, wsp1) = False

                    PlanszaGfx.FillRectangle(kolorPola, pola(wsp2, wsp1))


                Next
            Next

            Me.BackgroundImage = PlanszaGlowna
            PlanszaGfx.Dispose()

            Me.Refresh()
        End If

        ' graZprzszkodami jumps past every obstacle source.
        If graZprzszkodami Then
            GoTo idz
        End If

        ' Index 0 takes a layout by size slot, index 1 leaves the grid empty, and any later index
        ' loads the scenario named by the item's text.
        If ComboBox1.SelectedIndex = 0 Then

            'utwórz losową planszę
            Select Case (wielkoscGryX * wielkoscGryY)
                Case Is = 400
                    klasaScenariuszy.scenarisze(przeszkody, 0)
                Case Is = 900
                    klasaScenariuszy.scenarisze(przeszkody, 1)
                Case Is = 1225
                    klasaScenariuszy.scenarisze(przeszkody, 2)
                Case Is = 1600
                    klasaScenariuszy.scenarisze(przeszkody, 3)
                Case Is = 2400
                    klasaScenariuszy.scenarisze(przeszkody, 4)

            End Select

        ElseIf ComboBox1.SelectedIndex = 1 Then
idz:
        Else
            klasaScenariuszy.scenariszeZwyboru(przeszkody, ComboBox1.SelectedItem.ToString)

        End If
        ' The starting tick in milliseconds gets shorter as the grid gets larger; each token eaten
        ' then takes 2 ms off, down to 1 ms.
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

        ' One message, and so one TCP connection, per cell: 400 on a 20 x 20 grid and 2400 on the
        ' largest slot. A failed send leaves that cell False on the client.
        For wsp1 = 0 To wielkoscGryY - 1
            For wsp2 = 0 To wielkoscGryX - 1
                wyslijwiadomosc("przeszkody#" & wsp2.ToString & "#" & wsp1.ToString & "#" & przeszkody(wsp2, wsp1).ToString)
            Next
        Next
        ' Sent after all obstacle messages so the client builds its board from a filled grid.
        wyslijwiadomosc("SerwerGotowy")

    End Sub


    ''' <summary>
    ''' Client side of the start. It rebuilds pola and zajetepola with the same geometry as the
    ''' host's non-maksymalna branch and paints the received obstacles white. It answers
    ''' "Gracz2Gotowy" so the host starts ticking, then places both snakes on the cells the host
    ''' uses.
    ''' </summary>
    Private Sub budujFormeGracza2()
        Panel2.Visible = False

        PlanszaGlowna = New Bitmap(SIZEPLANSZY.Width, SIZEPLANSZY.Height)
        Dim PlanszaGfx As Graphics = Graphics.FromImage(PlanszaGlowna)

        Dim LengthOfHeight As Integer = SIZEPLANSZY.Width / wielkoscGryY - 1
        Dim LengthOfWidth As Integer = SIZEPLANSZY.Height / wielkoscGryX - 1

        ReDim pola(wielkoscGryX, wielkoscGryY)
        ReDim zajetepola(wielkoscGryX, wielkoscGryY)


        For wsp1 = 0 To wielkoscGryY - 1
            For wsp2 = 0 To wielkoscGryX - 1
                pola(wsp2, wsp1) = New Rectangle((LengthOfHeight + 1) * wsp1, (LengthOfWidth + 1) * wsp2, LengthOfHeight, LengthOfWidth)
                zajetepola(wsp2, wsp1) = False
                If przeszkody(wsp2, wsp1) = True Then
                    PlanszaGfx.FillRectangle(New SolidBrush(Color.White), pola(wsp2, wsp1))
                Else
                    PlanszaGfx.FillRectangle(kolorPola, pola(wsp2, wsp1))

                End If
            Next
        Next

        Me.BackgroundImage = PlanszaGlowna
        PlanszaGfx.Dispose()

        Me.Refresh()


        wyslijwiadomosc("Gracz2Gotowy")

        curDirection = Direction.Pauza
        curDirectionGracz2 = DirectionGracz2.Pauza


        punkty = 0

        initSnake()
        initSnakeGracz2()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Start button on Panel1: hides the scenario chooser and locks it, so the index
        ' selectRectangles reads cannot change, then starts the round.
        Panel1.Visible = False
        ComboBox1.Enabled = False
        ' Disabling the combo box and focusing the form sends later key presses to the form's
        ' KeyDown.
        Me.Focus()

        initialize()
    End Sub

    ' Mono gives the focus back to the hidden Start button when a message box is answered with the
    ' mouse; the form takes it, so that the keys reach main_KeyDown.
    Private Sub Button1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.GotFocus
        If Panel1.Visible = False Then Me.Focus()
    End Sub
    ''' <summary>
    ''' Player two starts three cells in from the far corner, e.g. 17,17 on a 20 x 20 board and row
    ''' 37, column 57 on 40 x 60. Like player one, all its segments share that cell.
    ''' </summary>
    Private Sub initSnakeGracz2()

        Dim oStr As structSnakeGracz2
        snakeGracz2 = New Collection

        Dim viStartX As Integer = wielkoscGryX - 3
        Dim viStartY As Integer = wielkoscGryY - 3

        For i = 1 To INITIAL_SNAKE_RECT_COUNT
            oStr.rect = pola(viStartX, viStartY)
            oStr.x = viStartX
            oStr.y = viStartY
            oStr.KolorWeza = kolorwGracz2
            snakeGracz2.Add(oStr)

        Next

        zajetepola(viStartX, viStartY) = True


        snakeLengthGracz2 = INITIAL_SNAKE_RECT_COUNT

    End Sub
    ''' <summary>
    ''' Player one starts at row 3, column 3 with all three segments stacked on that cell. After two
    ''' moves the segments stand on three different cells.
    ''' </summary>
    Private Sub initSnake()

        Dim oStr As structSnake
        snake = New Collection

        Dim viStartX As Integer = 3
        Dim viStartY As Integer = 3

        For i = 1 To INITIAL_SNAKE_RECT_COUNT
            oStr.rect = pola(viStartX, viStartY)
            oStr.x = viStartX
            oStr.y = viStartY
            oStr.KolorWeza = kolorw

            snake.Add(oStr)

        Next

        zajetepola(viStartX, viStartY) = True


        snakeLength = INITIAL_SNAKE_RECT_COUNT
        snakeSpeed = 400
    End Sub


    ''' <summary>
    ''' Client reaction to a "ruch" message: it replays the move, lets the form repaint through
    ''' DoEvents, then sends "#juz" to the host.
    ''' </summary>
    Private Sub poruszWszystko(ByVal x1 As Integer, ByVal y1 As Integer)

        moveSnake2(x1, y1)

        Application.DoEvents()

        wyslijwiadomosc("#juz")

    End Sub
    ''' <summary>
    ''' On the host, each tick moves both snakes and then sends the resulting direction codes and
    ''' token flags, so the client replays the move just made; the flags are cleared so each token
    ''' is reported once. The client never keeps its timer running: moveSnake2 re-enables Timer1,
    ''' and the next tick here stops it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick


        If serwerczynie Then
            Application.DoEvents()
            moveSnake()
            Application.DoEvents()
            wyslijwiadomosc("ruch#" & UZYTEKIERUNKIGRAC1.ToString & "#" & UZYTEKIERUNKIGRAC2.ToString & "#" & tokenGracz1.ToString & "#" & tokenGracz2.ToString)
            tokenGracz1 = False
            tokenGracz2 = False
            Application.DoEvents()
        Else
            Timer1.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Replays a host move on the client. It uses the codes from a "ruch" message (0 down, 1 left,
    ''' 2 right, 3 up, 4 paused) instead of curDirection, and it grows a snake when that snake's
    ''' token flag is set instead of comparing with the token cell. curDirectionGracz2 is rewritten
    ''' from player two's code, so main_KeyDown can refuse a turn along the axis already being
    ''' travelled.
    ''' </summary>
    Private Sub moveSnake2(ByVal KIERUNEK1 As Integer, ByVal KIERUNEK2 As Integer)
        Dim bm As New Bitmap(SIZEPLANSZY.Width, SIZEPLANSZY.Height)


        Dim gfx As Graphics = Graphics.FromImage(bm)

        Dim oSnake As structSnake

        Dim viSnakeX As Integer
        Dim viSnakeY As Integer
        Dim rect As New Rectangle


        ' Removing the tail before the move lets a head step into the cell the tail just left.
        oSnake = snake.Item(snake.Count)
        gfx.FillRectangle(backBrush, oSnake.rect)
        snake.Remove(snake.Count)
        zajetepola(oSnake.x, oSnake.y) = False
        ' The cell stays taken while another segment stands on it, such as the head copy that a
        ' token adds or the start cell that all segments share.
        For Each segment As structSnake In snake
            If segment.x = oSnake.x And segment.y = oSnake.y Then zajetepola(segment.x, segment.y) = True
        Next

        ' Item 1 is the current head; a copy of it is moved and added back as the new head.
        oSnake = snake.Item(1)
        viSnakeX = oSnake.x
        viSnakeY = oSnake.y

        'gracz2
        Dim oSnakeGracz2 As structSnakeGracz2

        Dim viSnakeXGracz2 As Integer
        Dim viSnakeYGracz2 As Integer
        Dim rectGracz2 As New Rectangle

        oSnakeGracz2 = snakeGracz2.Item(snakeGracz2.Count)
        gfx.FillRectangle(backBrush, oSnakeGracz2.rect)
        snakeGracz2.Remove(snakeGracz2.Count)

        zajetepola(oSnakeGracz2.x, oSnakeGracz2.y) = False
        For Each segment As structSnakeGracz2 In snakeGracz2
            If segment.x = oSnakeGracz2.x And segment.y = oSnakeGracz2.y Then zajetepola(segment.x, segment.y) = True
        Next

        oSnakeGracz2 = snakeGracz2.Item(1)
        viSnakeXGracz2 = oSnakeGracz2.x
        viSnakeYGracz2 = oSnakeGracz2.y

        Dim dead As Boolean = False
        Dim deadGracz2 As Boolean = False
        PAUZA = False

        Select Case KIERUNEK1
            Case Is = 0
                viSnakeX += 1


                If viSnakeX > wielkoscGryX - 1 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    dead = True


                End If

            Case Is = 1
                viSnakeY -= 1

                If viSnakeY < 0 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    dead = True


                End If

            Case Is = 2
                viSnakeY += 1

                If viSnakeY > wielkoscGryY - 1 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    dead = True


                End If

            Case Is = 3
                viSnakeX -= 1
                If viSnakeX < 0 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    dead = True


                End If
            Case Is = 4
                PAUZA = True

        End Select

        PAUZAGracza2 = False

        Select Case KIERUNEK2
            Case Is = 0
                curDirectionGracz2 = DirectionGracz2.Downward
                viSnakeXGracz2 += 1


                If viSnakeXGracz2 > wielkoscGryX - 1 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    deadGracz2 = True


                End If

            Case Is = 1
                curDirectionGracz2 = DirectionGracz2.Leftward
                viSnakeYGracz2 -= 1

                If viSnakeYGracz2 < 0 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    deadGracz2 = True


                End If

            Case Is = 2
                curDirectionGracz2 = DirectionGracz2.Rightward
                viSnakeYGracz2 += 1

                If viSnakeYGracz2 > wielkoscGryY - 1 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    deadGracz2 = True


                End If

            Case Is = 3
                curDirectionGracz2 = DirectionGracz2.Upward
                viSnakeXGracz2 -= 1
                If viSnakeXGracz2 < 0 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    deadGracz2 = True


                End If
            Case Is = 4
                PAUZAGracza2 = True

        End Select

        ' GRACZ1
        If dead = False Then


            If zajetepola(viSnakeX, viSnakeY) = True And PAUZA = False Then

                Timer1.Enabled = False
                gracz2dead = True
            End If
            If przeszkody(viSnakeX, viSnakeY) = True Then

                Timer1.Enabled = False
                gracz2dead = True
            End If

            If PAUZA = False Then
                rect = pola(viSnakeX, viSnakeY)
                oSnake.x = viSnakeX
                oSnake.y = viSnakeY
                oSnake.rect = rect
                zajetepola(viSnakeX, viSnakeY) = True
            Else
                'dodaje tylko ze jest zajete na macierzy pokazujacej nie chce mu aktualizowac wspolrzednych to sie wysadza
                zajetepola(viSnakeX, viSnakeY) = True


            End If

            ' The new head goes in front of item 1.
            snake.Add(oSnake, , 1)
            ' Growth: a copy of the new head goes after the tail, so the next move removes that
            ' copy instead of the real tail. A snake of 3 segments thus stays at 4.
            If tokenGracz1 = True Then
                punkty += 1
                oSnake.rect = pola(oSnake.x, oSnake.y)
                gfx.FillRectangle(backBrush, oSnake.rect)
                snake.Add(oSnake, , , snake.Count)
                snakeLength = snake.Count

                ' Each token cuts 2 ms off the tick, never going below 1 ms.
                If Timer1.Interval > 2 Then
                    Timer1.Interval -= 2
                Else
                    Timer1.Interval = 1
                End If
                tokenGracz1 = False


            End If

        End If
        'GRACZ2
        If deadGracz2 = False Then


            If zajetepola(viSnakeXGracz2, viSnakeYGracz2) = True And PAUZAGracza2 = False Then

                Timer1.Enabled = False
                gracz1dead = True
            End If
            If przeszkody(viSnakeXGracz2, viSnakeYGracz2) = True Then


                Timer1.Enabled = False
                gracz1dead = True
            End If

            If PAUZAGracza2 = False Then
                rectGracz2 = pola(viSnakeXGracz2, viSnakeYGracz2)
                oSnakeGracz2.x = viSnakeXGracz2
                oSnakeGracz2.y = viSnakeYGracz2
                oSnakeGracz2.rect = rectGracz2
                zajetepola(viSnakeXGracz2, viSnakeYGracz2) = True
            Else
                'dodaje tylko ze jest zajete na macierzy pokazujacej nie chce mu aktualizowac wspolrzednych to sie wysadza
                zajetepola(viSnakeXGracz2, viSnakeYGracz2) = True


            End If

            snakeGracz2.Add(oSnakeGracz2, , 1)
            If tokenGracz2 = True Then
                punktyGracz2 += 1
                oSnakeGracz2.rect = pola(oSnakeGracz2.x, oSnakeGracz2.y)
                gfx.FillRectangle(backBrush, oSnakeGracz2.rect)
                snakeGracz2.Add(oSnakeGracz2, , , snakeGracz2.Count)
                snakeLengthGracz2 = snakeGracz2.Count

                If Timer1.Interval > 2 Then
                    Timer1.Interval -= 2
                Else
                    Timer1.Interval = 1
                End If
                tokenGracz2 = False


            End If

        End If
        ' malowanie tla
        For viy = 0 To wielkoscGryY - 1
            For vix = 0 To wielkoscGryX - 1


                ' Cells under a snake are left to the segment painting below. Free cells get
                ' obstacle white or the empty colour, and the token cell gets a fresh random
                ' colour each frame, which makes it flicker.
                If Not zajetepola(vix, viy) Then

                    If przeszkody(vix, viy) = True Then
                        gfx.FillRectangle(New SolidBrush(Color.White), pola(vix, viy))
                    Else
                        gfx.FillRectangle(kolorPola, pola(vix, viy))
                    End If

                End If
                If token = pola(vix, viy) Then
                    gfx.FillRectangle(New SolidBrush(migajacykolor()), pola(vix, viy))

                End If
            Next
        Next


        'malowanie weza


        For i = 1 To snake.Count
            gfx.FillRectangle(New SolidBrush(snake.Item(i).KolorWeza), snake.Item(i).rect)
        Next
        ' The head is drawn once more on top, so it covers any segment that shares its cell.
        gfx.FillRectangle(New SolidBrush(oSnake.KolorWeza), oSnake.rect)


        'malowanie weza gracz2
        For i = 1 To snakeGracz2.Count
            gfx.FillRectangle(New SolidBrush(snakeGracz2.Item(i).KolorWeza), snakeGracz2.Item(i).rect)

        Next
        gfx.FillRectangle(New SolidBrush(oSnakeGracz2.KolorWeza), oSnakeGracz2.rect)
        gfx.Dispose()

        ' tekst wyswietlania nad
        snakeSpeed = 100 + ((100 - Me.Timer1.Interval) / 100) * 100
        ' The title shows both scores. snakeSpeed above is derived from the tick: an 80 ms
        ' interval gives 100 + 20 = 120.
        Me.Text = "Gracz1 punkty: " & punkty.ToString & " | Gracz2 punkty: " & punktyGracz2.ToString


        ' The previous frame is released before the new bitmap replaces it.
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = bm
        Me.Refresh()

        Timer1.Enabled = True

        jestemWruch = False

    End Sub
    ''' <summary>
    ''' Host move for one tick. It takes each player's current direction and records its wire code
    ''' for Timer1_Tick, then moves both snakes, checks walls, snakes and obstacles, handles the
    ''' token and repaints. It ends the round with a verdict sent to the client. Player one is
    ''' resolved fully before player two, so if both heads enter the same cell, player one's new
    ''' head is already marked and only player two dies.
    ''' </summary>
    Private Sub moveSnake()

        ' The timer stays off while the move runs, and is turned back on only when nobody died.
        Timer1.Enabled = False
        Dim bm As New Bitmap(SIZEPLANSZY.Width, SIZEPLANSZY.Height)


        Dim gfx As Graphics = Graphics.FromImage(bm)

        Dim oSnake As structSnake

        Dim viSnakeX As Integer
        Dim viSnakeY As Integer
        Dim rect As New Rectangle


        oSnake = snake.Item(snake.Count)
        gfx.FillRectangle(backBrush, oSnake.rect)
        snake.Remove(snake.Count)
        zajetepola(oSnake.x, oSnake.y) = False
        ' The cell stays taken while another segment stands on it, such as the head copy that a
        ' token adds or the start cell that all segments share.
        For Each segment As structSnake In snake
            If segment.x = oSnake.x And segment.y = oSnake.y Then zajetepola(segment.x, segment.y) = True
        Next

        oSnake = snake.Item(1)
        viSnakeX = oSnake.x
        viSnakeY = oSnake.y

        'gracz2
        Dim oSnakeGracz2 As structSnakeGracz2

        Dim viSnakeXGracz2 As Integer
        Dim viSnakeYGracz2 As Integer
        Dim rectGracz2 As New Rectangle

        oSnakeGracz2 = snakeGracz2.Item(snakeGracz2.Count)
        gfx.FillRectangle(backBrush, oSnakeGracz2.rect)
        snakeGracz2.Remove(snakeGracz2.Count)

        zajetepola(oSnakeGracz2.x, oSnakeGracz2.y) = False
        For Each segment As structSnakeGracz2 In snakeGracz2
            If segment.x = oSnakeGracz2.x And segment.y = oSnakeGracz2.y Then zajetepola(segment.x, segment.y) = True
        Next

        oSnakeGracz2 = snakeGracz2.Item(1)
        viSnakeXGracz2 = oSnakeGracz2.x
        viSnakeYGracz2 = oSnakeGracz2.y


        Dim dead As Boolean = False
        Dim deadGracz2 As Boolean = False
        PAUZA = False

        ' Wall check: a head that leaves the grid, such as row 20 on a 20-row grid or column -1,
        ' kills that player. It also skips the cell checks below, which would otherwise index the
        ' arrays at -1.
        Select Case curDirection
            Case Direction.Downward
                viSnakeX += 1
                UZYTEKIERUNKIGRAC1 = 0


                If viSnakeX > wielkoscGryX - 1 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    dead = True


                End If

            Case Direction.Leftward
                viSnakeY -= 1
                UZYTEKIERUNKIGRAC1 = 1
                If viSnakeY < 0 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    dead = True


                End If

            Case Direction.Rightward
                viSnakeY += 1
                UZYTEKIERUNKIGRAC1 = 2
                If viSnakeY > wielkoscGryY - 1 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    dead = True


                End If

            Case Direction.Upward
                viSnakeX -= 1
                UZYTEKIERUNKIGRAC1 = 3

                If viSnakeX < 0 Then
                    Timer1.Enabled = False
                    gracz1dead = True
                    dead = True

                End If
            ' While paused, the head stays put on its own cell, which all segments share at start.
            ' Staying there is no collision, so the occupancy check below skips a paused head.
            Case Direction.Pauza
                UZYTEKIERUNKIGRAC1 = 4
                PAUZA = True

        End Select

        PAUZAGracza2 = False

        Select Case curDirectionGracz2
            Case DirectionGracz2.Downward
                viSnakeXGracz2 += 1
                UZYTEKIERUNKIGRAC2 = 0


                If viSnakeXGracz2 > wielkoscGryX - 1 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    deadGracz2 = True


                End If

            Case DirectionGracz2.Leftward
                viSnakeYGracz2 -= 1
                UZYTEKIERUNKIGRAC2 = 1
                If viSnakeYGracz2 < 0 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    deadGracz2 = True


                End If

            Case DirectionGracz2.Rightward
                viSnakeYGracz2 += 1
                UZYTEKIERUNKIGRAC2 = 2
                If viSnakeYGracz2 > wielkoscGryY - 1 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    deadGracz2 = True


                End If

            Case DirectionGracz2.Upward
                viSnakeXGracz2 -= 1
                UZYTEKIERUNKIGRAC2 = 3

                If viSnakeXGracz2 < 0 Then
                    Timer1.Enabled = False
                    gracz2dead = True
                    deadGracz2 = True


                End If
            Case DirectionGracz2.Pauza
                UZYTEKIERUNKIGRAC2 = 4
                PAUZAGracza2 = True

        End Select

        ' GRACZ1
        If dead = False Then


            ' Entering any taken cell, whether the player's own body or the other snake, kills the
            ' player. A paused head is exempt because it stays on its own cell; the obstacle check
            ' has no such exemption.
            If zajetepola(viSnakeX, viSnakeY) = True And PAUZA = False Then

                Timer1.Enabled = False
                gracz1dead = True
                dead = True
            End If
            If przeszkody(viSnakeX, viSnakeY) = True Then

                Timer1.Enabled = False
                gracz1dead = True
                dead = True
            End If

            If PAUZA = False Then
                rect = pola(viSnakeX, viSnakeY)
                oSnake.x = viSnakeX
                oSnake.y = viSnakeY
                oSnake.rect = rect
                zajetepola(viSnakeX, viSnakeY) = True
            Else
                'dodaje tylko ze jest zajete na macierzy pokazujacej nie chce mu aktualizowac wspolrzednych to sie wysadza
                zajetepola(viSnakeX, viSnakeY) = True


            End If

            snake.Add(oSnake, , 1)
            ' Eating compares the new head cell with the token's position. The point, the growth
            ' and the shorter tick follow, tokenGracz1 reports the eat in the next "ruch" message,
            ' and setToken at once picks and sends a new free cell.
            If pola(viSnakeX, viSnakeY).Location = token.Location Then
                punkty += 1
                oSnake.rect = pola(oSnake.x, oSnake.y)
                gfx.FillRectangle(backBrush, oSnake.rect)
                snake.Add(oSnake, , , snake.Count)
                snakeLength = snake.Count

                ' The tick shortens by 2 ms per token and never goes below 1 ms: 150 ms becomes
                ' 148 ms.
                If Timer1.Interval > 2 Then
                    Timer1.Interval -= 2
                Else
                    Timer1.Interval = 1
                End If
                tokenGracz1 = True
                setToken()

            End If

        End If
        'GRACZ2
        If deadGracz2 = False Then


            If zajetepola(viSnakeXGracz2, viSnakeYGracz2) = True And PAUZAGracza2 = False Then

                Timer1.Enabled = False
                gracz2dead = True
                deadGracz2 = True
            End If
            If przeszkody(viSnakeXGracz2, viSnakeYGracz2) = True Then


                Timer1.Enabled = False
                gracz2dead = True
                deadGracz2 = True
            End If

            If PAUZAGracza2 = False Then
                rectGracz2 = pola(viSnakeXGracz2, viSnakeYGracz2)
                oSnakeGracz2.x = viSnakeXGracz2
                oSnakeGracz2.y = viSnakeYGracz2
                oSnakeGracz2.rect = rectGracz2
                zajetepola(viSnakeXGracz2, viSnakeYGracz2) = True
            Else
                'dodaje tylko ze jest zajete na macierzy pokazujacej nie chce mu aktualizowac wspolrzednych to sie wysadza
                zajetepola(viSnakeXGracz2, viSnakeYGracz2) = True


            End If

            snakeGracz2.Add(oSnakeGracz2, , 1)
            ' Player two is checked after player one, so if player one ate this tick, the
            ' comparison is against the new token.
            If pola(viSnakeXGracz2, viSnakeYGracz2).Location = token.Location Then
                punktyGracz2 += 1
                oSnakeGracz2.rect = pola(oSnakeGracz2.x, oSnakeGracz2.y)
                gfx.FillRectangle(backBrush, oSnakeGracz2.rect)
                snakeGracz2.Add(oSnakeGracz2, , , snakeGracz2.Count)
                snakeLengthGracz2 = snakeGracz2.Count

                If Timer1.Interval > 2 Then
                    Timer1.Interval -= 2
                Else
                    Timer1.Interval = 1
                End If
                tokenGracz2 = True
                setToken()

            End If

        End If
        ' malowanie tla
        For viy = 0 To wielkoscGryY - 1
            For vix = 0 To wielkoscGryX - 1


                ' Only free cells are repainted from the grids; taken cells are covered by the
                ' segment painting below.
                If Not zajetepola(vix, viy) Then

                    If przeszkody(vix, viy) = True Then
                        gfx.FillRectangle(New SolidBrush(Color.White), pola(vix, viy))
                    Else
                        gfx.FillRectangle(kolorPola, pola(vix, viy))
                    End If

                End If
                If token = pola(vix, viy) Then
                    gfx.FillRectangle(New SolidBrush(migajacykolor()), pola(vix, viy))

                End If
            Next
        Next


        'malowanie weza


        For i = 1 To snake.Count
            gfx.FillRectangle(New SolidBrush(snake.Item(i).KolorWeza), snake.Item(i).rect)
        Next
        gfx.FillRectangle(New SolidBrush(oSnake.KolorWeza), oSnake.rect)


        'malowanie weza gracz2
        For i = 1 To snakeGracz2.Count
            gfx.FillRectangle(New SolidBrush(snakeGracz2.Item(i).KolorWeza), snakeGracz2.Item(i).rect)

        Next
        gfx.FillRectangle(New SolidBrush(oSnakeGracz2.KolorWeza), oSnakeGracz2.rect)
        gfx.Dispose()

        ' tekst wyswietlania nad
        snakeSpeed = 100 + ((100 - Me.Timer1.Interval) / 100) * 100
        Me.Text = "Gracz1 punkty: " & punkty.ToString & " | Gracz2 punkty: " & punktyGracz2.ToString

        ' If one player is dead, the other wins; if both die in the same tick, the higher score
        ' wins, and equal scores are a draw. The verdict is sent before the local message box, so
        ' the client gets it while the host's box is still open. In these branches the last frame
        ' stays on screen and the timer stays stopped.
        If gracz1dead And Not gracz2dead Then
            Timer1.Stop()

            wyslijwiadomosc("wygG2")
            If MessageBox.Show("Wygrał Gracz 2.", "Gra skończona!", MessageBoxButtons.OK, MessageBoxIcon.Information _
            , MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        ElseIf Not gracz1dead And gracz2dead Then
            Timer1.Stop()

            wyslijwiadomosc("wygG1")
            If MessageBox.Show("Wygrał Gracz 1.", "Gra skończona!", MessageBoxButtons.OK, MessageBoxIcon.Information _
            , MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

        ElseIf gracz1dead And gracz2dead Then

            Timer1.Stop()

            If punkty > punktyGracz2 Then
                wyslijwiadomosc("wygG1")
                If MessageBox.Show("Wygrał Gracz 1.", "Gra skończona!", MessageBoxButtons.OK, MessageBoxIcon.Information _
                , MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            ElseIf punkty < punktyGracz2 Then
                wyslijwiadomosc("wygG2")
                If MessageBox.Show("Wygrał Gracz 2.", "Gra skończona!", MessageBoxButtons.OK, MessageBoxIcon.Information _
                , MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            Else
                wyslijwiadomosc("wygR")
                If MessageBox.Show("Remis!", "Gra skończona!", MessageBoxButtons.OK, MessageBoxIcon.Information _
                , MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If

            End If
        Else
            ' The frame shown until now is released as the new one replaces it.
            Me.BackgroundImage.Dispose()
            Me.BackgroundImage = bm
            Me.Refresh()

            Timer1.Enabled = True

            jestemWruch = False
        End If
    End Sub
    ''' <summary>
    ''' Both machines read the keys stored for player one in menuForma, each for its own snake. A
    ''' key on the axis already being travelled is ignored, which blocks reversing into the body.
    ''' The host turns at once; the client only sends a request.
    ''' </summary>
    Private Sub main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If startgry Then

            If serwerczynie Then
                Select Case e.KeyCode
                    Case kc.ConvertFromString(menuForma.Gracz1down)

                        ' The host accepts one turn per tick. jestemWruch stays True until
                        ' moveSnake or "#juz" clears it, so two quick keys cannot turn the snake
                        ' back through its own neck within one tick.
                        If curDirection = Direction.Downward Or curDirection = Direction.Upward Then
                        Else
                            If jestemWruch = False Then
                                ' The turn is sent to the client before it is applied here; the
                                ' client only mirrors it in curDirection.
                                wyslijwiadomosc("1d")
                                curDirection = Direction.Downward
                                jestemWruch = True

                            End If
                        End If

                    Case kc.ConvertFromString(menuForma.Gracz1left)
                        If curDirection = Direction.Leftward Or curDirection = Direction.Rightward Then
                        Else
                            If jestemWruch = False Then
                                wyslijwiadomosc("1l")
                                curDirection = Direction.Leftward
                                jestemWruch = True

                            End If
                        End If

                    Case kc.ConvertFromString(menuForma.Gracz1right)

                        If curDirection = Direction.Rightward Or curDirection = Direction.Leftward Then
                        Else
                            If jestemWruch = False Then
                                wyslijwiadomosc("1r")
                                curDirection = Direction.Rightward
                                jestemWruch = True
                            End If

                        End If

                    Case kc.ConvertFromString(menuForma.Gracz1Up)
                        If curDirection = Direction.Upward Or curDirection = Direction.Downward Then
                        Else
                            If jestemWruch = False Then

                                wyslijwiadomosc("1u")
                                curDirection = Direction.Upward

                                jestemWruch = True
                            End If

                        End If

                End Select
            Else
                Select Case e.KeyCode
                    Case kc.ConvertFromString(menuForma.Gracz1down)

                        If curDirectionGracz2 = DirectionGracz2.Downward Or curDirectionGracz2 = DirectionGracz2.Upward Then
                        Else
                            ' The client only asks. The host sets curDirectionGracz2 when this
                            ' arrives and uses it on its next tick. Here curDirectionGracz2 is the
                            ' direction of player two's last move, from moveSnake2.
                            wyslijwiadomosc("2d")
                        End If

                    Case kc.ConvertFromString(menuForma.Gracz1left)
                        If curDirectionGracz2 = DirectionGracz2.Leftward Or curDirectionGracz2 = DirectionGracz2.Rightward Then
                        Else
                            wyslijwiadomosc("2l")
                        End If

                    Case kc.ConvertFromString(menuForma.Gracz1right)

                        If curDirectionGracz2 = DirectionGracz2.Rightward Or curDirectionGracz2 = DirectionGracz2.Leftward Then
                        Else
                            wyslijwiadomosc("2r")

                        End If

                    Case kc.ConvertFromString(menuForma.Gracz1Up)
                        If curDirectionGracz2 = DirectionGracz2.Upward Or curDirectionGracz2 = DirectionGracz2.Downward Then
                        Else

                            wyslijwiadomosc("2u")

                        End If

                End Select
            End If
        End If

    End Sub

#Region "LAN"

    ''' <summary>
    ''' Sends pSendData on a fresh TCP connection and returns what one Receive of at most 1024 bytes
    ''' brings back, such as the echo from ReceiveBackground. It returns Nothing for an empty or
    ''' unparsable address, a failed connect, or a receive error or timeout (500 ms). A peer that
    ''' closes without answering gives an empty array rather than Nothing.
    ''' </summary>
    Private Function ConnectSendReceive(ByVal pSendData As Byte(), _
               ByVal pIp As String, _
               ByVal pPort As Integer) As Byte()


        If String.IsNullOrEmpty(pIp) Then
            Return Nothing
        End If

        Dim tIpAsString As String = pIp
        Dim tIpAddress As IPAddress = Nothing


        If System.Net.IPAddress.TryParse(tIpAsString, tIpAddress) = False Then
            'Invalid IP
            Return Nothing
        End If


        Dim address As IPAddress = IPAddress.Parse(pIp)
        Dim endpoint As New IPEndPoint(address, pPort)


        Dim tTimeoutAsInt As Integer = 500
        Dim ReceiveBufferSizeAsInt As Integer = 1024

        Dim tReceivedBytes As Byte() = Nothing

        Using tSocket As New System.Net.Sockets.Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

            Try
                tSocket.Connect(endpoint)
            Catch ex As Exception
                'A timeout. Socket error is 10060,
                'Or, the IP address does not exist (?) Socket error is - 11001
                Return Nothing
            End Try

            'connection must be established
            If tSocket.Connected = False Then
                Return Nothing
            End If

            tSocket.SendTimeout = tTimeoutAsInt
            tSocket.Send(pSendData)

            tSocket.ReceiveTimeout = tTimeoutAsInt

            Dim tReceivedTempBytes As Byte() = New Byte(ReceiveBufferSizeAsInt - 1) {}

            Dim tIntReceivedBytes As Integer = 0
            Try
                tIntReceivedBytes = tSocket.Receive(tReceivedTempBytes, 0, ReceiveBufferSizeAsInt, System.Net.Sockets.SocketFlags.None)
            Catch ex As Exception
                Return Nothing
            End Try

            tReceivedBytes = New Byte(tIntReceivedBytes - 1) {}
            Array.Copy(tReceivedTempBytes, tReceivedBytes, tIntReceivedBytes)

        End Using

        Return tReceivedBytes

    End Function

#End Region

    ''' <summary>
    ''' Draws random rows from 0 to wielkoscGryX - 1 and columns from 0 to wielkoscGryY - 1 until it
    ''' hits a cell with no snake and no obstacle, so it must run after both are in place. The
    ''' chosen cell is stored and sent to the client as token#row#column.
    ''' </summary>
    Private Sub setToken()

        Randomize()
        Dim wsp1, wsp2 As Integer

        Do
            wsp1 = rand.Next(0, wielkoscGryX)
            wsp2 = rand.Next(0, wielkoscGryY)

            If zajetepola(wsp1, wsp2) = False And przeszkody(wsp1, wsp2) = False Then ' szukam pola na ktorym nikogo ani nic nie ma
                Exit Do
            End If

        Loop

        token = pola(wsp1, wsp2)
        wyslijwiadomosc("token#" & wsp1.ToString & "#" & wsp2.ToString)

    End Sub
    ''' <summary>
    ''' Called for the token cell on every frame; rand.Next(0, 9) gives 0 to 8 and picks one of the
    ''' listed colours, so the token changes colour each tick.
    ''' </summary>
    Private Function migajacykolor() As Color



        Dim rand1 As Integer = rand.Next(0, 9)

        If rand1 = 0 Then
            Return Color.Yellow
        ElseIf rand1 = 1 Then
            Return Color.Red
        ElseIf rand1 = 2 Then
            Return Color.Orange
        ElseIf rand1 = 3 Then
            Return Color.Gold
        ElseIf rand1 = 4 Then
            Return Color.SpringGreen
        ElseIf rand1 = 5 Then
            Return Color.Aqua
        ElseIf rand1 = 6 Then
            Return Color.Violet
        ElseIf rand1 = 7 Then
            Return Color.Magenta
        ElseIf rand1 = 8 Then
            Return Color.HotPink
        Else
            Return Color.Crimson

        End If


    End Function
    ''' <summary>
    ''' Stops the listener as the form closes, then calls Ser on tcpip on the host or dol on the
    ''' client, and shows tcpip again.
    ''' </summary>
    Private Sub GraSieciowa_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        gStopListening = True

        StopListening()
        If serwerczynie Then
            tcpip.Ser()
        Else
            tcpip.dol()
        End If
        tcpip.Show()
    End Sub


    ''' <summary>
    ''' Previews the chosen obstacle layout on DoubleBufferPanel1. Index 0 shows plain black; any
    ''' other index loads the scenario by name into a freshly allocated przeszkody and draws it into
    ''' a 240 x 240 bitmap with obstacles in white. selectRectangles allocates przeszkody again, so
    ''' this grid serves only the preview.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged


        If ComboBox1.SelectedIndex = 0 Then
            DoubleBufferPanel1.BackgroundImage = Nothing
            DoubleBufferPanel1.BackColor = Color.Black
        Else
            DoubleBufferPanel1.BackColor = Color.Red


            ReDim przeszkody(wielkoscGryX, wielkoscGryY)

            klasaScenariuszy.scenariszeZwyboru(przeszkody, ComboBox1.SelectedItem.ToString)


            ' Square cell size from the panel height and the column count: a 240-pixel panel and
            ' 20 columns give 12 pixels, so 20 cells fill 240 pixels.
            Dim sizebox As Integer = CInt(DoubleBufferPanel1.Height / wielkoscGryY)

            Dim bitmapprzeszkod As New Bitmap(240, 240)
            Dim gfx As Graphics = Graphics.FromImage(bitmapprzeszkod)
            For wsp1 = 0 To wielkoscGryY - 1
                For wsp2 = 0 To wielkoscGryX - 1
                    If przeszkody(wsp2, wsp1) = True Then
                        gfx.FillRectangle(New SolidBrush(Color.White), New Rectangle(sizebox * wsp1, sizebox * wsp2, sizebox, sizebox))
                    Else
                        gfx.FillRectangle(New SolidBrush(Color.Black), New Rectangle(sizebox * wsp1, sizebox * wsp2, sizebox, sizebox))


                    End If

                Next
            Next

            DoubleBufferPanel1.BackgroundImage = bitmapprzeszkod

            gfx.Dispose()
            Me.Refresh()


        End If

    End Sub
End Class
