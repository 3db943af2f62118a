''' <summary>
''' Single player setup: the board size and the snake's colour, then Start opens Form1.
''' </summary>
Public Class Form2

    ''' <summary>
    ''' Index 0 is XS, so Start with no pick gives a 20 x 20 board of 400 x 400 px.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        ' Start reads the snake's colour back from Label1.BackColor, whatever the picker leaves
        ' there.
        wyborKoloru.MyData = Label1
        wyborKoloru.Show()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' For index 2, ustawRozmiar gives 35 x 35 cells and 700 x 700 px, which ClientSize then
        ' copies.
        ustawRozmiar(ComboBox1.SelectedIndex, Form1.wielkoscGryX, Form1.wielkoscGryY, Form1.SIZEPLANSZY)
        Form1.ClientSize = Form1.SIZEPLANSZY
        Form1.kolorw = Label1.BackColor
        Form1.Show()
        Hide()
    End Sub

    Private Sub Form2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        menuForma.Show()
    End Sub
End Class
