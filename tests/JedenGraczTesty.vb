Imports Snake_TorroRen.cba.pl.My

''' <summary>
''' Single-player tests on Form1: steering, pause, the three ways a round ends, and the way in
''' through Form2.
''' </summary>
Public Class JedenGraczTesty
    ''' <summary>
    ''' Form1 on XS through Form2, started with the picker's item; the timer is stopped, so that the
    ''' test moves the snake one tick at a time.
    ''' </summary>
    Private Function Graj(ByVal plansza As String) As Form1
        MyProject.Forms.Form2.Show()
        ' Form2 keeps its preselected XS, so the board is 20 x 20 and the snake starts at row 3,
        ' column 3.
        MyProject.Forms.Form2.Button1.PerformClick()
        Dim gra As Form1 = MyProject.Forms.Form1
        gra.ComboBox1.SelectedItem = plansza
        gra.Button1.PerformClick()
        gra.Timer1.Stop()
        Return gra
    End Function

    <Fact>
    Public Sub WazNieZawracaASpacjaPauzuje()
        NaWatkuUI(Sub()
                      ' No leaves a lost round over, which the last Space check needs.
                      Dim wiadomosci As List(Of String) = Odpowiadaj("No")
                      Dim gra As Form1 = Graj("Czysta plansza")
                      Klawisz(gra, Keys.Right)
                      Ruch(gra, 1)
                      ' Left right after Right is a reversal and is ignored, so the head goes from
                      ' (3,3) to (3,4) and on to (3,5).
                      Klawisz(gra, Keys.Left)
                      Ruch(gra, 1)
                      Assert.Equal(New Point(3, 5), Glowa(gra))
                      ' No box has opened, so neither tick ended the round.
                      Assert.Empty(wiadomosci)
                      ' Space toggles the timer: the first press stops it, the second starts it
                      ' again.
                      Klawisz(gra, Keys.Space)
                      Assert.False(gra.Timer1.Enabled)
                      Klawisz(gra, Keys.Space)
                      Assert.True(gra.Timer1.Enabled)
                      ' A round lost and answered No stays over: Space does not resume it.
                      Klawisz(gra, Keys.Up)
                      ' Up from row 3 passes rows 2, 1 and 0, and the fourth tick leaves the
                      ' board.
                      Ruch(gra, 4)
                      Klawisz(gra, Keys.Space)
                      Assert.False(gra.Timer1.Enabled)
                      Assert.Equal({"Uderzyłeś w krawędź planszy, czy chcesz zacząć grę od nowa?"}, wiadomosci)
                  End Sub)
    End Sub

    <Fact>
    Public Sub SciankaOgonIPrzeszkodaKoncaRunde()
        NaWatkuUI(Sub()
                      Dim wiadomosci As List(Of String) = Odpowiadaj("Yes")
                      Dim gra As Form1 = Graj("Czysta plansza")
                      Klawisz(gra, Keys.Up)
                      Ruch(gra, 4)
                      Assert.Equal({"Uderzyłeś w krawędź planszy, czy chcesz zacząć grę od nowa?"}, wiadomosci)
                      ' Yes starts again: the snake is back on its start cell and the timer runs.
                      Assert.Equal(New Point(3, 3), Glowa(gra))
                      Assert.True(gra.Timer1.Enabled)
                      gra.Timer1.Stop()

                      Dim pola As Rectangle(,) = Pole(gra, "pola")
                      Klawisz(gra, Keys.Right)
                      ' Tokens at columns 4, 5 and 6 grow the snake from three segments to six
                      ' while the head runs on to (3,9).
                      For kolumna As Integer = 4 To 9
                          If kolumna <= 6 Then Ustaw(gra, "token", pola(3, kolumna))
                          Ruch(gra, 1)
                      Next
                      ' Down, Left and Up bring the head to (3,8), which the six-segment body
                      ' still covers, so it eats its own tail.
                      Klawisz(gra, Keys.Down)
                      Ruch(gra, 1)
                      Klawisz(gra, Keys.Left)
                      Ruch(gra, 1)
                      Klawisz(gra, Keys.Up)
                      Ruch(gra, 1)
                      Assert.Equal("Zjadłeś własny ogon, czy chcesz zacząć grę od nowa?", wiadomosci.Last())
                      gra.Close()

                      ' The snake eats at columns 4 and 5, then turns back into the cell of the first token.
                      gra = Graj("Czysta plansza")
                      pola = Pole(gra, "pola")
                      Klawisz(gra, Keys.Right)
                      ' With five segments after two tokens, (3,4) is still body when the head
                      ' comes back up from (4,4).
                      For Each kolumna In {4, 5}
                          Ustaw(gra, "token", pola(3, kolumna))
                          Ruch(gra, 1)
                      Next
                      Ustaw(gra, "token", pola(0, 0))
                      For Each kierunek In {Keys.Down, Keys.Left, Keys.Up}
                          Klawisz(gra, kierunek)
                          Ruch(gra, 1)
                      Next
                      ' Three boxes so far: the wall, then each of the two tails.
                      Assert.Equal(3, wiadomosci.Count)
                      Assert.Equal("Zjadłeś własny ogon, czy chcesz zacząć grę od nowa?", wiadomosci.Last())
                      gra.Close()

                      ' Belka, the XS level: row 10, columns 5 to 14.
                      gra = Graj("Belka")
                      ' Two ticks right put the head at (3,5); seven down reach row 10, column 5,
                      ' the start of Belka's obstacle.
                      Klawisz(gra, Keys.Right)
                      Ruch(gra, 2)
                      Klawisz(gra, Keys.Down)
                      Ruch(gra, 7)
                      Assert.Equal("Uderzyłeś w przeszkodę, czy chcesz zacząć grę od nowa?", wiadomosci.Last())
                      ' One box for each lost round.
                      Assert.Equal(4, wiadomosci.Count)
                  End Sub)
    End Sub
    <Fact>
    Public Sub Form2StartujeGreKtoraSkrecaIZjadaToken()
        NaWatkuUI(Sub()
                      Dim ustawienia As Form2 = MyProject.Forms.Form2
                      ustawienia.Show()
                      ' Index 2 is M: 35 x 35 cells on 700 x 700 px.
                      ustawienia.ComboBox1.SelectedIndex = 2
                      ustawienia.Label1.BackColor = Color.Gold
                      ustawienia.Button1.PerformClick()
                      Dim gra As Form1 = MyProject.Forms.Form1
                      Assert.True(gra.Visible)
                      Assert.False(ustawienia.Visible)
                      Assert.Equal(New Size(700, 700), gra.ClientSize)
                      Assert.Equal({35, 35}, {gra.wielkoscGryX, gra.wielkoscGryY})
                      Assert.Equal(Color.Gold, gra.kolorw)
                      gra.ComboBox1.SelectedIndex = 1
                      gra.Button1.PerformClick()
                      Dim pola As Rectangle(,) = Pole(gra, "pola")
                      Ustaw(gra, "token", pola(3, 4))
                      Klawisz(gra, Keys.Right)
                      ' Timer1 still runs here, so the test pumps messages until a tick eats the
                      ' token at (3,4).
                      Assert.True(Czekaj(Function() Pole(gra, "punkty") = 1))
                      ' Three starting segments plus one for the token.
                      Assert.Equal(4, CType(Pole(gra, "snake"), Collection).Count)
                      Assert.Equal(93, gra.Timer1.Interval)
                      Assert.StartsWith("Zebrane punkty: 1", gra.Text)
                  End Sub)
    End Sub
End Class
