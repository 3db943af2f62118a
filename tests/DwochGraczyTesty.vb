Imports Snake_TorroRen.cba.pl.My

''' <summary>
''' Two-player tests on dwGr, opened through dwochgraczy and moved one tick at a time with
''' Pomocnik's helpers.
''' </summary>
Public Class DwochGraczyTesty
    ''' <summary>
    ''' Opens dwGr at size index rozmiar with player 1 in Gold and player 2 in Aqua, starts it on
    ''' the clear board and stops its timer.
    ''' </summary>
    Private Function Graj(ByVal rozmiar As Integer) As dwGr
        Dim ustawienia As dwochgraczy = MyProject.Forms.dwochgraczy
        ustawienia.Show()
        ustawienia.ComboBox1.SelectedIndex = rozmiar
        ustawienia.Label1.BackColor = Color.Gold
        ustawienia.Label5.BackColor = Color.Aqua
        ustawienia.Button1.PerformClick()
        Dim gra As dwGr = MyProject.Forms.dwGr
        gra.ComboBox1.SelectedItem = "Czysta plansza"
        gra.Button1.PerformClick()
        gra.Timer1.Stop()
        ' The token stands in the corner, which no snake here passes, so no score rests on chance.
        Ustaw(gra, "token", CType(Pole(gra, "pola"), Rectangle(,))(0, 0))
        Return gra
    End Function

    <Fact>
    Public Sub NaXLObaWezeJezdzaNaSwoichKlawiszach()
        NaWatkuUI(Sub()
                      Dim gra As dwGr = Graj(4)
                      Assert.False(MyProject.Forms.dwochgraczy.Visible)
                      Assert.Equal(New Size(1200, 800), gra.ClientSize)
                      Assert.Equal({40, 60}, {gra.wielkoscGryX, gra.wielkoscGryY})
                      Assert.Equal({Color.Gold, Color.Aqua}, {gra.kolorw, gra.kolorwGracz2})
                      ' Player 2 starts three cells in from the bottom right: on XL's 40 x 60
                      ' board that is row 37, column 57, while player 1 starts at row 3, column 3.
                      Assert.Equal(New Point(37, 57), Glowa(gra, "snakeGracz2"))
                      Dim pola As Rectangle(,) = Pole(gra, "pola")
                      ' Right sends player 1 along row 3 and A sends player 2 left along row 37.
                      Klawisz(gra, Keys.Right)
                      Klawisz(gra, Keys.A)
                      ' Player 1 eats a token on its first move, player 2 on its second.
                      Ustaw(gra, "token", pola(3, 4))
                      Ruch(gra, 1)
                      Ustaw(gra, "token", pola(37, 55))
                      Ruch(gra, 1)
                      ' Back in the corner, the token is not eaten again, so each score stays at
                      ' 1.
                      Ustaw(gra, "token", pola(0, 0))
                      Assert.Equal(New Point(3, 5), Glowa(gra, "snake"))
                      Assert.Equal(New Point(37, 55), Glowa(gra, "snakeGracz2"))
                      ' Down and W then move the heads from (3,5) to (4,5) and from (37,55) to
                      ' (36,55).
                      Klawisz(gra, Keys.Down)
                      Klawisz(gra, Keys.W)
                      Dim klatka As Image = gra.BackgroundImage
                      Ruch(gra, 1)
                      Assert.Equal(New Point(4, 5), Glowa(gra, "snake"))
                      Assert.Equal(New Point(36, 55), Glowa(gra, "snakeGracz2"))
                      Assert.Equal("Gracz1 punkty: 1 | Gracz2 punkty: 1", gra.Text)
                      Assert.True(Zajete(gra, "snake") And Zajete(gra, "snakeGracz2"))
                      ' The frame shown before the move is released.
                      Assert.Throws(Of ArgumentException)(Function() klatka.Width)
                  End Sub)
    End Sub

    <Fact>
    Public Sub WynikRundy()
        NaWatkuUI(Sub()
                      ' Each end-of-round box is answered No and its text kept, so wiadomosci
                      ' lists the four results in order.
                      Dim wiadomosci As List(Of String) = Odpowiadaj("No")
                      ' Player 1 goes up into the wall from row 3 while player 2 stands still.
                      Dim gra As dwGr = Graj(0)
                      Klawisz(gra, Keys.Up)
                      Ruch(gra, 4)
                      ' Closing disposes this dwGr, so the next Graj gets a new one from
                      ' MyProject.Forms with fresh snakes and scores.
                      gra.Close()
                      ' Both die on one tick: player 1 up from row 2, player 2 down from row 17.
                      For Each punkty In {({2, 0}), ({0, 2}), ({0, 0})}
                          gra = Graj(0)
                          Ustaw(gra, "punkty", punkty(0))
                          Ustaw(gra, "punktyGracz2", punkty(1))
                          Klawisz(gra, Keys.Up)
                          Ruch(gra, 1)
                          Klawisz(gra, Keys.S)
                          Ruch(gra, 3)
                          gra.Close()
                      Next
                      Assert.Equal({"Wygrał Gracz 2, czy chcesz zagrać jeszcze raz?", "Wygrał Gracz 1, czy chcesz zagrać jeszcze raz?",
                                    "Wygrał Gracz 2, czy chcesz zagrać jeszcze raz?", "Remis, czy chcesz zagrać jeszcze raz?"}, wiadomosci)
                  End Sub)
    End Sub
End Class
