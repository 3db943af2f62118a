''' <summary>
''' Main menu holding both players' key bindings, stored as key names in public fields that other
''' code can read or change, with defaults of arrows for player one and W, A, S, D for player two.
''' Each button shows another form and hides this one rather than closing it, so the menu and its
''' bindings stay alive.
''' </summary>
Public Class menuForma
    ''' <summary>
    ''' Must stay above the binding fields, since field initializers run in declaration order and
    ''' use it.
    ''' </summary>
    Dim kc As New KeysConverter()
    'deklaracja sterowania
    Public Gracz1Up As String = kc.ConvertToString(Keys.Up)
    Public Gracz1left As String = kc.ConvertToString(Keys.Left)
    Public Gracz1right As String = kc.ConvertToString(Keys.Right)
    Public Gracz1down As String = kc.ConvertToString(Keys.Down)
    Public Gracz2Up As String = kc.ConvertToString(Keys.W)
    Public Gracz2left As String = kc.ConvertToString(Keys.A)
    Public Gracz2right As String = kc.ConvertToString(Keys.D)
    Public Gracz2down As String = kc.ConvertToString(Keys.S)
    ' Dzieki temu nie trzeba wpisywac bezposrednio danych
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        dwochgraczy.Show()
        Hide()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("www.torroren.cba.pl")
    End Sub

    Private Sub menuForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Alpha 100 of 255 gives a semi-transparent white panel.
        Panel1.BackColor = Color.FromArgb(100, 255, 255, 255)
        ' Stops the menu from being maximized.
        Me.MaximizeBox = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Form2.Show()
        Hide()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        tcpip.Show()
        Hide()
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        kreatorPoziomow.Show()
        Hide()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        sterowanie.Show()
        Me.Hide()
    End Sub
End Class
