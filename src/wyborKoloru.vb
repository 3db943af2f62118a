''' <summary>
''' A colour-picker window recolours the Label handed to it through MyData, then reports back to an
''' open tcpip form. Clicking any of thirteen panels sets that label's BackColor to one fixed RGB
''' value and closes the window. Closing triggers the FormClosing handler, which calls tcpip.Lab11
''' or tcpip.Lab12 depending on the label's name. The file also declares a structure that wraps a
''' byte array.
''' </summary>
Public Class wyborKoloru

    ''' <summary>
    ''' Holds the label to recolour; it must be assigned before the window is shown, because every
    ''' click handler and the closing handler read its properties.
    ''' </summary>
    Private _MyData As Label
    Public Property MyData() As Label
        Get
            Return _MyData
        End Get
        Set(value As Label)
            _MyData = value
        End Set
    End Property
 

    ''' <summary>
    ''' The colour is assigned before Close, so by the time FormClosing runs and tcpip is notified,
    ''' the label already shows the new colour.
    ''' </summary>
    Private Sub Panel1_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseClick
        _MyData.BackColor = Color.FromArgb(197, 1, 255)
        Me.Close()
    End Sub

    Private Sub Panel2_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseClick
        _MyData.BackColor = Color.FromArgb(154, 38, 248)
        Me.Close()
    End Sub

    Private Sub Panel3_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel3.MouseClick
        _MyData.BackColor = Color.FromArgb(101, 100, 254)
        Me.Close()
    End Sub

    Private Sub Panel4_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel4.MouseClick
        _MyData.BackColor = Color.FromArgb(43, 151, 250)
        Me.Close()
    End Sub

    Private Sub Panel5_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel5.MouseClick
        _MyData.BackColor = Color.FromArgb(2, 196, 231)
        Me.Close()
    End Sub

    Private Sub Panel6_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel6.MouseClick
        _MyData.BackColor = Color.FromArgb(22, 230, 204)
        Me.Close()
    End Sub

    Private Sub Panel7_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel7.MouseClick
        _MyData.BackColor = Color.FromArgb(46, 249, 160)
        Me.Close()
    End Sub

    Private Sub Panel8_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel8.MouseClick
        _MyData.BackColor = Color.FromArgb(103, 255, 108)
        Me.Close()
    End Sub

    Private Sub Panel9_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel9.MouseClick
        _MyData.BackColor = Color.FromArgb(198, 229, 1)
        Me.Close()
    End Sub

    Private Sub Panel10_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel10.MouseClick
        _MyData.BackColor = Color.FromArgb(231, 197, 1)
        Me.Close()
    End Sub

    Private Sub Panel11_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel11.MouseClick
        _MyData.BackColor = Color.FromArgb(255, 106, 99)
        Me.Close()
    End Sub

    Private Sub Panel12_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel12.MouseClick
        _MyData.BackColor = Color.FromArgb(248, 45, 152)
        Me.Close()
    End Sub

    Private Sub Panel13_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel13.MouseClick
        _MyData.BackColor = Color.FromArgb(232, 48, 206)
        Me.Close()
    End Sub

    ''' <summary>
    ''' This runs on every close, including one where no panel was clicked, in which case tcpip is
    ''' still notified but the label keeps its old colour.
    ''' </summary>
    Private Sub wyborKoloru_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The query is lazy and only checks for a tcpip form among the open forms; if none is
        ' open, neither tcpip method is called.
        Dim LaunchedForms = From Form In Application.OpenForms.OfType(Of tcpip)()
        If LaunchedForms.Any Then

            ' Only the exact name "Label11" leads to Lab11; any other label name, for example
            ' "Label12", falls through to Lab12.
            If _MyData.Name = "Label11" Then

                tcpip.Lab11()
            Else
                tcpip.Lab12()
            End If

        End If
    End Sub
End Class
''' <summary>
''' Only wraps a byte array; nothing in this file creates or reads it.
''' </summary>
Public Structure SentOrReceivedData
    Dim ActualBytes() As Byte
End Structure
