' Provides a base settings dialog in which a tree of pages drives which settings control appears
' in the group box. Selecting a node creates that node's page on first use, keeps it on the node,
' and later only makes it visible again. The last selected node text is stored per form Name, and
' SelectLastControl uses it to reselect that node. BindingObject should be set before a page is
' first created, because it is passed to the page's Init.
Imports System.ComponentModel, System.IO, System.Security.Cryptography, System.Text, System.Threading, RegExLib
Imports VB = Microsoft.VisualBasic

Public Class OptionsBaseForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    '...................................................................................... Events and Event Handlers

#Region " Events "

    Public Event OK()

#End Region

#Region " EventHandlers "

    Private Sub bOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bOK.Click
        ' Handlers run before the check below, so a handler can set Restart and have the restart
        ' notice shown.
        RaiseEvent OK()

        If Restart Then
            Dim msg As Message = New Message(g.Calculator, Res("Please restart DVX."), Res("Restart"), MessageBoxIcon.Information)
            msg.ShowAsync()
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub tvSettings_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvSettings.AfterSelect
        Dim node As SettingsTreeNode = e.Node
        Dim c As Control

        ' Hides every page so that only the selected node's page stays visible.
        For Each c In Me.gbControls.Controls
            c.Visible = False
        Next

        If node.SettingsBaseInstance Is Nothing Then
            If node.ControlType IsNot Nothing Then
                node.SettingsBaseInstance = CType(Activator.CreateInstance(node.ControlType), SettingsBase)
                node.SettingsBaseInstance.Init(Me, BindingObject)

                ' Left 4 and width minus 8 leave a 4-pixel margin on each side, and Top 12 leaves
                ' room for the group box caption.
                node.SettingsBaseInstance.Left = 4
                node.SettingsBaseInstance.Top = 12
                node.SettingsBaseInstance.Width = Me.gbControls.Width - 8
                node.SettingsBaseInstance.Height = Me.gbControls.Height - 14
                node.SettingsBaseInstance.Form = Me
                Me.gbControls.Controls.Add(node.SettingsBaseInstance)
            End If
        Else
            node.SettingsBaseInstance.Visible = True
        End If

        ' This is Nothing when the node has no ControlType.
        ActiveSettingsControl = node.SettingsBaseInstance

        gbControls.Text = node.Text

        ' Adding Name to the key keeps a separate last selection for each form.
        s.SetString("LastControl" & Name, e.Node.Text)
    End Sub

    Public Sub SelectLastControl()
        For Each n As TreeNode In TreeViewHelp.GetNodes(Me.tvSettings)
            ' Matches nodes by text, so the first node with the saved text is selected.
            If n.Text = s.GetString("LastControl" & Name) Then
                Me.tvSettings.SelectedNode = n
                tvSettings_AfterSelect(Nothing, New TreeViewEventArgs(n))
                Exit For
            End If
        Next
    End Sub
#End Region

    '...................................................................................... Public

    Public BindingObject As Object
    Public ActiveSettingsControl As SettingsBase
    Public Restart As Boolean
End Class
