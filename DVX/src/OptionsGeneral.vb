' Builds a settings page that fills its controls from the project's file list, burner command line
' and container list. It lets the user add or remove files and keeps two checkboxes mutually
' exclusive. On OK it writes the files and command line back, recalculates file sizes and
' retargets the main form's target text to the chosen container.
Imports System.ComponentModel

<ToolboxItemAttribute(False)> _
Public Class OptionsGeneral
    Inherits SettingsBase

    Sub New()
        MyBase.New()

        InitializeComponent()

        cbBurnerCl.Items.AddRange(OOP.s.LastBurnCommandlines.ToArray)
        lbFiles.Items.AddRange(OOP.p.Files.ToArray)
        cbBurnerCl.Text = OOP.p.BurnerCL

        'add all containers to the combobox
        cbContainer.Items.AddRange(OOP.s.Containers.ToArray())
    End Sub

    Private Sub bAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bAdd.Click
        Dim d As New OpenFileDialog

        d.Multiselect = True
        d.InitialDirectory = OOP.s.GetString("InitDirFiles")
        d.ShowDialog()

        ' A cancelled dialog leaves FileNames empty, so neither the remembered directory nor the
        ' list changes.
        If d.FileNames.Length > 0 Then
            ' The folder of the first selected file becomes the start folder for the next add.
            OOP.s.SetString("InitDirFiles", Filepath.GetDir(d.FileName))
            lbFiles.Items.AddRange(d.FileNames)
        End If
    End Sub

    Private Sub bRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRemove.Click
        ListBoxHelp.DeleteSelectedItem(lbFiles)
    End Sub

    Private Sub cbXCD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbXCD.CheckedChanged
        ' Unchecking cbSplit raises its handler again, but that handler does nothing on False, so
        ' the two boxes don't bounce.
        If cbXCD.Checked Then cbSplit.Checked = False
    End Sub

    Private Sub cbSplit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSplit.CheckedChanged
        If cbSplit.Checked Then cbXCD.Checked = False
    End Sub

    Private Sub General_OK() Handles Me.OK

        ' With no target path, the main form's target text is left as it was.
        If OOP.p.TargetPath <> "" Then
            OOP.g.Main.tbTarget.Text = Filepath.GetDirAndName(OOP.p.TargetPath) + "." + cbContainer.Text
        End If

        OOP.p.Files.SetRange(lbFiles.Items)

        Calc.CalcFilesKBytes()
        OOP.p.BurnerCL = cbBurnerCl.Text
        OOP.s.LastBurnCommandlines.UpdateMostRecent(cbBurnerCl.Text)
    End Sub
End Class
