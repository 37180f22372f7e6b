Imports DVX.OOP

Public Class HelpTests

    ''' <summary>
    ''' The three bodies run in separate program runs and must keep this order, because
    ''' StartInGermanBody checks what the two edits before it saved; the Finally block puts both
    ''' language files back even when an assertion fails.
    ''' </summary>
    <Fact()> Public Sub TranslationEditorSavesEnglishAndASecondLanguage()
        Dim english As String = DVXApp.BinDir & "Languages/English.txt"
        Dim german As String = DVXApp.BinDir & "Languages/German.txt"
        ' The original texts are read before any run so the edits can be undone afterwards.
        Dim kept As String = IO.File.ReadAllText(english)
        Dim keptGerman As String = IO.File.ReadAllText(german)
        Try
            DVXApp.Run(GetType(HelpTests), NameOf(EditEnglishBody))
            Assert.Contains("ResOK = Changed in English", IO.File.ReadAllText(english))
            DVXApp.Run(GetType(HelpTests), NameOf(EditGermanBody))
            Assert.Contains("Source File = Quelle", IO.File.ReadAllText(german))
            DVXApp.Run(GetType(HelpTests), NameOf(StartInGermanBody))
        Finally
            IO.File.WriteAllText(english, kept)
            IO.File.WriteAllText(german, keptGerman)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Translation Editor from the main menu, fills in the key and English text, sets the
    ''' translation, then clicks Set and OK.
    ''' </summary>
    Private Shared Sub Edit(ByVal key As String, ByVal english As String, ByVal translation As String)
        Dim r = DVXApp.Dialog(Of DVX.TranslationEditor)(Sub() CodecTests.FindItem(CodecTests.MainMenu, "Translation Editor...").PerformClick(),
                                                        Sub(f)
                                                            f.tbKey.Text = key
                                                            f.tbEnglish.Text = english
                                                            ' The translation box is expected to be enabled only
                                                            ' when a translation is passed: EditEnglishBody
                                                            ' passes "" and the program runs in English, while
                                                            ' EditGermanBody passes "Quelle" after German was
                                                            ' chosen.
                                                            Assert.Equal(translation <> "", f.tbTranslation.Enabled)
                                                            f.tbTranslation.Text = translation
                                                            f.bSet.PerformClick()
                                                            f.bOK.PerformClick()
                                                        End Sub)
        ' The editor's loop has ended, so what follows reaches the main window.
        DVXApp.WaitFor(Function() r.IsCompleted)
    End Sub

    Public Shared Sub EditEnglishBody()
        DVXApp.Start()
        Edit("ResOK", "Changed in English", "")
    End Sub

    ''' <summary>
    ''' German, chosen on the first start, then translated; the restart shows the translation, and
    ''' keys not translated show their English text.
    ''' </summary>
    Public Shared Sub EditGermanBody()
        ' This start brings up the setup form, which is awaited next.
        DVXApp.Start("")
        Dim setup As DVX.SetupForm = DVXApp.WaitForForm(Of DVX.SetupForm)()
        ' The controls are touched inside Invoke so the work runs on the form's own thread.
        setup.Invoke(Sub()
                         DVXApp.Ctl(Of ComboBox)(setup, "cbLanguage").SelectedItem = "German"
                         DVXApp.Ctl(Of Button)(setup, "bnOK").PerformClick()
                     End Sub)
        DVXApp.WaitForMain()
        ' Here the key is given no English text, only the German one.
        Edit("Source File", "", "Quelle")
        DVXApp.ExitProgram()
    End Sub

    Public Shared Sub StartInGermanBody()
        ' StartAgain reuses the settings of the previous run, so German stays chosen.
        DVXApp.StartAgain()
        ' The label shows the translation with a colon added.
        Assert.Equal("Quelle:", DVXApp.UI(Function() DVXApp.Ctl(Of Label)(g.Main, "lSource").Text))
        ' ResOK has no German text, so it falls back to the English text changed in
        ' EditEnglishBody.
        Assert.Equal("Changed in English", DVXApp.UI(Function() Res("ResOK")))
    End Sub

    <Fact()> Public Sub ChangelogAndInfoShowTheirTexts()
        DVXApp.Run(GetType(HelpTests), NameOf(ChangelogBody))
    End Sub

    Public Shared Sub ChangelogBody()
        DVXApp.Start()
        ' Each entry holds the menu item text, the expected window title and a text the box must
        ' contain.
        For Each item As String() In New String()() {New String() {"Changelog...", "Changelog", "2026-12-15"}, _
                                                     New String() {"Info...", "Info", "DVX " & Application.ProductVersion}}
            DVXApp.ClickMenu("Help", item(0))
            Dim f As DVX.InfoForm = DVXApp.WaitForForm(Of DVX.InfoForm)()
            f.Invoke(Sub()
                         Assert.Equal(item(1), f.Text)
                         Assert.Contains(item(2), DVXApp.Ctl(Of TextBox)(f, "tb").Text)
                         f.Close()
                     End Sub)
            ' The loop waits until this form is hidden before opening the next menu item.
            DVXApp.WaitFor(Function() Not f.Visible)
        Next
    End Sub

    <Fact()> Public Sub SupportTopicsAndFoldersReachTheOpener()
        DVXApp.Run(GetType(HelpTests), NameOf(SupportBody))
    End Sub

    Public Shared Sub SupportBody()
        ' The returned path names a file where opened targets are recorded, one per line ending in
        ' a line feed.
        Dim opened As String = DVXApp.RecordOpened()
        DVXApp.Start()
        DVXApp.ClickMenu("Support", "Donate")
        Dim f As DVX.SupportForm = DVXApp.WaitForForm(Of DVX.SupportForm)()
        f.Invoke(Sub()
                     Dim rtb As RichTextBox = DVXApp.Ctl(Of RichTextBox)(f, "rtb")
                     Assert.Equal(Res("ResSupportDonate"), rtb.Text)
                     ' The private handler is called through reflection, passing a link as if it
                     ' had been clicked in the RichTextBox.
                     f.GetType.GetMethod("rtb_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                         .Invoke(f, New Object() {rtb, New LinkClickedEventArgs("http://www.videotools.example/dvx")})
                     f.Close()
                 End Sub)
        ' Setting the source gives the Source File Directory item a folder to open.
        DVXApp.UI(Sub() p.Source = "/tmp/dvx-source/movie.vob")
        DVXApp.ClickMenu("Extras", "Directories", "Source File Directory")
        ' Opening happens after the menu returns, so the record file is polled until the folder
        ' appears.
        DVXApp.WaitFor(Function() IO.File.ReadAllText(opened).Contains("/tmp/dvx-source" & vbLf))
        Assert.Contains("http://www.videotools.example/dvx" & vbLf, IO.File.ReadAllText(opened))
    End Sub

    <Fact()> Public Sub HelpContentFindsTheEnglishHelpFile()
        DVXApp.Run(GetType(HelpTests), NameOf(HelpBody))
    End Sub

    Public Shared Sub HelpBody()
        DVXApp.Start()
        Dim chm As String = Paths.SettingsDir.Path & "DVX Help English.chm"
        ' An empty file is enough, because only the path it resolves to is checked.
        IO.File.WriteAllText(chm, "")
        DVXApp.UI(Sub() Paths.GetPackage("DVX Help").SetPath(chm))
        ' ClickMenu returns an IAsyncResult; WaitOne blocks until the menu action has finished.
        DVXApp.ClickMenu("Help", "Content...").AsyncWaitHandle.WaitOne()
        Assert.Equal(chm, DVXApp.UI(Function() Paths.GetPath("DVX Help")))
    End Sub

End Class
