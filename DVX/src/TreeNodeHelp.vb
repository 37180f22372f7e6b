' Collects every descendant of a tree node depth first, each parent before its children. The
' starting node itself is left out.
Imports System.Windows.Forms

Public Class TreeNodeHelp

	Public Shared Function GetNodes(tn As TreeNode) As ArrayList
		Dim nodes As New ArrayList()
		AddNodesRecursive(tn, nodes)
		Return nodes
	End Function

	Private Shared Sub AddNodesRecursive(tn As TreeNode, nodes As ArrayList)
		For Each n As TreeNode In tn.Nodes
			nodes.Add(n)
			AddNodesRecursive(n, nodes)
		Next
	End Sub

End Class
