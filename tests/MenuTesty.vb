Imports Snake_TorroRen.cba.pl.My

''' <summary>
''' Checks the menu's five buttons and that the level editor opens from it.
''' </summary>
Public Class MenuTesty
    <Fact>
    Public Sub MenuStartujeIOtwieraKreator()
        NaWatkuUI(Sub()
                      ' Building MyApplication and calling its OnCreateMainForm by reflection
                      ' yields the menu without starting the application's message loop; MainForm
                      ' is read by reflection too, as it is not public.
                      Dim aplikacja As New MyApplication()
                      Wywolaj(aplikacja, "OnCreateMainForm")
                      Dim menu As menuForma = GetType(MyApplication).GetProperty("MainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(aplikacja)
                      menu.Show()
                      Assert.Equal({"Jeden gracz", "Dwóch graczy", "Gra z uzyciem TCP/IP", "Kreator poziomów", "Sterowanie"},
                                   {menu.Button1.Text, menu.Button2.Text, menu.Button3.Text, menu.Button4.Text, menu.Button5.Text})
                      Assert.True(menu.LinkLabel1.Visible)
                      menu.Button4.PerformClick()
                      Assert.True(MyProject.Forms.kreatorPoziomow.Visible)
                      Assert.False(menu.Visible)
                  End Sub)
    End Sub
End Class
