Imports System.IO
Imports System.Linq

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Action > Decrypt: DVD Decrypter copies the DVD into a folder (the default target folder, in a
    ''' folder named after the DVD when it is created automatically, or the one chosen in
    ''' DecryptForm), then the copied VOBs are opened as the source; FindFiles reads the stream and
    ''' chapter information written beside them.
    ''' </summary>
    <Name("Decrypt")> _
    Public Sub StartDecrypting()
        ' As when opening a source: a new DVD starts from the standard project.
        If p.Source <> "" AndAlso Not OpenProfile(Paths.SettingsDir.Path & "Standard.dvx", False) Then Exit Sub

        ' The first optical drive holding a disc; without one DVD Decrypter reads the drive it is
        ' set to.
        Dim drive = DriveInfo.GetDrives.FirstOrDefault(Function(i) i.DriveType = DriveType.CDRom AndAlso i.IsReady)
        If drive IsNot Nothing Then p.VolumeName = drive.VolumeLabel

        Dim dir = p.DecryptDefaultTargetDir

        If dir <> "" AndAlso p.DecryptCreateTargetDirAuto AndAlso p.VolumeName <> "" Then
            dir = DirPath.AppendSeparator(dir) & p.VolumeName
        End If

        If p.DecryptShowDialog OrElse dir = "" Then
            Dim f As New DecryptForm
            f.tbTargetDir.Text = dir
            f.cbDecryptDemuxAudio.Checked = p.DecryptDemuxAudio
            If f.ShowDialog() <> DialogResult.OK Then Exit Sub
            dir = f.tbTargetDir.Text
        End If

        If dir = "" Then Exit Sub
        If Not Directory.Exists(dir) Then DirectoryHelp.Create(dir)

        ' A trailing separator before the closing quote would escape the quote.
        ProcessHelp.Start("""" & Paths.GetPath("DVD Decrypter") & """ /MODE IFO" &
                          If(drive Is Nothing, "", " /SRC """ & drive.Name.TrimEnd("\"c, "/"c) & """") &
                          " /DEST """ & Filepath.TrimSeparator(dir) & """" &
                          If(p.DecryptDemuxAudio, " /DEMUX", "") & If(p.DecryptStartAuto, " /START", "") & " /CLOSE",
                          True, s.ProcessPriority)

        ' The copied VOBs are the source files (DVDs name them in capitals).
        Dim vobs = DirectoryHelp.GetFilePaths(dir, "*.vob", "*.VOB")

        If vobs.Count > 0 Then
            p.SourceFiles.SetRange(vobs)
            LoadIfProfile(vobs(0))
        End If
    End Sub
End Class
