Public Class StartTests

    <Fact()> Public Sub MainWindowOpensWithMenuToolbarAndCalculator()
        DVXApp.Run(GetType(StartTests), NameOf(MainWindowBody))
    End Sub

    Public Shared Sub MainWindowBody()
        DVXApp.Start()
        DVXApp.UI(Sub()
                      Assert.True(DVX.OOP.g.Main.Visible)
                      Assert.True(DVX.OOP.g.Main.Menu.MenuItems.Count > 3)
                      Assert.True(DVX.OOP.g.Calculator.Visible)
                  End Sub)
    End Sub

    <Fact()> Public Sub SecondStartInAnotherDomain()
        DVXApp.Run(GetType(StartTests), NameOf(MainWindowBody))
    End Sub

End Class
