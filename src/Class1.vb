''' <summary>
''' The levels made in kreatorPoziomow: each file poziomy\&lt;name&gt;.csv (or .txt) holds the size
''' index (0..4 = XS..XL) on its first line and one "row,col" obstacle on each line after it.
''' </summary>
Public Class Class1
    Private poziomy As New List(Of Tuple(Of String, Integer, List(Of Point)))
    Private rand As New Random

    ''' <summary>
    ''' Reads every level in the poziomy folder. A file whose first line is not a number is skipped,
    ''' as the editor skips it.
    ''' </summary>
    Public Sub LadujScenariusze()
        poziomy.Clear()
        For Each f As System.IO.FileInfo In New System.IO.DirectoryInfo(My.Application.Info.DirectoryPath & "\poziomy").GetFiles("*.*")
            If f.Extension = ".csv" Or f.Extension = ".txt" Then
                Try
                    Dim lines As String() = System.IO.File.ReadAllLines(f.FullName)
                    Dim komorki As New List(Of Point)
                    For y As Integer = 1 To lines.Length - 1
                        Dim fields As String() = lines(y).Split(","c)
                        komorki.Add(New Point(fields(0), fields(1)))
                    Next
                    poziomy.Add(Tuple.Create(System.IO.Path.GetFileNameWithoutExtension(f.FullName), CInt(lines(0)), komorki))
                Catch e As Exception

                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds the names of the levels made for board size n after the picker's own items.
    ''' </summary>
    Public Sub dodajScenariuszeDoComboBoxa(ByVal combo As ComboBox, ByVal n As Integer)
        For Each poziom In poziomy
            If poziom.Item2 = n Then combo.Items.Add(poziom.Item1)
        Next
    End Sub

    ''' <summary>
    ''' Marks the obstacles of the level with this name; a name that is no level marks nothing.
    ''' </summary>
    Public Sub scenariszeZwyboru(ByVal przeszkody(,) As Boolean, ByVal nazwa As String)
        For Each poziom In poziomy
            If poziom.Item1 = nazwa Then
                For Each p As Point In poziom.Item3
                    przeszkody(p.X, p.Y) = True
                Next
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' The random board: the obstacles of one level of size n, picked at random. With no level of
    ''' that size the board stays clear.
    ''' </summary>
    Public Sub scenarisze(ByVal przeszkody(,) As Boolean, ByVal n As Integer)
        Dim pasujace = poziomy.FindAll(Function(p) p.Item2 = n)
        If pasujace.Count > 0 Then
            scenariszeZwyboru(przeszkody, pasujace(rand.Next(pasujace.Count)).Item1)
        End If
    End Sub
End Class
