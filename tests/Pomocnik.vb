Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs each test on its own UI thread (so My.Forms gives it fresh default instances), reaches
''' private members by reflection, and answers the message boxes the forms show.
''' </summary>
Public Module Pomocnik
    Public Sub NaWatkuUI(ByVal test As Action)
        Dim blad As Exception = Nothing
        Dim watek As New Thread(Sub()
                                    Try
                                        test()
                                    Catch ex As Exception
                                        blad = ex
                                    Finally
                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            f.Dispose()
                                        Next
                                    End Try
                                End Sub)
        watek.SetApartmentState(ApartmentState.STA)
        watek.Start()
        watek.Join()
        If blad IsNot Nothing Then Throw New Exception(blad.Message, blad)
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

    ''' <summary>A key pressed while the form has the focus.</summary>
    Public Sub Klawisz(ByVal forma As Control, ByVal klawisz As Keys)
        Wywolaj(forma, "OnKeyDown", New KeyEventArgs(klawisz))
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
    ''' Answers every message box that opens on this thread with the button of that text and keeps
    ''' their messages.
    ''' </summary>
    Public Function Odpowiadaj(ByVal przycisk As String) As List(Of String)
        Dim wiadomosci As New List(Of String)
        Dim zegar As New System.Windows.Forms.Timer With {.Interval = 20}
        AddHandler zegar.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                           wiadomosci.Add(Pole(f, "msgbox_text"))
                                           f.Controls.OfType(Of Button)().First(Function(b) b.Text = przycisk).PerformClick()
                                       End If
                                   Next
                               End Sub
        zegar.Start()
        Return wiadomosci
    End Function
End Module
