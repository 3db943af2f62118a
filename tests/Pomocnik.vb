Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests on one UI thread, reaches private members by reflection, and answers the message
''' boxes the forms show.
''' </summary>
Public Module Pomocnik
    Private kolejka As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private watekUI As Thread
    Private zegary As New List(Of System.Windows.Forms.Timer)

    ''' <summary>
    ''' Runs a test on the one UI thread that all tests share (Mono's X11 driver takes a single one),
    ''' then closes every form it left open.
    ''' </summary>
    Public Sub NaWatkuUI(ByVal test As Action)
        If watekUI Is Nothing Then
            watekUI = New Thread(Sub()
                                     For Each zadanie In kolejka.GetConsumingEnumerable()
                                         zadanie()
                                     Next
                                 End Sub)
            watekUI.IsBackground = True
            watekUI.SetApartmentState(ApartmentState.STA)
            watekUI.Start()
        End If
        Dim blad As Exception = Nothing
        Dim gotowe As New ManualResetEventSlim()
        kolejka.Add(Sub()
                        Try
                            test()
                        Catch ex As Exception
                            blad = ex
                        Finally
                            Zamknij()
                            gotowe.Set()
                        End Try
                    End Sub)
        gotowe.Wait()
        If blad IsNot Nothing Then Throw New Exception(blad.ToString(), blad)
    End Sub

    ''' <summary>
    ''' Closes the open forms as a player would, so that their closing code runs (a closing form may
    ''' show another), then disposes what is left.
    ''' </summary>
    Private Sub Zamknij()
        For Each zegar In zegary
            zegar.Dispose()
        Next
        zegary.Clear()
        For runda As Integer = 1 To 4
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                Try
                    f.Close()
                Catch ex As Exception
                End Try
            Next
            Application.DoEvents()
        Next
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub

    Public Function Pole(ByVal obiekt As Object, ByVal nazwa As String) As Object
        Return obiekt.GetType().GetField(nazwa, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obiekt)
    End Function

    Public Sub Ustaw(ByVal obiekt As Object, ByVal nazwa As String, ByVal wartosc As Object)
        obiekt.GetType().GetField(nazwa, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(obiekt, wartosc)
    End Sub

    Public Function Wywolaj(ByVal obiekt As Object, ByVal nazwa As String, ParamArray argumenty() As Object) As Object
        Return obiekt.GetType().GetMethod(nazwa, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(obiekt, argumenty)
    End Function

    ''' <summary>Moves the snakes of a game by a number of ticks, without its timer.</summary>
    Public Sub Ruch(ByVal gra As Form, ByVal ile As Integer)
        For i As Integer = 1 To ile
            Wywolaj(gra, "moveSnake")
        Next
    End Sub

    ''' <summary>The row and column of a snake's head.</summary>
    Public Function Glowa(ByVal gra As Form, Optional ByVal waz As String = "snake") As Point
        Dim segment As Object = CType(Pole(gra, waz), Collection)(1)
        Return New Point(segment.x, segment.y)
    End Function

    ''' <summary>Whether every cell that a snake's segments stand on is marked taken.</summary>
    Public Function Zajete(ByVal gra As Form, ByVal waz As String) As Boolean
        Dim zajetepola As Boolean(,) = Pole(gra, "zajetepola")
        Return CType(Pole(gra, waz), Collection).Cast(Of Object)().All(Function(s) zajetepola(s.x, s.y))
    End Function

    ''' <summary>A key pressed while the control has the focus.</summary>
    Public Sub Klawisz(ByVal kontrolka As Control, ByVal klawisz As Keys)
        Wywolaj(kontrolka, "OnKeyDown", New KeyEventArgs(klawisz))
    End Sub

    ''' <summary>Pumps messages until the condition holds or the time runs out.</summary>
    Public Function Czekaj(ByVal warunek As Func(Of Boolean), Optional ByVal ms As Integer = 5000) As Boolean
        Dim koniec As Date = Date.Now.AddMilliseconds(ms)
        While Not warunek() AndAlso Date.Now < koniec
            Application.DoEvents()
            Thread.Sleep(5)
        End While
        Return warunek()
    End Function

    ''' <summary>
    ''' Answers every message box that opens on this thread with the first of these buttons that it
    ''' has, and keeps their messages.
    ''' </summary>
    Public Function Odpowiadaj(ParamArray przyciski() As String) As List(Of String)
        Dim wiadomosci As New List(Of String)
        Dim zegar As New System.Windows.Forms.Timer With {.Interval = 20}
        AddHandler zegar.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                           wiadomosci.Add(Pole(f, "msgbox_text"))
                                           f.Controls.OfType(Of Button)().First(Function(b) przyciski.Contains(b.Text)).PerformClick()
                                       End If
                                   Next
                               End Sub
        zegar.Start()
        zegary.Add(zegar)
        Return wiadomosci
    End Function
End Module
