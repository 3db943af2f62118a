''' <summary>
''' Key settings: each field shows one of menuForma's steering keys, and a key pressed in it
''' becomes that key.
''' </summary>
Public Class sterowanie
    ''' <summary>
    ''' Turns a Keys value into its name, the text that menuForma keeps for each key.
    ''' </summary>
    Private kc As New KeysConverter

    Private Sub sterowanie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Boxes 1 to 4 show player 1's keys and boxes 5 to 8 player 2's, each in the order up,
        ' left, right, down.
        TextBox1.Text = menuForma.Gracz1Up
        TextBox2.Text = menuForma.Gracz1left
        TextBox3.Text = menuForma.Gracz1right
        TextBox4.Text = menuForma.Gracz1down
        TextBox5.Text = menuForma.Gracz2Up
        TextBox6.Text = menuForma.Gracz2left
        TextBox7.Text = menuForma.Gracz2right
        TextBox8.Text = menuForma.Gracz2down
    End Sub

    ''' <summary>
    ''' Suppressing the key press stops the typed character landing in the box; then all eight boxes
    ''' are copied back, so menuForma matches them whichever box changed.
    ''' </summary>
    Private Sub Klawisz_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown, TextBox2.KeyDown, TextBox3.KeyDown, TextBox4.KeyDown, TextBox5.KeyDown, TextBox6.KeyDown, TextBox7.KeyDown, TextBox8.KeyDown
        sender.Text = kc.ConvertToString(e.KeyCode)
        e.SuppressKeyPress = True
        menuForma.Gracz1Up = TextBox1.Text
        menuForma.Gracz1left = TextBox2.Text
        menuForma.Gracz1right = TextBox3.Text
        menuForma.Gracz1down = TextBox4.Text
        menuForma.Gracz2Up = TextBox5.Text
        menuForma.Gracz2left = TextBox6.Text
        menuForma.Gracz2right = TextBox7.Text
        menuForma.Gracz2down = TextBox8.Text
    End Sub

    Private Sub sterowanie_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        menuForma.Show()
    End Sub
End Class
