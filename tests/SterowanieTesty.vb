Imports Snake_TorroRen.cba.pl.My

Public Class SterowanieTesty
    <Fact>
    Public Sub KlawiszZeSterowaniaSkrecaWezemWGrze()
        NaWatkuUI(Sub()
                      MyProject.Forms.menuForma.Show()
                      ' Button5 opens the controls window, which shows the default Up key binding.
                      MyProject.Forms.menuForma.Button5.PerformClick()
                      Dim okno As sterowanie = MyProject.Forms.sterowanie
                      Assert.Equal("Up", okno.TextBox1.Text)
                      Klawisz(okno.TextBox1, Keys.I)
                      Assert.Equal("I", okno.TextBox1.Text)
                      okno.Close()
                      Assert.True(MyProject.Forms.menuForma.Visible)

                      ' Form2's Button1 opens the game form, and its Button1 starts play.
                      MyProject.Forms.Form2.Show()
                      MyProject.Forms.Form2.Button1.PerformClick()
                      Dim gra As Form1 = MyProject.Forms.Form1
                      gra.Button1.PerformClick()
                      Klawisz(gra, Keys.Up)
                      Assert.Equal("Pauza", Pole(gra, "curDirection").ToString())
                      Klawisz(gra, Keys.I)
                      Assert.Equal("Upward", Pole(gra, "curDirection").ToString())
                  End Sub)
    End Sub
End Class
