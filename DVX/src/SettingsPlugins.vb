' Settings page that lists every plugin helper in a checked list, checking each one whose name is
' absent from the inactive-plugins setting. On OK the inactive list is rebuilt from the unchecked
' items, and a restart is requested when an item's check state disagrees with whether its plugin
' is loaded. Selecting an item shows its name, version, description and status.
Imports System.Windows.Forms, System.ComponentModel, System.Threading


<ToolboxItem(False)> Partial Public Class SettingsPlugins
    Inherits SettingsBase

    Sub New()
        MyBase.New()

        ' Space-joined snapshot of the inactive plugin names, taken before the list is built.
        mCompare = Join(OOP.s.InactivePlugins.ToArray, " ")

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        For Each p As DVXPluginHelp In DVXPluginHelp.HelpObjects
            If OOP.s.InactivePlugins.Contains(p.InformationInstance.GetName) Then
                clbPlugins.Items.Add(p)
            Else
                clbPlugins.Items.Add(p, True)
            End If
        Next

    End Sub

    Private Sub Plugins_OK() Handles MyBase.OK

        OOP.s.InactivePlugins.Clear()


        For c As Int32 = 0 To clbPlugins.Items.Count - 1
            Dim p As DVXPluginHelp = clbPlugins.Items.Item(c)

            ' Checked while PluginInstance is Nothing, or unchecked while loaded, means the choice
            ' only takes effect after a restart; for example, checking an unloaded plugin sets
            ' Form.Restart.
            If clbPlugins.GetItemChecked(c) = (p.PluginInstance Is Nothing) Then Form.Restart = True

            If Not clbPlugins.GetItemChecked(c) Then
                OOP.s.InactivePlugins.Add(p.InformationInstance.GetName)
            End If
        Next
    End Sub

    Private Sub clbPlugins_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbPlugins.SelectedIndexChanged
        If clbPlugins.SelectedItem IsNot Nothing Then
            Dim mp As DVXPluginHelp = clbPlugins.SelectedItem
            lName.Text = mp.InformationInstance.GetName
            lVersion.Text = mp.InformationInstance.GetVersion
            lDescription.Text = mp.InformationInstance.GetDescription

            If mp.PluginInstance Is Nothing Then
                lStatus.Text = Res("Inactive")
            Else
                lStatus.Text = Res("Active")
            End If
        End If
    End Sub

    Dim mCompare As String

End Class
