''' <summary>
''' A page node of OptionsBaseForm.tvSettings. The page of type ControlType is created on the
''' first selection of the node and kept in SettingsBaseInstance.
''' </summary>
Public Class SettingsTreeNode
    Inherits TreeNode

    Public ControlType As Type
    Public SettingsBaseInstance As SettingsBase

    Public Sub New(ByVal text As String, ByVal controlType As Type)
        MyBase.New(text)
        Me.ControlType = controlType
    End Sub
End Class
