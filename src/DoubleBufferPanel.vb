''' <summary>
''' A Panel that paints double-buffered, so the boards and previews drawn on it do not flicker.
''' </summary>
Public Class DoubleBufferPanel
    Inherits Panel

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub
End Class
