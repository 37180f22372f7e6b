' Moves or deletes the selected entry of a CheckedListBox while keeping the selection on it and,
' for moves, its check state. Without that the re-inserted entry would come back unchecked.
Imports System.Windows.Forms

Public Class CheckedListBoxHelp

	Public Shared Sub MoveSelectedItemUp(clb As CheckedListBox)
		Dim i As Integer = clb.SelectedIndex
		If i > 0 Then
			Dim c As Boolean = clb.GetItemChecked(i)
			' The copy goes in above, so the original slides to i + 1 and is removed there.
			clb.Items.Insert(i - 1, clb.SelectedItem)
			clb.Items.RemoveAt(i + 1)
			clb.SelectedIndex = i - 1
			clb.SetItemChecked(clb.SelectedIndex, c)
		End If
	End Sub

	Public Shared Sub MoveSelectedItemDown(clb As CheckedListBox)
		Dim i As Integer = clb.SelectedIndex
		If i >= 0 AndAlso i < clb.Items.Count - 1 Then
			Dim c As Boolean = clb.GetItemChecked(i)
			' Inserting at i + 2 places the copy after the next entry, and the original is then
			' still at i.
			clb.Items.Insert(i + 2, clb.SelectedItem)
			clb.Items.RemoveAt(i)
			clb.SelectedIndex = i + 1
			clb.SetItemChecked(clb.SelectedIndex, c)
		End If
	End Sub

	Public Shared Sub DeleteSelectedItem(clb As CheckedListBox)
		Dim i As Integer = clb.SelectedIndex
		If i >= 0 Then clb.Items.RemoveAt(i)
		' The next entry takes the freed index. If the last entry was deleted, the new last one is
		' selected instead.
		If clb.Items.Count > i Then
			clb.SelectedIndex = i
		ElseIf clb.Items.Count > 0 Then
			clb.SelectedIndex = clb.Items.Count - 1
		End If
	End Sub

End Class
