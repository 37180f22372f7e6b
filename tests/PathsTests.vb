Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Reflection
Imports DVX

''' <summary>
''' Extras > Paths: the status of the packages, searching, downloading and installing them, and the
''' settings folder; and the package check before an encode.
''' </summary>
Public Class PathsTests

    <Fact()> Public Sub PathsDialogListsEveryPackageWithItsStatus()
        DVXApp.Run(GetType(PathsTests), NameOf(ListBody))
    End Sub

    Public Shared Sub ListBody()
        DVXApp.Start()
        Dim opener = DVXApp.RecordOpened()
        Dim dir = DVXApp.NewDir("dvx-paths-")
        DVXApp.UI(Sub()
                      Locate("Mode 2 CDMaker", dir)
                      Locate("ProjectX", dir, "0.81.5")
                      Locate("RV10 Plugin", dir)
                  End Sub)
        Dim pf = OpenPaths()
        Assert.Equal(30, CInt(DVXApp.UI(Function() DVXApp.Ctl(Of ListBox)(pf, "lbPaths").Items.Count)))

        Dim located = Status(pf, "Mode 2 CDMaker")
        Assert.Equal("Everything OK", Entry(located, "Status"))
        Assert.Equal(dir & "mode2cdmaker.exe", Entry(located, "Path"))
        Assert.Equal("1.5.1", Entry(located, "Used Version"))

        Dim wrongVersion = Status(pf, "ProjectX")
        Assert.Equal("0.81.7", Entry(wrongVersion, "Required Version"))
        Assert.Equal("0.81.5", Entry(wrongVersion, "Used Version"))

        ' A DVX plug-in works only from DVX's plug-in folder.
        Assert.Equal("The file must be located in the following directory: " & Paths.PluginsDir,
                     Entry(Status(pf, "RV10 Plugin"), "Status"))

        Dim unlocated = Status(pf, "AviSynth")
        Assert.Equal("The file couldn't be located.", Entry(unlocated, "Status"))
        Assert.Equal("Yes", Entry(unlocated, "Required by the current project"))

        DVXApp.UI(Sub() DVXApp.Ctl(Of Button)(pf, "bWeb").PerformClick())
        DVXApp.WaitFor(Function() IO.File.ReadAllText(opener).Contains("http://www.avisynth.org"), 10)
        Close(pf)
    End Sub

    <Fact()> Public Sub SearchOfAChosenFolderStoresThePathKeptAfterARestart()
        DVXApp.Run(GetType(PathsTests), NameOf(SearchBody))
        DVXApp.Run(GetType(PathsTests), NameOf(AfterRestartBody))
    End Sub

    Public Shared Sub SearchBody()
        DVXApp.Start()
        Dim dir = DVXApp.NewDir("dvx-paths-")
        Dim standIn = MakeFile(Paths.GetPackage("BeSweet"), dir & "audio" & IO.Path.DirectorySeparatorChar)
        Dim pf = OpenPaths()
        DVXApp.UI(Sub() DVXApp.Ctl(Of ListBox)(pf, "lbPaths").SelectedItem = Paths.GetPackage("BeSweet"))
        Dim sf As PackageSearchForm = Nothing
        DVXApp.Dialog(Of PackageSearchForm)(Sub() DVXApp.Ctl(Of Button)(pf, "bFastSearch").PerformClick(), Sub(f) sf = f)
        Dim list = DVXApp.Ctl(Of ListView)(sf, "TheListView")
        ' The quick lookups (system and DVX folder) find nothing.
        Assert.Equal("", CStr(DVXApp.UI(Function() String.Join("", list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text)))))

        sf.BeginInvoke(New MethodInvoker(AddressOf DVXApp.Ctl(Of Button)(sf, "bSearch").PerformClick))
        DVXApp.PickFolder(dir, 10)
        DVXApp.WaitFor(Function() CInt(DVXApp.UI(Function() list.Items.Count)) = 1, 10)
        DVXApp.UI(Sub()
                      Assert.Equal(standIn, list.Items(0).SubItems(1).Text)
                      list.Items(0).Selected = True
                      DVXApp.Ctl(Of Button)(sf, "bOK").PerformClick()
                  End Sub)
        Assert.Equal(standIn, Entry(Status(pf, "BeSweet"), "Path"))
        Leave(pf)
        Environment.SetEnvironmentVariable("DVX_TEST_BESWEET", standIn)
        Environment.SetEnvironmentVariable("DVX_TEST_SETTINGS", Nothing)
    End Sub

    ''' <summary>
    ''' DVX started again (in a new AppDomain, as a new process would) on the same registry.
    ''' </summary>
    Public Shared Sub AfterRestartBody()
        DVXApp.StartAgain()
        DVXApp.UI(Sub()
                      Dim besweet = Environment.GetEnvironmentVariable("DVX_TEST_BESWEET")
                      Dim settings = Environment.GetEnvironmentVariable("DVX_TEST_SETTINGS")
                      If besweet <> "" Then Assert.Equal(besweet, Paths.GetPackage("BeSweet").GetPathDirect())
                      If settings <> "" Then
                          Assert.Equal(settings, Paths.SettingsDir.Path)
                          Assert.True(IO.File.Exists(settings & "Settings.dat"))
                          Assert.Equal("3128", OOP.s.ProxyPort)
                      End If
                  End Sub)
    End Sub

    <Fact()> Public Sub DownloadThroughTheProxyUnpacksTheZipAndLocatesThePackage()
        DVXApp.Run(GetType(PathsTests), NameOf(DownloadBody))
    End Sub

    Public Shared Sub DownloadBody()
        DVXApp.Start()
        Dim server = StartServer(New List(Of String))
        Try
            Dim pf = OpenPaths()
            DVXApp.UI(Sub() DVXApp.Ctl(Of ListBox)(pf, "lbPaths").SelectedItem = Paths.GetPackage("DVX Help"))
            ' From the local server the download may end, and its dialog close, before it is shown:
            ' the click's return marks the dialog gone.
            Dim click = pf.BeginInvoke(New MethodInvoker(AddressOf DVXApp.Ctl(Of Button)(pf, "bDownload").PerformClick))
            DVXApp.WaitFor(Function() click.IsCompleted, 10)
            ' The zip is saved under the name the dialog's title shows.
            Assert.True(IO.File.Exists(CStr(DVXApp.UI(Function() Paths.DownloadDir)) & "DVX Help English.zip"))

            ' The zip's folder is kept inside the package's folder.
            Dim installed = CStr(DVXApp.UI(Function() Paths.ApplicationDir)) & "DVX Help/DVX Help English/DVX Help English.chm"
            Assert.True(IO.File.Exists(installed))
            Dim st = Status(pf, "DVX Help")
            Assert.Equal("Everything OK", Entry(st, "Status"))
            Assert.Equal(installed, Entry(st, "Path"))
            Close(pf)
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact()> Public Sub RefusedDownloadsInstallNothing()
        DVXApp.Run(GetType(PathsTests), NameOf(RefusedBody))
    End Sub

    Public Shared Sub RefusedBody()
        DVXApp.Start()
        Dim log As New List(Of String)
        Dim server = StartServer(log)
        Try
            ' The server has no BeSweet download.
            Dim pf = OpenPaths()
            DVXApp.UI(Sub() DVXApp.Ctl(Of ListBox)(pf, "lbPaths").SelectedItem = Paths.GetPackage("BeSweet"))
            ' The refusal may be shown above the download dialog before that is active.
            pf.BeginInvoke(New MethodInvoker(AddressOf DVXApp.Ctl(Of Button)(pf, "bDownload").PerformClick))
            DVXApp.WaitFor(Function() Lines(log).Any(Function(l) l IsNot Nothing AndAlso l.Contains("BeSweet.zip") AndAlso l.Contains(" 404 ")), 10)
            ' The refusal is shown, and no empty download is left behind.
            Assert.Contains("404", DVXApp.AnswerMessageBox(DialogResult.OK, seconds:=10))
            Assert.False(IO.File.Exists(CStr(DVXApp.UI(Function() Paths.DownloadDir)) & "BeSweet.zip"))
            Dim df As DownloadForm = DVXApp.WaitForForm(Of DownloadForm)()
            Threading.Thread.Sleep(500)
            DVXApp.UI(Sub()
                          Assert.True(df.Visible)
                          DVXApp.Ctl(Of Button)(df, "bCancel").PerformClick()
                      End Sub)
            Assert.Equal("The file couldn't be located.", Entry(Status(pf, "BeSweet"), "Status"))
            Assert.Empty(IO.Directory.GetFileSystemEntries(CStr(DVXApp.UI(Function() Paths.ApplicationDir))))

            ' DVX itself refuses to download a plug-in over one in its plug-in folder: that is loaded.
            Dim existing = CStr(DVXApp.UI(Function() Paths.PluginsDir)) & "RV10.dll"
            IO.File.WriteAllText(existing, "")
            DVXApp.UI(Sub() DVXApp.Ctl(Of ListBox)(pf, "lbPaths").SelectedItem = Paths.GetPackage("RV10 Plugin"))
            pf.BeginInvoke(New MethodInvoker(AddressOf DVXApp.Ctl(Of Button)(pf, "bDownload").PerformClick))
            Assert.StartsWith("Can't continue until previous versions are removed", DVXApp.AnswerMessageBox(DialogResult.OK, seconds:=10))
            Assert.False(CBool(DVXApp.UI(Function() Application.OpenForms.OfType(Of DownloadForm).Any)))
            Assert.DoesNotContain(Lines(log), Function(l) l IsNot Nothing AndAlso l.Contains("RV10"))
            Close(pf)
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact()> Public Sub SettingsFolderChangedWithCopyIsTheOneDVXStartsFrom()
        DVXApp.Run(GetType(PathsTests), NameOf(SettingsFolderBody))
        DVXApp.Run(GetType(PathsTests), NameOf(AfterRestartBody))
    End Sub

    Public Shared Sub SettingsFolderBody()
        DVXApp.Start()
        Dim opener = DVXApp.RecordOpened()
        Dim newDir = DVXApp.NewDir("dvx-paths-")
        ' The settings of an earlier run are in the old folder.
        DVXApp.UI(Sub()
                      OOP.s.ProxyPort = "3128"
                      FieldSerialization.Serialize(OOP.s, Paths.SettingsDir.Path & "Settings.dat")
                  End Sub)
        Dim pf = OpenPaths()
        Dim lv = DVXApp.Ctl(Of ListView)(pf, "lvDirectories")
        DVXApp.UI(Sub()
                      DVXApp.Ctl(Of TabControl)(pf, "PathsTabControl").SelectedIndex = 1
                      lv.Items(0).Selected = True
                  End Sub)
        pf.BeginInvoke(New MethodInvoker(AddressOf DVXApp.Ctl(Of Button)(pf, "bChange").PerformClick))
        DVXApp.PickFolder(newDir, 10)
        DVXApp.AnswerMessageBox(DialogResult.Yes, seconds:=10)
        DVXApp.WaitFor(Function() CStr(DVXApp.UI(Function() lv.Items(0).SubItems(1).Text)) = newDir, 10)
        Assert.True(IO.File.Exists(newDir & "Settings.dat"))
        DVXApp.UI(Sub() DVXApp.Ctl(Of Button)(pf, "bOpen").PerformClick())
        DVXApp.WaitFor(Function() IO.File.ReadAllText(opener).Contains(newDir), 10)
        Leave(pf)
        Environment.SetEnvironmentVariable("DVX_TEST_BESWEET", Nothing)
        Environment.SetEnvironmentVariable("DVX_TEST_SETTINGS", newDir)
    End Sub

    <Fact()> Public Sub PackageCheckBeforeAnEncodeOpensThePathsDialogOnTheMissingPackage()
        DVXApp.Run(GetType(PathsTests), NameOf(VerifyBody))
    End Sub

    Public Shared Sub VerifyBody()
        DVXApp.Start()
        Dim dir = DVXApp.NewDir("dvx-paths-")
        Dim missing = CType(DVXApp.UI(Function()
                                          For Each i As Package In Paths.GetPackages
                                              If i.IsRequired AndAlso i.Name <> "AviSynth" Then Locate(i.Name, dir)
                                          Next
                                          DVXApp.Ctl(Of Label)(OOP.g.Main, "lblTip").Text = OOP.Res("ResOK")
                                          Return Paths.GetPackage("AviSynth")
                                      End Function), Package)
        Dim click = DVXApp.Dialog(Of PathsForm)(Sub() DVXApp.Ctl(Of Button)(OOP.g.Main, "bNext").PerformClick(),
                                                Sub(f)
                                                    Assert.Same(missing, DVXApp.Ctl(Of ListBox)(f, "lbPaths").SelectedItem)
                                                    f.Close()
                                                End Sub)
        ' The click ends there: no encode settings preview opens.
        DVXApp.WaitFor(Function() click.IsCompleted, 5)
        Assert.Equal(2, CInt(DVXApp.UI(Function() Application.OpenForms.Count)))
    End Sub

    ' Helpers

    ''' <summary>
    ''' A file named like the package's file in dir, whose size or date marks the given version.
    ''' </summary>
    Private Shared Function MakeFile(ByVal pkg As Package, ByVal dir As String, Optional ByVal version As String = Nothing) As String
        If version Is Nothing Then version = pkg.Version
        IO.Directory.CreateDirectory(dir)
        Dim path = dir & pkg.Filename
        Using f = IO.File.Create(path)
            f.SetLength(If(pkg.VersionsSize.Contains(version), CLng(pkg.VersionsSize(version)), 10L))
        End Using
        If pkg.VersionsDate.Contains(version) Then IO.File.SetLastWriteTime(path, CDate(pkg.VersionsDate(version)))
        Return path
    End Function

    ''' <summary>
    ''' Stores the path of a file made for the package, as the paths dialog's search would.
    ''' </summary>
    Private Shared Sub Locate(ByVal name As String, ByVal dir As String, Optional ByVal version As String = Nothing)
        Paths.GetPackage(name).SetPath(MakeFile(Paths.GetPackage(name), dir, version))
    End Sub


    ''' <summary>
    ''' Opens Extras > Paths through the main menu.
    ''' </summary>
    Private Shared Function OpenPaths() As PathsForm
        Dim ret As PathsForm = Nothing
        OpenClick = DVXApp.Dialog(Of PathsForm)(Sub() CodecTests.FindItem(OOP.g.Main.Menu.MenuItems, "Paths...").PerformClick(), Sub(f) ret = f)
        Return ret
    End Function

    Private Shared OpenClick As IAsyncResult

    ''' <summary>
    ''' Closes the paths dialog and, once it is gone, leaves DVX through its main window, which
    ''' saves the settings.
    ''' </summary>
    Private Shared Sub Leave(ByVal pf As PathsForm)
        Close(pf)
        DVXApp.UI(Sub() OOP.g.Main.Close())
    End Sub

    ''' <summary>
    ''' Closes the paths dialog and waits until its loop has ended.
    ''' </summary>
    Private Shared Sub Close(ByVal pf As PathsForm)
        DVXApp.UI(Sub() pf.Close())
        DVXApp.WaitFor(Function() OpenClick.IsCompleted)
    End Sub

    ''' <summary>
    ''' Selects the package in the paths dialog and returns the texts of its status panel: headers
    ''' each followed by their value.
    ''' </summary>
    Private Shared Function Status(ByVal pf As PathsForm, ByVal name As String) As String()
        Return CType(DVXApp.UI(Function()
                                   DVXApp.Ctl(Of ListBox)(pf, "lbPaths").SelectedIndex = -1
                                   DVXApp.Ctl(Of ListBox)(pf, "lbPaths").SelectedItem = Paths.GetPackage(name)
                                   Return DVXApp.Ctl(Of StatusControl)(pf, "StatusControl").Items.OfType(Of StatusControl.TextItem).Select(Function(i) i.Text).ToArray
                               End Function), String())
    End Function

    Private Shared Function Entry(ByVal texts As String(), ByVal header As String) As String
        Return texts(Array.IndexOf(texts, header) + 1)
    End Function

    ''' <summary>
    ''' Starts the download server stand-in as DVX's proxy; the requests it logs go to log.
    ''' </summary>
    Private Shared Function StartServer(ByVal log As List(Of String)) As Process
        Dim psi As New ProcessStartInfo("python3", """" & DVXApp.Root & "stubs/download-server/server.py" & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        Dim server = Process.Start(psi)
        AddHandler server.ErrorDataReceived, Sub(o, e)
                                                 SyncLock log
                                                     log.Add(e.Data)
                                                 End SyncLock
                                             End Sub
        server.BeginErrorReadLine()
        Dim port = server.StandardOutput.ReadLine()
        DVXApp.UI(Sub()
                      OOP.s.ProxyDomain = "127.0.0.1"
                      OOP.s.ProxyPort = port
                  End Sub)
        Return server
    End Function

    Private Shared Function Lines(ByVal log As List(Of String)) As String()
        SyncLock log
            Return log.ToArray
        End SyncLock
    End Function

End Class
