' Provides a grid editor for level layouts. The user picks a board size, paints obstacle cells
' with the mouse, and saves them as CSV files in the poziomy folder beside the executable or loads
' them back from there. Choosing a size or loading a file fills przeszkoda2 and then calls
' initRectangles, which rebuilds the cell rectangles and flag arrays and draws the base board. The
' mouse handlers then change the flags and repaint the whole board on a fresh copy of the blank
' planszaczysta each time. zajetepola is the state that painting, erasing and saving all read or
' write, and on load the size picker is set before the level list is read.
Imports System.IO

Public Class kreatorPoziomow
    ''' <summary>
    ''' Board size in cells, set by the size picker or by a loaded file; the grid loops run from 0
    ''' to these counts minus one.
    ''' </summary>
    Dim COLUMN_COUNT As Integer = 0
    Dim ROW_COUNT As Integer = 0

    ''' <summary>
    ''' Cell rectangles indexed (row, column). ReDim makes each grid array one row and one column
    ''' larger than the counts, and the loops never visit that last index.
    ''' </summary>
    Private pola(,) As Rectangle
    ''' <summary>
    ''' Obstacle flags: cells set here are drawn white, and they are the ones written to the save
    ''' file.
    ''' </summary>
    Private zajetepola(,) As Boolean
    ''' <summary>
    ''' A true value here, or in przezroczyste, stops left-button painting of that cell. Both arrays
    ''' are reset to false on rebuild and on right-button erase.
    ''' </summary>
    Private polaZadajaceobrazenia(,) As Boolean
    Private przezroczyste(,) As Boolean
    ''' <summary>
    ''' Separate clone of the base board as initRectangles drew it.
    ''' </summary>
    Private planszapodgladowa As Bitmap
    ''' <summary>
    ''' Cell edge in pixels (19), used to size the hover square.
    ''' </summary>
    Dim wielkoscpolaGlowna As Integer
    Private planszaczysta As Bitmap
    ''' <summary>
    ''' Free cells are filled with black at alpha 200, and start cells with white at alpha 150.
    ''' </summary>
    Dim kolorPola As New SolidBrush(Color.FromArgb(200, 0, 0, 0))
    Dim kolorstartowy As New SolidBrush(Color.FromArgb(150, 255, 255, 255))
    ''' <summary>
    ''' Rectangles of cells marked by left-button dragging. Right-button erase removes the first
    ''' entry at the same location, and a rebuild empties the list.
    ''' </summary>
    Dim listapol As New List(Of Rectangle)

    ''' <summary>
    ''' 3-pixel grey pen for the guide lines drawn while CheckBox1 is checked.
    ''' </summary>
    Dim mojPedzel As New Pen(Color.FromArgb(64, 64, 64), 3)
    ''' <summary>
    ''' Left-button dragging marks cells only while this is 0.
    ''' </summary>
    Dim rodzaj As Integer = 0

    ''' <summary>
    ''' One entry per readable level file: name without extension, full path, and the first line
    ''' converted to Integer.
    ''' </summary>
    Dim listapoziomow As New List(Of Tuple(Of String, String, Integer))
    Dim rand As New Random
    ''' <summary>
    ''' Obstacles for the next initRectangles call. A size change clears them, and a loaded file
    ''' fills them.
    ''' </summary>
    Private przeszkoda2(,) As Boolean
    Private Sub kreatorPoziomow_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Setting the index raises SelectedIndexChanged when the index actually changes, so a
        ' 20x20 board is built before scenarisze fills the level list.
        ComboBox1.SelectedIndex = 0
        scenarisze()
    End Sub


    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Each size gives the panel 20 pixels per cell; index 4 gives 60x20=1200 by 40x20=800. The
        ' form changes by the gap between the panel's current size and its target, so a 600-pixel
        ' panel going to 400 shrinks the form by 200.
        Select Case ComboBox1.SelectedIndex
            Case 0
                Me.Width += (400 - DoubleBufferPanel1.Width)
                Me.Height += (400 - DoubleBufferPanel1.Height)
                COLUMN_COUNT = 20
                ROW_COUNT = 20
            Case 1

                Me.Width += (600 - DoubleBufferPanel1.Width)
                Me.Height += (600 - DoubleBufferPanel1.Height)
                COLUMN_COUNT = 30
                ROW_COUNT = 30
            Case 2

                Me.Width += (700 - DoubleBufferPanel1.Width)
                Me.Height += (700 - DoubleBufferPanel1.Height)
                COLUMN_COUNT = 35
                ROW_COUNT = 35
            Case 3

                Me.Width += (800 - DoubleBufferPanel1.Width)
                Me.Height += (800 - DoubleBufferPanel1.Height)
                COLUMN_COUNT = 40
                ROW_COUNT = 40
            Case 4

                Me.Width += (1200 - DoubleBufferPanel1.Width)
                Me.Height += (800 - DoubleBufferPanel1.Height)
                COLUMN_COUNT = 60
                ROW_COUNT = 40
        End Select
        ' A size change discards all obstacles, so the new board starts empty.
        ReDim przeszkoda2(ROW_COUNT, COLUMN_COUNT)
        For col As Integer = 0 To COLUMN_COUNT - 1
            For rw As Integer = 0 To ROW_COUNT - 1
                przeszkoda2(rw, col) = False
            Next
        Next

        initRectangles()
        ' Centres the form in the primary screen's working area. The division gives a Double,
        ' which is converted implicitly to Integer for Point.
        Me.Location = New Point((Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2, (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2)
    End Sub
    ''' <summary>
    ''' Rebuilds the cell rectangles and state arrays for the current size. It seeds obstacles from
    ''' przeszkoda2, draws the base board with them, and keeps planszaczysta as a blank bitmap for
    ''' the mouse handlers to redraw on.
    ''' </summary>
    Private Sub initRectangles()
        ' Each cell is 19 pixels with a 1-pixel gap, so cells start every 20 pixels. Column 2
        ' starts at x = 40, and its last drawn pixel is 58.
        Dim wymiarpola As Integer = 19

        listapol.Clear()
        Dim planszaRysunkowa As New Bitmap(DoubleBufferPanel1.Width, DoubleBufferPanel1.Height)
        planszaczysta = planszaRysunkowa.Clone()

        Dim grafikaplanszy As Graphics = Graphics.FromImage(planszaRysunkowa)

        ' New arrays start with every flag false; the loop then copies przeszkoda2 into
        ' zajetepola.
        ReDim pola(ROW_COUNT, COLUMN_COUNT)
        ReDim zajetepola(ROW_COUNT, COLUMN_COUNT)
        ReDim polaZadajaceobrazenia(ROW_COUNT, COLUMN_COUNT)
        ReDim przezroczyste(ROW_COUNT, COLUMN_COUNT)

        For col As Integer = 0 To COLUMN_COUNT - 1
            For rw As Integer = 0 To ROW_COUNT - 1
                pola(rw, col) = New Rectangle((wymiarpola + 1) * col, (wymiarpola + 1) * rw, wymiarpola, wymiarpola)
                If przeszkoda2(rw, col) Then
                    zajetepola(rw, col) = True
                Else
                    zajetepola(rw, col) = False
                End If
                polaZadajaceobrazenia(rw, col) = False
                przezroczyste(rw, col) = False
                ' Start cells sit three cells in from two opposite corners, at (3,3) and
                ' (ROW_COUNT-4, COLUMN_COUNT-4); on 20x20 that is (16,16). They are painted over
                ' whatever state those cells have.
                If CheckBox1.Checked Then
                    If (rw = 3 And col = 3) Or (rw = ROW_COUNT - 4 And col = COLUMN_COUNT - 4) Then

                        grafikaplanszy.FillRectangle(kolorstartowy, pola(rw, col))
                    Else
                        grafikaplanszy.FillRectangle(If(zajetepola(rw, col), Brushes.White, kolorPola), pola(rw, col))
                    End If
                Else
                    grafikaplanszy.FillRectangle(If(zajetepola(rw, col), Brushes.White, kolorPola), pola(rw, col))
                End If
            Next
        Next
        ' Guide lines split the panel in half both ways. Boards over 30 rows (sizes 35, 40 and
        ' 60x40) also get quarter lines, so the 20x20 and 30x30 boards get only the centre cross.
        If CheckBox1.Checked Then
            grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height / 2.0F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height / 2.0F)
            grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width / 2.0F, 0, DoubleBufferPanel1.Width / 2.0F, DoubleBufferPanel1.Height)
            If ROW_COUNT > 30 Then

                grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.25F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.25F)
                grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.25F, 0, DoubleBufferPanel1.Width * 0.25F, DoubleBufferPanel1.Height)

                grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.75F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.75F)
                grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.75F, 0, DoubleBufferPanel1.Width * 0.75F, DoubleBufferPanel1.Height)
            End If


        End If
        ' The drawn board becomes the background. planszapodgladowa holds its own clone, so
        ' disposing the background later in the mouse handlers does not affect it.
        DoubleBufferPanel1.BackgroundImage = planszaRysunkowa
        planszapodgladowa = planszaRysunkowa.Clone
        wielkoscpolaGlowna = wymiarpola

        grafikaplanszy.Dispose()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Left button paints, right button erases, and with no button the hover branch runs. Each
    ''' branch redraws the full board on a fresh copy of planszaczysta, so the picture always
    ''' follows the flag arrays.
    ''' </summary>
    Private Sub DoubleBufferPanel1_MouseMove(sender As Object, e As MouseEventArgs) Handles DoubleBufferPanel1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim planszaRysunkowa As New Bitmap(planszaczysta)
            Dim grafikaplanszy As Graphics = Graphics.FromImage(planszaRysunkowa)


            For col As Integer = 0 To COLUMN_COUNT - 1
                For rw As Integer = 0 To ROW_COUNT - 1

                    ' The hit test uses inclusive bounds from X to X+Width. With e.X = 59 the cell
                    ' at x 40 matches (40+19=59), and 60 falls to the next cell, so every pixel of
                    ' the grid, gap included, maps to exactly one cell.
                    If (pola(rw, col).Location.X <= e.X And pola(rw, col).Location.X + pola(rw, col).Width >= e.X) AndAlso (pola(rw, col).Location.Y <= e.Y And pola(rw, col).Location.Y + pola(rw, col).Height >= e.Y) Then
                        ' A cell is marked only if none of its three flags is set, so dragging
                        ' back over a painted cell does not add it to listapol again.
                        If Not zajetepola(rw, col) And Not polaZadajaceobrazenia(rw, col) And Not przezroczyste(rw, col) Then
                            If rodzaj = 0 Then
                                zajetepola(rw, col) = True
                                listapol.Add(pola(rw, col))
                            End If


                        End If

                    End If

                Next
            Next
            ' Repaints every cell from the flags, then the start cells and guides, in the same
            ' order as initRectangles.
            For col As Integer = 0 To COLUMN_COUNT - 1
                For rw As Integer = 0 To ROW_COUNT - 1
                    If zajetepola(rw, col) = False Then
                        grafikaplanszy.FillRectangle(kolorPola, pola(rw, col))
                    Else
                        grafikaplanszy.FillRectangle(New SolidBrush(Color.White), pola(rw, col))
                    End If
                    If CheckBox1.Checked Then
                        If (rw = 3 And col = 3) Or (rw = ROW_COUNT - 4 And col = COLUMN_COUNT - 4) Then
                            grafikaplanszy.FillRectangle(kolorstartowy, pola(rw, col))
                        End If
                    End If
                Next
            Next
            If CheckBox1.Checked Then
                grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height / 2.0F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height / 2.0F)
                grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width / 2.0F, 0, DoubleBufferPanel1.Width / 2.0F, DoubleBufferPanel1.Height)
                If ROW_COUNT > 30 Then
                    grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.25F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.25F)
                    grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.25F, 0, DoubleBufferPanel1.Width * 0.25F, DoubleBufferPanel1.Height)

                    grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.75F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.75F)
                    grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.75F, 0, DoubleBufferPanel1.Width * 0.75F, DoubleBufferPanel1.Height)
                End If
            End If


            ' The previous frame is disposed before it is replaced. This needs initRectangles to
            ' have set a background image before the first mouse event.
            DoubleBufferPanel1.BackgroundImage.Dispose()
            DoubleBufferPanel1.BackgroundImage = planszaRysunkowa

            grafikaplanszy.Dispose()
            Me.Refresh()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            Dim planszaRysunkowa As New Bitmap(planszaczysta)
            Dim grafikaplanszy As Graphics = Graphics.FromImage(planszaRysunkowa)
            For col As Integer = 0 To COLUMN_COUNT - 1
                For rw As Integer = 0 To ROW_COUNT - 1
                    ' Erasing clears all three flags for the cell under the cursor.
                    If (pola(rw, col).Location.X <= e.X And pola(rw, col).Location.X + pola(rw, col).Width >= e.X) AndAlso (pola(rw, col).Location.Y <= e.Y And pola(rw, col).Location.Y + pola(rw, col).Height >= e.Y) Then
                        zajetepola(rw, col) = False
                        polaZadajaceobrazenia(rw, col) = False
                        przezroczyste(rw, col) = False


                        ' Only the first rectangle at this location is removed, and Exit For keeps
                        ' the loop off the indexes that RemoveAt shifted.
                        For z As Integer = 0 To listapol.Count - 1
                            If listapol(z).Location = pola(rw, col).Location Then

                                listapol.RemoveAt(z)

                                Exit For

                            End If
                        Next
                    End If

                Next
            Next
            For col As Integer = 0 To COLUMN_COUNT - 1
                For rw As Integer = 0 To ROW_COUNT - 1
                    If zajetepola(rw, col) = False Then
                        grafikaplanszy.FillRectangle(kolorPola, pola(rw, col))
                    Else
                        grafikaplanszy.FillRectangle(New SolidBrush(Color.White), pola(rw, col))
                    End If
                    If CheckBox1.Checked Then
                        If (rw = 3 And col = 3) Or (rw = ROW_COUNT - 4 And col = COLUMN_COUNT - 4) Then
                            grafikaplanszy.FillRectangle(kolorstartowy, pola(rw, col))
                        End If
                    End If
                Next
            Next
            If CheckBox1.Checked Then
                grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height / 2.0F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height / 2.0F)
                grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width / 2.0F, 0, DoubleBufferPanel1.Width / 2.0F, DoubleBufferPanel1.Height)
                If ROW_COUNT > 30 Then
                    grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.25F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.25F)
                    grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.25F, 0, DoubleBufferPanel1.Width * 0.25F, DoubleBufferPanel1.Height)

                    grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.75F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.75F)
                    grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.75F, 0, DoubleBufferPanel1.Width * 0.75F, DoubleBufferPanel1.Height)
                End If
            End If

            DoubleBufferPanel1.BackgroundImage.Dispose()
            DoubleBufferPanel1.BackgroundImage = planszaRysunkowa

            grafikaplanszy.Dispose()
            Me.Refresh()
        Else
            Dim planszaRysunkowa As New Bitmap(planszaczysta)
            Dim grafikaplanszy As Graphics = Graphics.FromImage(planszaRysunkowa)

            For col As Integer = 0 To COLUMN_COUNT - 1
                For rw As Integer = 0 To ROW_COUNT - 1
                    ' The white square ends up under the repaint below. Free cells are then filled
                    ' with kolorPola at alpha 200, so the free cell under the cursor shows lighter
                    ' than the rest.
                    If (pola(rw, col).Location.X <= e.X And pola(rw, col).Location.X + pola(rw, col).Width >= e.X) AndAlso (pola(rw, col).Location.Y <= e.Y And pola(rw, col).Location.Y + pola(rw, col).Height >= e.Y) Then
                        Dim cursorKwadracik As Bitmap = New Bitmap(wielkoscpolaGlowna, wielkoscpolaGlowna)
                        Dim brusz As Graphics = Graphics.FromImage(cursorKwadracik)
                        brusz.FillRectangle(New SolidBrush(Color.White), 0, 0, cursorKwadracik.Width, cursorKwadracik.Height)
                        grafikaplanszy.DrawImage(cursorKwadracik, pola(rw, col))
                        brusz.Dispose()
                        cursorKwadracik.Dispose()
                    End If

                Next
            Next
            For col As Integer = 0 To COLUMN_COUNT - 1
                For rw As Integer = 0 To ROW_COUNT - 1
                    If zajetepola(rw, col) = False Then
                        grafikaplanszy.FillRectangle(kolorPola, pola(rw, col))
                    Else
                        grafikaplanszy.FillRectangle(New SolidBrush(Color.White), pola(rw, col))
                    End If
                    If CheckBox1.Checked Then
                        If (rw = 3 And col = 3) Or (rw = ROW_COUNT - 4 And col = COLUMN_COUNT - 4) Then
                            grafikaplanszy.FillRectangle(kolorstartowy, pola(rw, col))
                        End If
                    End If
                Next
            Next
            If CheckBox1.Checked Then
                grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height / 2.0F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height / 2.0F)
                grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width / 2.0F, 0, DoubleBufferPanel1.Width / 2.0F, DoubleBufferPanel1.Height)
                If ROW_COUNT > 30 Then
                    grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.25F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.25F)
                    grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.25F, 0, DoubleBufferPanel1.Width * 0.25F, DoubleBufferPanel1.Height)

                    grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.75F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.75F)
                    grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.75F, 0, DoubleBufferPanel1.Width * 0.75F, DoubleBufferPanel1.Height)
                End If
            End If

            DoubleBufferPanel1.BackgroundImage.Dispose()
            DoubleBufferPanel1.BackgroundImage = planszaRysunkowa

            grafikaplanszy.Dispose()
            Me.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' A single click does the same work as one drag step. In the left branch, zajetepola is set
    ''' without checking rodzaj and the cell is not added to listapol.
    ''' </summary>
    Private Sub DoubleBufferPanel1_MouseClick(sender As Object, e As MouseEventArgs) Handles DoubleBufferPanel1.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Left Then

            Dim planszaRysunkowa As New Bitmap(planszaczysta)
            Dim grafikaplanszy As Graphics = Graphics.FromImage(planszaRysunkowa)

            For col As Integer = 0 To COLUMN_COUNT - 1
                For rw As Integer = 0 To ROW_COUNT - 1
                    If (pola(rw, col).Location.X <= e.X And pola(rw, col).Location.X + pola(rw, col).Width >= e.X) AndAlso (pola(rw, col).Location.Y <= e.Y And pola(rw, col).Location.Y + pola(rw, col).Height >= e.Y) Then
                        If Not zajetepola(rw, col) And Not polaZadajaceobrazenia(rw, col) And Not przezroczyste(rw, col) Then

                            zajetepola(rw, col) = True
                        End If

                    End If

                Next
            Next
            For col As Integer = 0 To COLUMN_COUNT - 1
                For rw As Integer = 0 To ROW_COUNT - 1
                    If zajetepola(rw, col) = False Then
                        grafikaplanszy.FillRectangle(kolorPola, pola(rw, col))
                    Else
                        grafikaplanszy.FillRectangle(New SolidBrush(Color.White), pola(rw, col))
                    End If
                    If CheckBox1.Checked Then
                        If (rw = 3 And col = 3) Or (rw = ROW_COUNT - 4 And col = COLUMN_COUNT - 4) Then
                            grafikaplanszy.FillRectangle(kolorstartowy, pola(rw, col))
                        End If
                    End If
                Next
            Next
            If CheckBox1.Checked Then
                grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height / 2.0F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height / 2.0F)
                grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width / 2.0F, 0, DoubleBufferPanel1.Width / 2.0F, DoubleBufferPanel1.Height)
                If ROW_COUNT > 30 Then
                    grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.25F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.25F)
                    grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.25F, 0, DoubleBufferPanel1.Width * 0.25F, DoubleBufferPanel1.Height)

                    grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.75F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.75F)
                    grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.75F, 0, DoubleBufferPanel1.Width * 0.75F, DoubleBufferPanel1.Height)
                End If
            End If


            DoubleBufferPanel1.BackgroundImage.Dispose()
            DoubleBufferPanel1.BackgroundImage = planszaRysunkowa

            grafikaplanszy.Dispose()
            Me.Refresh()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            Dim planszaRysunkowa As New Bitmap(planszaczysta)
            Dim grafikaplanszy As Graphics = Graphics.FromImage(planszaRysunkowa)
            For col As Integer = 0 To COLUMN_COUNT - 1
                For rw As Integer = 0 To ROW_COUNT - 1
                    If (pola(rw, col).Location.X <= e.X And pola(rw, col).Location.X + pola(rw, col).Width >= e.X) AndAlso (pola(rw, col).Location.Y <= e.Y And pola(rw, col).Location.Y + pola(rw, col).Height >= e.Y) Then
                        zajetepola(rw, col) = False
                        polaZadajaceobrazenia(rw, col) = False
                        przezroczyste(rw, col) = False


                        ' Removes the first matching entry from listapol, as the drag erase does.
                        For z As Integer = 0 To listapol.Count - 1
                            If listapol(z).Location = pola(rw, col).Location Then

                                listapol.RemoveAt(z)

                                Exit For

                            End If
                        Next
                    End If

                Next
            Next
            For col As Integer = 0 To COLUMN_COUNT - 1
                For rw As Integer = 0 To ROW_COUNT - 1
                    If zajetepola(rw, col) = False Then
                        grafikaplanszy.FillRectangle(kolorPola, pola(rw, col))
                    Else
                        grafikaplanszy.FillRectangle(New SolidBrush(Color.White), pola(rw, col))
                    End If
                    If CheckBox1.Checked Then
                        If (rw = 3 And col = 3) Or (rw = ROW_COUNT - 4 And col = COLUMN_COUNT - 4) Then
                            grafikaplanszy.FillRectangle(kolorstartowy, pola(rw, col))
                        End If
                    End If
                Next
            Next
            If CheckBox1.Checked Then
                grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height / 2.0F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height / 2.0F)
                grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width / 2.0F, 0, DoubleBufferPanel1.Width / 2.0F, DoubleBufferPanel1.Height)
                If ROW_COUNT > 30 Then
                    grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.25F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.25F)
                    grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.25F, 0, DoubleBufferPanel1.Width * 0.25F, DoubleBufferPanel1.Height)

                    grafikaplanszy.DrawLine(mojPedzel, 0, DoubleBufferPanel1.Height * 0.75F, DoubleBufferPanel1.Width, DoubleBufferPanel1.Height * 0.75F)
                    grafikaplanszy.DrawLine(mojPedzel, DoubleBufferPanel1.Width * 0.75F, 0, DoubleBufferPanel1.Width * 0.75F, DoubleBufferPanel1.Height)
                End If
            End If

            DoubleBufferPanel1.BackgroundImage.Dispose()
            DoubleBufferPanel1.BackgroundImage = planszaRysunkowa

            grafikaplanszy.Dispose()
            Me.Refresh()
        End If

    End Sub


    
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The level is written to poziomy\<TextBox1 text>.csv under the application folder.
        Dim folder As String = My.Application.Info.DirectoryPath & "\poziomy"
        ' On No the existing file is kept untouched. On Yes it is emptied first, because the
        ' writer below appends.
        If System.IO.File.Exists(folder & "\" & TextBox1.Text & ".csv") Then
            Dim diaglog As DialogResult = MessageBox.Show("Plik o podanej nazwie już istnieje, czy chcesz go zastąpić??", "Uwaga!", MessageBoxButtons.YesNo)
            If diaglog = DialogResult.No Then
                Exit Sub
            Else
                System.IO.File.WriteAllText(folder & "\" & TextBox1.Text & ".csv", "")
            End If

        End If

        Try
            ' The True argument opens the file in append mode, so the emptying above is what keeps
            ' old contents from staying at the top.
            Using outputFile As New StreamWriter(folder & "\" & TextBox1.Text & ".csv", True)

                ' The first line is the size index, the value Button2 reads back to choose the
                ' grid size.
                outputFile.Write(ComboBox1.SelectedIndex.ToString & vbNewLine)
                ' Obstacles are written one per line as row,column, with columns in the outer
                ' loop. Obstacles at (0,5) and (2,1) come out as 2,1 and then 0,5.
                For col As Integer = 0 To COLUMN_COUNT - 1
                    For rw As Integer = 0 To ROW_COUNT - 1
                        If zajetepola(rw, col) Then
                            outputFile.Write(rw.ToString & "," & col.ToString & vbNewLine)
                        End If
                    Next
                Next
            End Using
            MsgBox("Zapis udany!")

        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try
    End Sub
    Public Sub scenarisze()
        ' Lists level files in the poziomy folder and keeps only the .csv and .txt extensions.
        Dim ox As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(My.Application.Info.DirectoryPath & "\poziomy")
        Dim f As System.IO.FileInfo
        For Each f In ox.GetFiles("*.*")

            If f.Extension = ".csv" Or f.Extension = ".txt" Then

                Try
                    ' The first line is converted to Integer for the tuple. An empty file or a
                    ' non-numeric first line throws, and the catch leaves that file out of the
                    ' list.
                    Dim lines As String() = System.IO.File.ReadAllLines(f.FullName)

                    listapoziomow.Add(Tuple.Create(Of String, String, Integer)(System.IO.Path.GetFileNameWithoutExtension(f.FullName),
                                                f.FullName, lines(0)))

                Catch e As Exception

                End Try
            End If
        Next
        ' ComboBox2 gets the names in the same order as listapoziomow, so its SelectedIndex
        ' indexes the list directly.
        For i As Integer = 0 To listapoziomow.Count - 1
            ComboBox2.Items.Add(listapoziomow(i).Item1)
        Next
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If ComboBox2.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' The file is read again from disk rather than taking the size stored in the tuple.
        Dim sciezka As String = listapoziomow(ComboBox2.SelectedIndex).Item2

        TextBox1.Text = listapoziomow(ComboBox2.SelectedIndex).Item1

        Dim lines As String() = System.IO.File.ReadAllLines(sciezka)
        ' The first line is converted implicitly. A value outside 0 to 4 matches no case and
        ' leaves the current size in place.
        Dim rodzaj As Integer = lines(0)
        Select Case rodzaj
            Case 0
                Me.Width += (400 - DoubleBufferPanel1.Width)
                Me.Height += (400 - DoubleBufferPanel1.Height)
                COLUMN_COUNT = 20
                ROW_COUNT = 20
            Case 1

                Me.Width += (600 - DoubleBufferPanel1.Width)
                Me.Height += (600 - DoubleBufferPanel1.Height)
                COLUMN_COUNT = 30
                ROW_COUNT = 30
            Case 2

                Me.Width += (700 - DoubleBufferPanel1.Width)
                Me.Height += (700 - DoubleBufferPanel1.Height)
                COLUMN_COUNT = 35
                ROW_COUNT = 35
            Case 3

                Me.Width += (800 - DoubleBufferPanel1.Width)
                Me.Height += (800 - DoubleBufferPanel1.Height)
                COLUMN_COUNT = 40
                ROW_COUNT = 40
            Case 4

                Me.Width += (1200 - DoubleBufferPanel1.Width)
                Me.Height += (800 - DoubleBufferPanel1.Height)
                COLUMN_COUNT = 60
                ROW_COUNT = 40
        End Select
        ' The size picker follows the loaded level, so that saving it again writes its own size.
        If rodzaj >= 0 And rodzaj <= 4 Then ComboBox1.SelectedIndex = rodzaj
        ' This runs after the picker change, which may already have rebuilt the board through
        ' SelectedIndexChanged. Clearing here means only the file's cells end up set.
        ReDim przeszkoda2(ROW_COUNT, COLUMN_COUNT)
        For col As Integer = 0 To COLUMN_COUNT - 1
            For rw As Integer = 0 To ROW_COUNT - 1
                przeszkoda2(rw, col) = False
            Next
        Next

        ' Each following line must hold two integers within the grid, as row,column; "5,12" marks
        ' row 5, column 12.
        For y As Integer = 1 To lines.Length - 1


            Dim fields As String() = lines(y).Split(New Char() {","c})

            Dim rw As Integer = fields(0)
            Dim col As Integer = fields(1)
            przeszkoda2(rw, col) = True


        Next

        ' initRectangles copies przeszkoda2 into zajetepola and redraws the board at the new size.
        initRectangles()
        Me.Location = New Point((Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2, (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2)
    End Sub

    Private Sub kreatorPoziomow_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing this form shows menuForma again.
        menuForma.Show()
    End Sub
End Class
