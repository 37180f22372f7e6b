Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    <VBLib.GridSpace.Name("Open a project")> _
    Public Sub OpenDVXProjectFile()
        Dim d As New OpenFileDialog
        d.Filter = FileDialogFilter.GetDVXProject()
        d.InitialDirectory = GetProjectDir()

        If d.ShowDialog() = DialogResult.OK Then OpenProfile(d.FileName)
    End Sub

    <VBLib.GridSpace.Name("Save the project")> _
    Public Sub SaveDVXProjectFile()
        ShowSaveDialog()
    End Sub

    <VBLib.GridSpace.Name("Load the standard project")> _
    Public Sub LoadStandardDVXProjectFile()
        OpenProfile(Paths.SettingsDir.Path & "Standard.dvx")
    End Sub

    ''' <summary>
    ''' Saves the current settings as the template every new source starts from. What belongs to
    ''' the loaded source is left out, as a new project has it; otherwise the next source would
    ''' inherit the file list, the source data (which stops it being prepared), target and audio
    ''' files. The current project itself stays as it is and unsaved.
    ''' </summary>
    <VBLib.GridSpace.Name("Save the standard project")> _
    Public Sub SaveStandardDVXProjectFile()
        Dim standard = DirectCast(ObjectHelp.GetClone(p), DVXProject)
        Dim fresh As New DVXProject
        fresh.Init()

        For Each i In New String() {"Already", "Audiostreams", "Chapters", "Comresibility", "CreditsStart", _
            "CropBottom", "CropLeft", "CropRight", "CropTop", "Files", "FilesKB", "Name", "Source", _
            "Source169", "SourceFiles", "SourceFrames", "SourceHeight", "SourceRate", "SourceSeconds", _
            "SourceWidth", "Subtitles", "TargetPath", "TargetSeconds", "VolumeName"}

            Dim f = GetType(DVXProject).GetField(i)
            f.SetValue(standard, f.GetValue(fresh))
        Next

        For Each i In New AudioSettings() {standard.Audio0, standard.Audio1}
            i.ClearSubStream()
            i.File = ""
            i.Subtitle = ""
            i.Skew = 0
        Next

        FieldSerialization.Serialize(standard, Paths.SettingsDir.Path & "Standard.dvx")
    End Sub

    ''' <summary>
    ''' Writes a new project with the defaults of DVXProject.Init as standard project and loads it.
    ''' </summary>
    <VBLib.GridSpace.Name("Reset the standard project")> _
    Public Sub ResetStandardProject()
        Dim standard As New DVXProject
        standard.Init()
        FieldSerialization.Serialize(standard, Paths.SettingsDir.Path & "Standard.dvx")
        LoadStandardDVXProjectFile()
    End Sub

    Private ToolbarMenu As ToolbarButtonMenuProvider

    Sub MainForm_Load_Toolbar(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        LinkToolbarButtons()
    End Sub

    ''' <summary>
    ''' Links each toolbar button to the main menu item that runs the same target, so a click on
    ''' the button clicks that item. To be called again after the menu is rebuilt.
    ''' </summary>
    Sub LinkToolbarButtons()
        If ToolbarMenu Is Nothing Then ToolbarMenu = New ToolbarButtonMenuProvider

        Dim targets As New Hashtable
        targets(tbbOpenProject) = "OpenDVXProjectFile"
        targets(tbbSaveProject) = "SaveDVXProjectFile"
        targets(tbbDecrypt) = "StartDecrypting"
        targets(tbbCrop) = "OpenCropDialog"
        targets(tbbAviSynthEditor) = "OpenAviSynthEditor"
        targets(tbbPreview) = "OpenPreview"
        targets(tbbCompTest) = "StartCompTest"
        targets(tbbEncoder) = "OpenEncoderDialog"
        targets(tbbOptions) = "OpenOptionsDialog"
        targets(tbbJobs) = "OpenJobsDialog"
        targets(tbbHelp) = "OpenHelp"

        For Each button As ToolBarButton In targets.Keys
            Dim link As MenuItem = Nothing

            For Each i As DictionaryEntry In GenericMenuItems
                If DirectCast(i.Value, VBLib.MenuSpace.GenericMenuItem).MethodName = CStr(targets(button)) Then
                    link = DirectCast(i.Key, MenuItem)
                End If
            Next

            ToolbarMenu.SetMenuItem_ToolbarButtonMenuProvider(button, link)
        Next
    End Sub
End Class
