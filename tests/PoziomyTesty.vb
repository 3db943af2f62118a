Imports System.IO
Imports Snake_TorroRen.cba.pl.My

''' <summary>
''' Level tests: saving in kreatorPoziomow, picking the level in a game, loading it back, and how
''' Class1 reads the poziomy folder.
''' </summary>
Public Class PoziomyTesty
    ''' <summary>
    ''' The same folder that Class1.LadujScenariusze reads.
    ''' </summary>
    Private ReadOnly folder As String = MyProject.Application.Info.DirectoryPath & "\poziomy"

    <Fact>
    Public Sub PoziomZKreatoraJestWGrzeIWracaDoKreatora()
        NaWatkuUI(Sub()
                      ' Each box is answered with whichever of OK and No it has: OK for the save
                      ' notice, No for the overwrite question.
                      Dim wiadomosci As List(Of String) = Odpowiadaj("OK", "No")
                      Try
                          Dim kreator As kreatorPoziomow = MyProject.Forms.kreatorPoziomow
                          kreator.Show()
                          ' Index 1 is S, 30 x 30 cells, hence the 600 x 600 panel checked at the
                          ' end.
                          kreator.ComboBox1.SelectedIndex = 1
                          ' A click on row 5, column 7; a right click on row 6, column 2 erases it again.
                          Dim obraz As Image = kreator.DoubleBufferPanel1.BackgroundImage
                          ' A click at x = column * 20 + 5, y = row * 20 + 5 lands inside that
                          ' cell: (145, 105) is row 5, column 7.
                          Wywolaj(kreator.DoubleBufferPanel1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 7 * 20 + 5, 5 * 20 + 5, 0))
                          ' The image that the click replaced is released.
                          Assert.Throws(Of ArgumentException)(Function() obraz.Width)
                          Wywolaj(kreator.DoubleBufferPanel1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 2 * 20 + 5, 6 * 20 + 5, 0))
                          Wywolaj(kreator.DoubleBufferPanel1, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 2 * 20 + 5, 6 * 20 + 5, 0))
                          kreator.TextBox1.Text = "test S"
                          kreator.Button1.PerformClick()
                          ' Saved again under that name, it asks first; No keeps the file.
                          Wywolaj(kreator.DoubleBufferPanel1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 8 * 20 + 5, 8 * 20 + 5, 0))
                          kreator.Button1.PerformClick()
                          ' The obstacle at row 8, column 8 is never saved, since No keeps the
                          ' file; the game below finds only (5,7).
                          Assert.Equal({"Zapis udany!", "Plik o podanej nazwie już istnieje, czy chcesz go zastąpić??"}, wiadomosci)
                          kreator.Close()
                          Assert.True(MyProject.Forms.menuForma.Visible)

                          MyProject.Forms.dwochgraczy.Show()
                          ' S-size games list only S levels, so test S appears and the XS level
                          ' Belka does not.
                          MyProject.Forms.dwochgraczy.ComboBox1.SelectedIndex = 1
                          MyProject.Forms.dwochgraczy.Button1.PerformClick()
                          Dim gra As dwGr = MyProject.Forms.dwGr
                          Assert.Contains("test S", gra.ComboBox1.Items.Cast(Of String)())
                          Assert.DoesNotContain("Belka", gra.ComboBox1.Items.Cast(Of String)())
                          gra.ComboBox1.SelectedItem = "test S"
                          gra.Button1.PerformClick()
                          Dim przeszkody As Boolean(,) = Pole(gra, "przeszkody")
                          ' Class1 marks przeszkody(X, Y) for each "row,col" line, so row 5,
                          ' column 7 is the one true cell.
                          Assert.Equal(1, przeszkody.Cast(Of Boolean)().Count(Function(p) p))
                          Assert.True(przeszkody(5, 7))

                          ' The closed editor was disposed, so MyProject.Forms gives a new one
                          ' whose size and obstacle come back from the saved file.
                          kreator = MyProject.Forms.kreatorPoziomow
                          kreator.Show()
                          kreator.ComboBox2.SelectedItem = "test S"
                          kreator.Button2.PerformClick()
                          Assert.Equal(New Size(600, 600), kreator.DoubleBufferPanel1.Size)
                          Assert.Equal("S", kreator.ComboBox1.Text)
                          Dim zajete As Boolean(,) = Pole(kreator, "zajetepola")
                          Assert.Equal(1, zajete.Cast(Of Boolean)().Count(Function(p) p))
                          Assert.True(zajete(5, 7))
                      Finally
                          ' Deleting in Finally keeps a failed run from leaving test S among the
                          ' levels the other tests count.
                          File.Delete(folder & "\test S.csv")
                      End Try
                  End Sub)
    End Sub

    <Fact>
    Public Sub LosowaDajePoziomRozmiaruPlanszyAlboCzysta()
        NaWatkuUI(Sub()
                      MyProject.Forms.Form2.Show()
                      MyProject.Forms.Form2.Button1.PerformClick()
                      Dim gra As Form1 = MyProject.Forms.Form1
                      ' Losowa is the board item Form1 starts with.
                      Assert.Equal("Losowa", gra.ComboBox1.Text)
                      gra.Button1.PerformClick()
                      ' Belka is the only XS level: row 10, columns 5 to 14.
                      Dim przeszkody As Boolean(,) = Pole(gra, "przeszkody")
                      Assert.Equal(10, przeszkody.Cast(Of Boolean)().Count(Function(p) p))
                      ' Range(5, 10) is columns 5 to 14, the ten cells counted above.
                      Assert.True(Enumerable.Range(5, 10).All(Function(k) przeszkody(10, k)))
                  End Sub)
        ' Size index 5 is past XL, so no level matches and scenarisze leaves the 41 x 61 array
        ' clear.
        Dim poziomy As New Class1
        poziomy.LadujScenariusze()
        Dim pusta(40, 60) As Boolean
        poziomy.scenarisze(pusta, 5)
        Assert.DoesNotContain(True, pusta.Cast(Of Boolean)())
    End Sub

    <Fact>
    Public Sub PlikBezLiczbyWPierwszejLiniiJestPomijany()
        ' CInt("XS") throws inside the Try, so Class1 skips this file and it adds no name.
        File.WriteAllLines(folder & "\zly.csv", {"XS", "1,1"})
        Try
            Dim poziomy As New Class1
            poziomy.LadujScenariusze()
            Dim lista As New ComboBox
            ' Adding every size index 0 to 4 lists all loaded levels; sorting makes the folder's
            ' file order irrelevant.
            For n As Integer = 0 To 4
                poziomy.dodajScenariuszeDoComboBoxa(lista, n)
            Next
            Assert.Equal({"Belka", "Dwie sciany", "Korytarz", "Krzyz", "Ramka"}, lista.Items.Cast(Of String)().OrderBy(Function(x) x))
        Finally
            File.Delete(folder & "\zly.csv")
        End Try
    End Sub
End Class
