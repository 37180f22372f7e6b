''' <summary>
''' Options page for extra settings. The constructor calls CDRDAO.Init before filling the drive and
''' driver lists from OOP.s and offering the drive letters D to K. Simulate asks for confirmation
''' and then runs CDRDAO in simulate mode against the test TOC file in its directory, using the
''' selected device and driver. The external preview box is filled from a file dialog, opened either
''' by its button or by double-clicking the box.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class SettingsExtras
    Inherits SettingsBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        CDRDAO.Init()
        cbDrives.Items.AddRange(OOP.s.CDDrives.ToArray)
        cbDrivers.Items.AddRange(OOP.s.CDDrivers.ToArray)
        cbNeroDrivename.Items.AddRange(New String() {"D", _
                                                      "E", _
                                                      "F", _
                                                      "G", _
                                                      "H", _
                                                      "I", _
                                                      "J", _
                                                      "K"})
    End Sub

    Private Sub bSimulate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bSimulate.Click
        Dim reply As DialogResult
        reply = MessageBox.Show(OOP.Res("ResSimulate"), OOP.Res("Test"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If reply = DialogResult.OK Then
            Dim command As String
            ' Device is the text before ": " in the drive entry. Driver is the text after the last
            ' "|", or the whole text when there is none, because LastIndexOf returns -1 and Mid
            ' then starts at 1.
            command = """" & Paths.GetPath("CDRDAO") & """ simulate --device " & StringHelp.GetLeft(cbDrives.Text, ": ") & " --driver " & Mid(cbDrivers.Text, cbDrivers.Text.LastIndexOf("|") + 2) & " """ & Filepath.GetDir(Paths.GetPath("CDRDAO")) & "testtocs\t1.toc"""
            ' When the driver text is exactly "auto", the option is removed so the command names
            ' no driver.
            command = command.Replace(" --driver auto", "")

            ProcessHelp.Start(command)
        End If
    End Sub

    Private Sub bExternalPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bExternalPreview.Click

        Dim opfile As New OpenFileDialog
        opfile.Filter = FileDialogFilter.GetExecutable
        opfile.ShowDialog()
        ' A cancelled dialog leaves FileName empty, which keeps the existing path.
        If opfile.FileName <> "" Then
            tbExternalPreview.Text = opfile.FileName
        End If

    End Sub
    Private Sub tbExternalPreview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbExternalPreview.DoubleClick
        ' Double-clicking the box opens the same executable picker as its button.
        bExternalPreview.PerformClick()
    End Sub
End Class
