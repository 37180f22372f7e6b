Imports System.Threading

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The menu item behind one of the 16 radio buttons, paired the way SetAviSynthMenuText pairs
    ''' them: group index = category, button index = item. Nothing for any other button.
    ''' </summary>
    Function GetAviSynthMenuItem(ByVal rb As RadioButton) As AviSynthMenu.Category.Item
        For catIndex = 0 To _AviSynthMenuCategories.Count - 1
            Dim itemIndex = Array.IndexOf(DirectCast(_AviSynthMenuCategories(catIndex), RadioButton()), rb)
            If itemIndex >= 0 Then Return s.AviSynthMenu.Categories(catIndex).Items(itemIndex)
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Refills clbSubtitles from p.Subtitles, checked where Enabled.
    ''' </summary>
    Sub LoadSubtitles()
        _Block_clbSubtitles_ItemCheck = True
        clbSubtitles.Items.Clear()

        For Each i As Subtitle In p.Subtitles
            clbSubtitles.Items.Add(i, i.Enabled)
        Next

        ' Mono's Add paints the new item at once, before it sets its tick, and not again after.
        clbSubtitles.Invalidate()

        _Block_clbSubtitles_ItemCheck = False
    End Sub

    ''' <summary>
    ''' Runs work on a worker thread while the modal wait form keeps the UI responsive; work closes
    ''' the wait form (WaitForm._IsActiv = False) when it ends.
    ''' </summary>
    Sub RunBehindWaitForm(ByVal work As ThreadStart)
        Dim t As New Thread(work)
        t.Start()
        _FormWait = New WaitForm()
        _FormWait.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs CompTest behind the wait form, as tbSource_TextChanged runs CreateFiles; CompTest
    ''' closes the wait form when it ends. Called from CreateFiles' own worker thread, whose wait
    ''' form is already up, it runs CompTest there directly.
    ''' </summary>
    <VBLib.GridSpace.Name("Start the compressibility check")> _
    Sub StartCompTest()
        If InvokeRequired Then
            CompTest()
        Else
            RunBehindWaitForm(AddressOf CompTest)
        End If
    End Sub

    ''' <summary>
    ''' Writes the scripts and opens the movie script in the program set as s.ExternalPreview.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the external preview")> _
    Sub OpenExternalPreview()
        g.WriteAVSScripts(False, "")

        Try
            Process.Start(s.ExternalPreview, """" & Filepath.GetDir(p.Source) & p.Name & ".avs""")
        Catch ex As Exception
            MessageBoxHelp.Show(s.ExternalPreview & vbCrLf & vbCrLf & ex.ToString, Res("DVX Error"), MessageBoxIcon.Error)
        End Try
    End Sub
    Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' FormMain_Closing saves the position, so the window opens where it was left.
        s.WindowPositions.Restore(Me, WindowPositions.Mode.Position)
    End Sub

    <VBLib.GridSpace.Name("Exit")> _
    Public Sub ExitDVX()
        Close()
    End Sub

    <VBLib.GridSpace.Name("Translation Editor")> _
    Public Sub OpenTranslationEditor()
        Dim f As New TranslationEditor
        f.ShowDialog()
    End Sub

    <VBLib.GridSpace.Name("Help")> _
    Public Sub OpenHelp(<VBLib.GridSpace.Name("Page")> ByVal page As String)
        g.ShowHelp(page)
    End Sub

    ''' <summary>
    ''' Starts a command line, a folder, a link or a document after solving its macros.
    ''' </summary>
    <VBLib.GridSpace.Name("Execute")> _
    Public Sub Execute(<VBLib.GridSpace.Name("Command Line")> ByVal commandline As String)
        ProcessHelp.Start(g.SolveMacros(commandline))
    End Sub

    ''' <summary>
    ''' Shows a text embedded in DVX, e.g. DVX.Changelog.txt, in InfoForm.
    ''' </summary>
    <VBLib.GridSpace.Name("Info Dialog")> _
    Public Sub OpenInfoDialog(<VBLib.GridSpace.Name("Resource")> ByVal resource As String, _
                              <VBLib.GridSpace.Name("Title")> ByVal title As String)
        Dim f As New InfoForm
        Dim sr As New IO.StreamReader(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(resource))
        f.tb.Text = StringHelp.FixBreak(g.SolveMacros(sr.ReadToEnd))
        sr.Close()
        f.Text = g.SolveTranslateMacro(title)
        f.ShowDialog()
    End Sub

    <VBLib.GridSpace.Name("Support Dialog")> _
    Public Sub OpenSupportForm(<VBLib.GridSpace.Name("Topic")> ByVal topic As String)
        Dim f As New SupportForm
        f.cb.Text = g.SolveTranslateMacro(topic)
        f.ShowDialog()
    End Sub

End Class
