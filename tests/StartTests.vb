Imports Microsoft.Win32
Imports DVX.OOP

Public Class StartTests

    <Fact()> Public Sub FirstStartAsksForTheLanguageThenOpensTheMainWindow()
        DVXApp.Run(GetType(StartTests), NameOf(FirstStartBody))
    End Sub

    Public Shared Sub FirstStartBody()
        DVXApp.Start("")
        ' WaitForForm blocks until the setup form appears. Its controls are then reached only
        ' through setup.Invoke.
        Dim setup As DVX.SetupForm = DVXApp.WaitForForm(Of DVX.SetupForm)()
        setup.Invoke(Sub()
                         ' English must be among the offered languages. OK is clicked with the
                         ' preselected choice.
                         Assert.Contains("English", DVXApp.Ctl(Of ComboBox)(setup, "cbLanguage").Items.Cast(Of String))
                         DVXApp.Ctl(Of Button)(setup, "bnOK").PerformClick()
                     End Sub)
        ' The main window is only waited for after the setup dialog has been confirmed.
        DVXApp.WaitForMain()
        DVXApp.UI(Sub()
                      Assert.True(g.Main.Visible)
                      ' The & that marks an access key is stripped, so "&Action" compares as
                      ' "Action".
                      Assert.Contains("Action", g.Main.Menu.MenuItems.Cast(Of MenuItem).Select(Function(i) i.Text.Replace("&", "")))
                      Assert.True(DVXApp.Ctl(Of ToolBar)(g.Main, "tb").Buttons.Count > 10)
                      Assert.True(g.Calculator.Visible)
                  End Sub)
    End Sub

    ''' <summary>
    ''' The two bodies run in order. The second relies on the settings, registry values and
    ''' environment variable written by the first.
    ''' </summary>
    <Fact()> Public Sub ExitSavesTheSettingsAndTheNextStartKeepsThem()
        DVXApp.Run(GetType(StartTests), NameOf(ExitBody))
        DVXApp.Run(GetType(StartTests), NameOf(SecondStartBody))
    End Sub

    Public Shared Sub ExitBody()
        DVXApp.Start()
        ' DVXApp.UI returns an Object, so the Location read back is cast to a Point and compared
        ' later.
        Dim where As Point = CType(DVXApp.UI(Function()
                                                 g.Main.Location = New Point(120, 90)
                                                 Return g.Main.Location
                                             End Function), Point)
        ' The position is carried to SecondStartBody as "X,Y", for example "120,90".
        Environment.SetEnvironmentVariable("DVX_TEST_WHERE", where.X & "," & where.Y)
        ' The folder is read while the program is still running, before ExitProgram.
        Dim settingsDir As String = Paths.SettingsDir.Path
        ' Language is blanked before exit, so reading "English" afterwards shows that exit writes
        ' it back.
        Registry.LocalMachine.CreateSubKey("Software\DVX").SetValue("Language", "")
        DVXApp.ExitProgram()

        Assert.True(IO.File.Exists(settingsDir & "Settings.dat"))
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\DVX")
        Assert.Equal("English", key.GetValue("Language"))
        ' CorrectClosed must read "close" after a normal exit.
        Assert.Equal("close", key.GetValue("CorrectClosed"))
    End Sub

    Public Shared Sub SecondStartBody()
        ' No setup dialog this time: the main window opens where it was left.
        DVXApp.StartAgain()
        ' Both sides are built as "X,Y" strings, so they match only if the window kept its exact
        ' position.
        Assert.Equal(Environment.GetEnvironmentVariable("DVX_TEST_WHERE"), DVXApp.UI(Function() g.Main.Left & "," & g.Main.Top))
    End Sub

    <Fact()> Public Sub CommandLineHelp()
        ' This test only seeds the setup and checks the command-line help, with no DVXApp.Run
        ' body.
        DVXApp.Seed()
        DVXApp.ConfirmCommandLineHelp()
    End Sub

    <Fact()> Public Sub FileArgumentOpensTheProject()
        DVXApp.Run(GetType(StartTests), NameOf(SaveProjectBody))
        ' The path is quoted so that a folder containing spaces stays a single argument.
        Dim dvx As Process = DVXApp.StartProcess("""" & Environment.GetEnvironmentVariable("DVX_TEST_PROJECT") & """")
        Try
            ' The window title must name the project. Finally kills the process even if the wait
            ' fails.
            DVXApp.WaitForWindow("DVX - arg.dvx")
        Finally
            dvx.Kill()
        End Try
    End Sub

    Public Shared Sub SaveProjectBody()
        DVXApp.Start()
        Dim path As String = Paths.SettingsDir.Path & "arg.dvx"
        Environment.SetEnvironmentVariable("DVX_TEST_PROJECT", path)
        DVXApp.UI(Sub()
                      ' Loading a project checks the required packages first: blank files stand in.
                      For Each package As DVX.Package In Paths.GetPackages()
                          ' Only required packages with no stored path get an empty file of their
                          ' own file name in the settings folder, which is then set as their path.
                          If package.IsRequired AndAlso package.GetPath(False) = "" Then
                              IO.File.WriteAllText(Paths.SettingsDir.Path & package.Filename, "")
                              package.SetPath(Paths.SettingsDir.Path & package.Filename)
                          End If
                      Next
                      s.WarningWrongPrograms = False
                      ' The project is saved while the program runs, and ExitProgram follows once
                      ' the UI call returns.
                      g.Main.SaveProfile(path)
                  End Sub)
        DVXApp.ExitProgram()
    End Sub

End Class
