''' <summary>
''' Two-player setup: the board size and a colour for each player, then Start opens dwGr.
''' </summary>
Public Class dwochgraczy

    Private Sub dwochgraczy_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' XS is preselected, as in Form2.
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub Kolor_Click(sender As Object, e As EventArgs) Handles Label1.Click, Label5.Click
        ' sender tells the picker which label to colour: Label1 is player 1 and Label5 is player
        ' 2, as Start reads them.
        wyborKoloru.MyData = sender
        wyborKoloru.Show()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' dwGr's sizes must be set before ClientSize copies SIZEPLANSZY.
        ustawRozmiar(ComboBox1.SelectedIndex, dwGr.wielkoscGryX, dwGr.wielkoscGryY, dwGr.SIZEPLANSZY)
        dwGr.ClientSize = dwGr.SIZEPLANSZY
        dwGr.kolorw = Label1.BackColor
        dwGr.kolorwGracz2 = Label5.BackColor
        dwGr.Show()
        Hide()
    End Sub

    Private Sub dwochgraczy_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        menuForma.Show()
    End Sub
End Class
