Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' The lobby where two players meet before a network game. It works as GraSieciowa does: each side
''' listens on the port on all addresses and sends each '#'-tagged message on a new connection to
''' the other's address. The host (Serwer) starts the game; the other side (Dołącz) follows.
''' </summary>
Public Class tcpip
    Private gListeningSocket As Socket = Nothing
    Private gStopListening As Boolean = False
    Private gport As Integer
    Private serwerczynie As Boolean
    Private ksywkaPrzeciwnika As String = ""

    Private Sub tcpip_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Ser()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        dol()
    End Sub

    ''' <summary>
    ''' This side hosts: it listens for the other player.
    ''' </summary>
    Public Sub Ser()
        serwerczynie = True
        startserver()
        Label7.Text = "Czekam na gracza na porcie " & gport & "."
    End Sub

    ''' <summary>
    ''' This side joins: it listens, and sends its nick to the host.
    ''' </summary>
    Public Sub dol()
        serwerczynie = False
        startserver()
        Label7.Text = "Czekam na odpowiedź gracza 1."
        wyslijwiadomosc("#ksywa#" & TextBox1.Text)
    End Sub

    Public Sub Lab11()
        wyslijwiadomosc("#kolor1#" & Label11.BackColor.ToArgb())
    End Sub

    Public Sub Lab12()
        wyslijwiadomosc("#kolor2#" & Label12.BackColor.ToArgb())
    End Sub

    Private Sub Kolor_Click(sender As Object, e As EventArgs) Handles Label11.Click, Label12.Click
        wyborKoloru.MyData = sender
        wyborKoloru.Show()
    End Sub

    ''' <summary>
    ''' The host's Start: the other side gets the size and both colours, and both open the game.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        wyslijwiadomosc("#start#" & ComboBox1.SelectedIndex & "#" & Label11.BackColor.ToArgb() & "#" & Label12.BackColor.ToArgb())
        otworzGre()
    End Sub

    ''' <summary>
    ''' Hands the game a new socket on the port once the lobby has stopped listening, so that no game
    ''' message is read here.
    ''' </summary>
    Private Sub otworzGre()
        StopListening()
        ustawRozmiar(ComboBox1.SelectedIndex, GraSieciowa.wielkoscGryX, GraSieciowa.wielkoscGryY, GraSieciowa.SIZEPLANSZY)
        GraSieciowa.ClientSize = GraSieciowa.SIZEPLANSZY
        GraSieciowa.gListeningSocket = noweGniazdo()
        GraSieciowa.gport = gport
        GraSieciowa.adresIpKlienta = TextBox2.Text
        GraSieciowa.serwerczynie = serwerczynie
        GraSieciowa.kolorw = Label11.BackColor
        GraSieciowa.kolorwGracz2 = Label12.BackColor
        GraSieciowa.ksywkaPrzeciwnika = ksywkaPrzeciwnika
        GraSieciowa.Show()
        Hide()
    End Sub

    Private Sub odbierz(ByVal wiadomosc As String)
        Dim ArrTeren() As String = wiadomosc.Split("#"c)
        Dim rozmiar, kolor1, kolor2 As Integer
        If ArrTeren.Length < 3 Then Exit Sub
        Select Case ArrTeren(1)
            Case "ksywa"
                ksywkaPrzeciwnika = ArrTeren(2)
                If serwerczynie Then
                    Label7.Text = "Dołączył gracz " & ksywkaPrzeciwnika & "."
                    Button3.Enabled = True
                    wyslijwiadomosc("#ksywa#" & TextBox1.Text)
                Else
                    Label7.Text = "Gracz " & ksywkaPrzeciwnika & " wybiera planszę."
                End If
            Case "kolor1"
                If Integer.TryParse(ArrTeren(2), kolor1) Then Label11.BackColor = Color.FromArgb(kolor1)
            Case "kolor2"
                If Integer.TryParse(ArrTeren(2), kolor2) Then Label12.BackColor = Color.FromArgb(kolor2)
            Case "start"
                If Not serwerczynie AndAlso ArrTeren.Length > 4 AndAlso Integer.TryParse(ArrTeren(2), rozmiar) _
                    AndAlso rozmiar >= 0 AndAlso rozmiar < ComboBox1.Items.Count _
                    AndAlso Integer.TryParse(ArrTeren(3), kolor1) AndAlso Integer.TryParse(ArrTeren(4), kolor2) Then
                    ComboBox1.SelectedIndex = rozmiar
                    Label11.BackColor = Color.FromArgb(kolor1)
                    Label12.BackColor = Color.FromArgb(kolor2)
                    otworzGre()
                End If
        End Select
    End Sub

    Private Function noweGniazdo() As Socket
        gport = TextBox3.Text
        Dim gniazdo As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        gniazdo.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        gniazdo.Bind(New IPEndPoint(IPAddress.Any, gport))
        Return gniazdo
    End Function

    Private Sub startserver()
        StopListening()
        gListeningSocket = noweGniazdo()
        gListeningSocket.Listen(1000)
        gStopListening = False
        Dim gListeningThread As New Thread(AddressOf ListenBackground)
        gListeningThread.IsBackground = True
        gListeningThread.Start(gListeningSocket)
    End Sub

    ''' <summary>
    ''' One message a connection, handled on the GUI thread. The loop ends when listening stops or
    ''' its socket is closed.
    ''' </summary>
    Private Sub ListenBackground(ByVal gniazdo As Object)
        Try
            While gStopListening = False
                Using polaczenie As Socket = gniazdo.Accept()
                    polaczenie.ReceiveTimeout = 500
                    Dim tBuffer(1023) As Byte
                    Dim tIntReceivedBytes As Integer = polaczenie.Receive(tBuffer)
                    If tIntReceivedBytes > 0 Then
                        Me.Invoke(New Action(Of String)(AddressOf odbierz), Encoding.Default.GetString(tBuffer, 0, tIntReceivedBytes))
                    End If
                End Using
            End While
        Catch ex As Exception
        End Try
    End Sub

    Private Sub StopListening()
        If gListeningSocket Is Nothing Then Exit Sub
        gStopListening = True
        Try
            'Send a client request, just to pop the listener from the Accept() statement
            Using tSocket As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                tSocket.Connect(New IPEndPoint(IPAddress.Parse("127.0.0.1"), gport))
            End Using
        Catch ex As Exception
        End Try
        gListeningSocket.Close()
        gListeningSocket = Nothing
    End Sub

    ''' <summary>
    ''' Sends one message on a new connection to the other side; a failed connect drops it.
    ''' </summary>
    Private Sub wyslijwiadomosc(ByVal msg As String)
        Try
            Using tSocket As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                tSocket.Connect(New IPEndPoint(IPAddress.Parse(TextBox2.Text), TextBox3.Text))
                tSocket.Send(Encoding.Default.GetBytes(msg))
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tcpip_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        StopListening()
        menuForma.Show()
    End Sub
End Class
