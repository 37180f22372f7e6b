' Lists every node of a tree view depth first: each root comes first, followed by all its
' descendants.
Imports System.Windows.Forms

Public Class TreeViewHelp

	Public Shared Function GetNodes(tv As TreeView) As ArrayList
		Dim nodes As New ArrayList()
		For Each n As TreeNode In tv.Nodes
			nodes.Add(n)
			nodes.AddRange(TreeNodeHelp.GetNodes(n))
		Next
		Return nodes
	End Function

End Class
