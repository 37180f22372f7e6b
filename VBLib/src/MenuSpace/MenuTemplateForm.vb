' Shows a GenericMenuItem tree as a fully expanded TreeView dialog, root item included. Each
' node's Tag holds its item, so selecting a node stores that item in TheGenericMenuItem, which
' callers read once OK closes the form.
Imports System.Windows.Forms

Namespace MenuSpace
	Public Class MenuTemplateForm
		Inherits System.Windows.Forms.Form

#Region " Public Instance Variables "
		''' <summary>
		''' Nothing until a node is selected; it keeps the last selection.
		''' </summary>
		Public TheGenericMenuItem As GenericMenuItem
#End Region

#Region " Constructor "
		Public Sub New(ByVal item As GenericMenuItem)
			MyBase.new()

			'This call is required by the Windows Form Designer.
			InitializeComponent()

			'Add any initialization after the InitializeComponent() call
			Me.PopulateTreeView(item, Nothing)
			TheTreeView.ExpandAll()
		End Sub
#End Region

#Region " Private methods "
		''' <summary>
		''' A Nothing node adds the item as a top-level node, then recursion nests each sub item
		''' under it.
		''' </summary>
		Private Sub PopulateTreeView(ByVal item As GenericMenuItem, ByVal node As TreeNode)
			Dim tr As New TreeNode(item.GetTranslateMacroSolvedText)
			tr.Tag = item

			If node Is Nothing Then
				Me.TheTreeView.Nodes.Add(tr)
			Else
				node.Nodes.Add(tr)
			End If

			For Each subItem As GenericMenuItem In item.SubItems
				Me.PopulateTreeView(subItem, tr)
			Next
		End Sub
#End Region

#Region " Event Handlers "
		Private Sub TheTreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TheTreeView.AfterSelect
			Me.TheGenericMenuItem = CType(e.Node.Tag, GenericMenuItem)
		End Sub

		Private Sub bOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOK.Click
			' Setting DialogResult closes a modally shown form.
			Me.DialogResult = DialogResult.OK
		End Sub
#End Region

	End Class
End Namespace
