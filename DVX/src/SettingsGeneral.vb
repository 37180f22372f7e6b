''' <summary>
''' General application settings: UI language (kept in g.Language, stored in the registry on exit,
''' used after a restart), help language, priority of started programs, the AviSynth menu's
''' "only the selected script" choice and the window titles hidden while encoding.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class SettingsGeneral
    Inherits SettingsBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Items are filled before the base Init binds settings, so the stored priority is found in
        ' the list. Languages are the ones SetupForm offers.
        cbLanguage.Items.AddRange(SetupForm.GetLanguages.ToArray)
        cbLanguage.Text = OOP.g.Language

        For Each i As ProcessPriorityClass In [Enum].GetValues(GetType(ProcessPriorityClass))
            cbProcessPriority.Items.Add(i)
        Next

        tbWindowsToHide.Text = OOP.s.WindowsToHide.Join(Environment.NewLine)
    End Sub

    Private Sub General_OK() Handles Me.OK
        If cbLanguage.Text <> "" AndAlso cbLanguage.Text <> OOP.g.Language Then
            OOP.g.Language = cbLanguage.Text
            Form.Restart = True
        End If

        SettingsFiles.SetLines(OOP.s.WindowsToHide, tbWindowsToHide.Text)
    End Sub
End Class
