Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Snake_TorroRen.cba.pl.My

''' <summary>
''' The other computer of a network test, in this process: it listens on 127.0.0.2 and sends to
''' 127.0.0.1, both on the game's port, and keeps every message it gets.
''' </summary>
Public Class DrugaStrona
    Implements IDisposable
    Public ReadOnly Port As Integer
    ''' <summary>
    ''' The listener thread adds to this list while the tests read it, so every access, including
    ''' the ones in the tests, locks the list itself.
    ''' </summary>
    Public ReadOnly Wiadomosci As New List(Of String)
    Private ReadOnly nasluch As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

    Public Sub New(ByVal port As Integer)
        Me.Port = port
        nasluch.Bind(New IPEndPoint(IPAddress.Parse("127.0.0.2"), port))
        nasluch.Listen(1000)
        ' Each accepted connection becomes exactly one entry: the text of a single Receive of at
        ' most 1024 bytes. A peer that closes without sending gives n = 0 and an empty string.
        Dim watek As New Threading.Thread(Sub()
                                              Try
                                                  While True
                                                      Using polaczenie As Socket = nasluch.Accept()
                                                          Dim bufor(1023) As Byte
                                                          Dim n As Integer = polaczenie.Receive(bufor)
                                                          SyncLock Wiadomosci
                                                              Wiadomosci.Add(Encoding.Default.GetString(bufor, 0, n))
                                                          End SyncLock
                                                      End Using
                                                  End While
                                              Catch ex As Exception
                                              End Try
                                          End Sub)
        ' A background thread does not keep the test process alive after the tests finish.
        watek.IsBackground = True
        watek.Start()
    End Sub

    ''' <summary>The socket the lobby would hand the game: bound to the port, not listening.</summary>
    Public Function GniazdoGry() As Socket
        Dim gniazdo As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        gniazdo.Bind(New IPEndPoint(IPAddress.Parse("127.0.0.1"), Port))
        Return gniazdo
    End Function

    Public Shared Sub Wyslij(ByVal port As Integer, ByVal msg As String)
        Using gniazdo As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            gniazdo.Connect(New IPEndPoint(IPAddress.Parse("127.0.0.1"), port))
            gniazdo.Send(Encoding.Default.GetBytes(msg))
        End Using
    End Sub

    Public Sub Wyslij(ByVal msg As String)
        Wyslij(Port, msg)
    End Sub

    ''' <summary>
    ''' The predicate is rechecked through Czekaj, and each check scans all stored messages under
    ''' the same lock the listener thread takes.
    ''' </summary>
    Public Function Dostala(ByVal warunek As Func(Of String, Boolean)) As Boolean
        Return Czekaj(Function()
                          SyncLock Wiadomosci
                              Return Wiadomosci.Any(warunek)
                          End SyncLock
                      End Function)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the listener unblocks the pending Accept, which stops the receiving thread.
        nasluch.Close()
    End Sub
End Class

Public Class SiecTesty
    ''' <summary>
    ''' An IPv6 address, which the lobby's and the game's IPv4 sockets cannot reach: what they send
    ''' to the other side goes nowhere.
    ''' </summary>
    Private Const Nikt As String = "::1"

    ''' <summary>
    ''' Sets the game form's fields directly, the way the lobby would before showing it. This lets a
    ''' test start mid-game without going through the lobby.
    ''' </summary>
    Private Function OtworzGre(ByVal strona As DrugaStrona, ByVal serwer As Boolean) As GraSieciowa
        Dim okno As GraSieciowa = MyProject.Forms.GraSieciowa
        okno.gListeningSocket = strona.GniazdoGry()
        ustawRozmiar(0, okno.wielkoscGryX, okno.wielkoscGryY, okno.SIZEPLANSZY)
        okno.gport = strona.Port
        ' The game's messages go to the address DrugaStrona listens on.
        okno.adresIpKlienta = "127.0.0.2"
        okno.serwerczynie = serwer
        okno.kolorw = Color.Gold
        okno.kolorwGracz2 = Color.Aqua
        okno.ksywkaPrzeciwnika = "Ola"
        ' The lobby that the game's closing opens again listens on another port.
        MyProject.Forms.tcpip.TextBox2.Text = Nikt
        ' For example, port 47321 gives a lobby port of 47322, which stays clear of both sockets
        ' already bound to 47321.
        MyProject.Forms.tcpip.TextBox3.Text = strona.Port + 1
        okno.Show()
        Return okno
    End Function

    <Fact>
    Public Sub LobbySpotykaGraczyIOtwieraGre()
        NaWatkuUI(Sub()
                      ' Each test uses its own port, ten apart (47311, 47321, 47331), so a lobby
                      ' reopened on port + 1 never reaches the next test's port.
                      Const port As Integer = 47311
                      Dim menu As menuForma = MyProject.Forms.menuForma
                      menu.Show()
                      menu.Button3.PerformClick()
                      Dim lobby As tcpip = MyProject.Forms.tcpip
                      Assert.False(menu.Visible)
                      lobby.TextBox1.Text = "Ala"
                      lobby.TextBox2.Text = Nikt
                      lobby.TextBox3.Text = port
                      ' Hosting keeps Button3 disabled until a nickname message arrives.
                      lobby.Button1.PerformClick()
                      Assert.False(lobby.Button3.Enabled)
                      DrugaStrona.Wyslij(port, "#ksywa#Ola")
                      Assert.True(Czekaj(Function() lobby.Button3.Enabled))
                      Assert.Contains("Ola", lobby.Label7.Text)
                      ' Colors travel as ARGB integers and are compared with ToArgb, because Color
                      ' equality also compares names, so Color.Aqua would not equal an unnamed
                      ' color with the same value.
                      DrugaStrona.Wyslij(port, "#kolor2#" & Color.Aqua.ToArgb())
                      Assert.True(Czekaj(Function() lobby.Label12.BackColor.ToArgb() = Color.Aqua.ToArgb()))
                      lobby.Close()
                      Assert.True(menu.Visible)
                      ' After Close nothing listens on the port any more, so the connection is
                      ' refused.
                      Assert.Throws(Of SocketException)(Sub() DrugaStrona.Wyslij(port, "#ksywa#Ola"))

                      menu.Button3.PerformClick()
                      lobby = MyProject.Forms.tcpip
                      lobby.TextBox2.Text = Nikt
                      lobby.TextBox3.Text = port
                      ' Button2 joins instead of hosting. The asserts after the "#start#" message
                      ' fix what size 4 produces: a 40 by 60 board in a 1200 by 800 client area.
                      lobby.Button2.PerformClick()
                      DrugaStrona.Wyslij(port, "#start#4#" & Color.Gold.ToArgb() & "#" & Color.Aqua.ToArgb())
                      Assert.True(Czekaj(Function() MyProject.Forms.GraSieciowa.Visible))
                      Dim gra As GraSieciowa = MyProject.Forms.GraSieciowa
                      Assert.False(lobby.Visible)
                      Assert.False(gra.serwerczynie)
                      Assert.Equal({40, 60}, {gra.wielkoscGryX, gra.wielkoscGryY})
                      Assert.Equal(New Size(1200, 800), gra.ClientSize)
                      Assert.Equal({Color.Gold.ToArgb(), Color.Aqua.ToArgb()}, {gra.kolorw.ToArgb(), gra.kolorwGracz2.ToArgb()})
                      ' The address and port typed into the lobby carry over into the game.
                      Assert.Equal({Nikt, port.ToString()}, {gra.adresIpKlienta, gra.gport.ToString()})
                      Assert.True(gra.Panel2.Visible)

                      ' After the game the lobby listens again, ready for another round.
                      gra.Close()
                      Assert.True(lobby.Visible)
                      ' The reopened lobby is reached on the same port as before the game.
                      DrugaStrona.Wyslij(port, "#ksywa#Ola")
                      Assert.True(Czekaj(Function() lobby.Label7.Text.Contains("Ola")))
                  End Sub)
    End Sub

    <Fact>
    Public Sub GospodarzWysylaPlanszeTokenIRuchy()
        NaWatkuUI(Sub()
                      Using strona As New DrugaStrona(47321)
                          ' The returned list is what the asserts near the end compare with the
                          ' end-of-round texts.
                          Dim wiadomosci As List(Of String) = Odpowiadaj("OK")
                          Dim gra As GraSieciowa = OtworzGre(strona, True)
                          gra.ComboBox1.SelectedItem = "Belka"
                          gra.Button1.PerformClick()
                          Assert.True(strona.Dostala(Function(w) w = "startgry"))
                          Dim plansza As List(Of String)
                          SyncLock strona.Wiadomosci
                              plansza = strona.Wiadomosci.Where(Function(w) w.StartsWith("przeszkody#")).ToList()
                              ' The "SerwerGotowy" message comes right after the last obstacle
                              ' message, so the whole board is sent before the ready signal.
                              Assert.Equal(strona.Wiadomosci.IndexOf(plansza.Last()) + 1, strona.Wiadomosci.IndexOf("SerwerGotowy"))
                          End SyncLock
                          Assert.Equal(400, plansza.Count)
                          ' Range(5, 10) yields rows 5 to 14 in column 10. Sorting by length, then
                          ' by text, puts "#5#True" to "#9#True" before the longer "#10#True" to
                          ' "#14#True", which matches the Range order.
                          Assert.Equal(Enumerable.Range(5, 10).Select(Function(k) "przeszkody#10#" & k & "#True"), plansza.Where(Function(w) w.EndsWith("True")).OrderBy(Function(w) w.Length).ThenBy(Function(w) w))
                          Assert.True(strona.Dostala(Function(w) w.StartsWith("token#")))

                          strona.Wyslij("Gracz2Gotowy")
                          Assert.True(strona.Dostala(Function(w) w.StartsWith("ruch#4#4#")))
                          strona.Wyslij("2l")
                          Assert.True(strona.Dostala(Function(w) w.StartsWith("ruch#4#1#")))
                          ' Player 1 eats the token above it on a 2 ms tick, which then stays at 1 ms.
                          Ustaw(gra, "token", CType(Pole(gra, "pola"), Rectangle(,))(2, 3))
                          ' Starting from 2 ms means the later check for 1 ms shows that eating
                          ' the token changed the interval.
                          gra.Timer1.Interval = 2
                          Klawisz(gra, Keys.Up)
                          ' The host reports its own turn to the peer as "1u".
                          Assert.True(strona.Dostala(Function(w) w = "1u"))
                          Assert.True(strona.Dostala(Function(w) w.StartsWith("ruch#3#1#True#")))
                          ' Player 1 goes up into the wall from row 3.
                          Assert.True(Czekaj(Function() wiadomosci.Count > 0))
                          ' A wall hit by player 1 ends the round with this text. It also marks
                          ' "snake" as Zajete and sends "wygG2" to the peer.
                          Assert.Equal({"Wygrał Gracz 2."}, wiadomosci)
                          Assert.Equal(1, gra.Timer1.Interval)
                          Assert.True(Zajete(gra, "snake"))
                          Assert.True(strona.Dostala(Function(w) w = "wygG2"))
                          gra.Close()
                          ' Closing the game sends "@!!!!#". The joiner test feeds the same text
                          ' in as the opponent leaving.
                          Assert.True(strona.Dostala(Function(w) w = "@!!!!#"))
                      End Using
                  End Sub)
    End Sub

    <Fact>
    Public Sub DolaczajacyBudujePlanszeRuszaSieIDostajeWynik()
        NaWatkuUI(Sub()
                      Using strona As New DrugaStrona(47331)
                          Dim wiadomosci As List(Of String) = Odpowiadaj("OK")
                          Dim gra As GraSieciowa = OtworzGre(strona, False)
                          ' The panel stays shown until "SerwerGotowy" arrives.
                          Assert.True(gra.Panel2.Visible)
                          strona.Wyslij("przeszkody#10#5#True")
                          ' Malformed or out of the board: dropped.
                          strona.Wyslij("przeszkody#999#0#True")
                          strona.Wyslij("token#a#1")
                          strona.Wyslij("SerwerGotowy")
                          Assert.True(strona.Dostala(Function(w) w = "Gracz2Gotowy"))
                          Assert.False(gra.Panel2.Visible)
                          Dim przeszkody As Boolean(,) = Pole(gra, "przeszkody")
                          ' Exactly one cell is set, so the 999 message and the non-numeric token
                          ' were ignored.
                          Assert.Equal(1, przeszkody.Cast(Of Boolean)().Count(Function(p) p))
                          Assert.True(przeszkody(10, 5))

                          strona.Wyslij("startgry")
                          ' The incomplete "ruch#1" is sent first. The full move that follows
                          ' still has to be handled, and the joiner answers it with "#juz".
                          strona.Wyslij("ruch#1")
                          strona.Wyslij("ruch#2#1#False#False")
                          Assert.True(strona.Dostala(Function(w) w = "#juz"))
                          Assert.Equal(New Point(3, 4), Glowa(gra, "snake"))
                          Assert.Equal(New Point(17, 16), Glowa(gra, "snakeGracz2"))
                          ' Player 2 goes left, so Right, which would turn it back into itself, is not sent.
                          Klawisz(gra, Keys.Right)
                          Klawisz(gra, Keys.Up)
                          Assert.True(strona.Dostala(Function(w) w = "2u"))
                          SyncLock strona.Wiadomosci
                              Assert.DoesNotContain("2r", strona.Wiadomosci)
                          End SyncLock

                          strona.Wyslij("wygG1")
                          Assert.True(Czekaj(Function() wiadomosci.Count = 1))
                          strona.Wyslij("@!!!!#")
                          Assert.True(Czekaj(Function() wiadomosci.Count = 2))
                          ' The leave message uses "Ola", the nickname that OtworzGre set.
                          Assert.Equal({"Wygrał Gracz 1.", "Gracz Ola opuścił grę."}, wiadomosci)
                      End Using
                  End Sub)
    End Sub
End Class
