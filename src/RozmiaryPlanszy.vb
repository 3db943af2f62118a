''' <summary>
''' The board sizes XS..XL of the setup windows, in the order of their pickers and of the editor's
''' ComboBox1. Each cell takes 20 px, so XL is 40 rows x 60 columns on 1200 x 800 px.
''' </summary>
Public Module RozmiaryPlanszy
    Public ReadOnly Wiersze As Integer() = {20, 30, 35, 40, 40}
    Public ReadOnly Kolumny As Integer() = {20, 30, 35, 40, 60}

    ''' <summary>
    ''' Sets a game's rows (wielkoscGryX), columns (wielkoscGryY) and board size in pixels.
    ''' </summary>
    Public Sub ustawRozmiar(ByVal indeks As Integer, ByRef wielkoscGryX As Integer, ByRef wielkoscGryY As Integer, ByRef SIZEPLANSZY As Size)
        wielkoscGryX = Wiersze(indeks)
        wielkoscGryY = Kolumny(indeks)
        SIZEPLANSZY = New Size(wielkoscGryY * 20, wielkoscGryX * 20)
    End Sub
End Module
