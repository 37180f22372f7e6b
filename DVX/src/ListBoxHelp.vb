Imports System.Windows.Forms

Public Class ListBoxHelp

	Public Shared Sub MoveSelectedItemUp(lb As ListBox)
		Dim i As Integer = lb.SelectedIndex
		If i > 0 Then
			' The copy is inserted above first, so the original shifts to i + 1 and is removed
			' there.
			lb.Items.Insert(i - 1, lb.SelectedItem)
			lb.Items.RemoveAt(i + 1)
			lb.SelectedIndex = i - 1
		End If
	End Sub

	Public Shared Sub MoveSelectedItemDown(lb As ListBox)
		Dim i As Integer = lb.SelectedIndex
		If i > -1 AndAlso i < lb.Items.Count - 1 Then
			' For A,B,C with A selected, inserting at 2 gives A,B,A,C. Removing index 0 then
			' gives B,A,C.
			lb.Items.Insert(i + 2, lb.SelectedItem)
			lb.Items.RemoveAt(i)
			lb.SelectedIndex = i + 1
		End If
	End Sub

	Public Shared Sub DeleteSelectedItem(lb As ListBox)
		' Any error here is swallowed.
		Try
			Dim i As Integer = lb.SelectedIndex
			If i > -1 Then lb.Items.RemoveAt(i)
			' Keeps the selection at the same position, or on the new last item when the last
			' one was deleted.
			If lb.Items.Count > i Then
				lb.SelectedIndex = i
			ElseIf lb.Items.Count > 0 Then
				lb.SelectedIndex = lb.Items.Count - 1
			End If
		Catch
		End Try
	End Sub

	''' <summary>
	''' Deletes the item matching the specified string, if it is present in the listbox.
	''' </summary>
	''' <param name="text">The String to search for when determining which item to delete.</param>
	''' <param name="lb">The ListBox from which to delete the item.</param>
	Public Shared Sub DeleteItem(text As String, lb As ListBox)
		' Matches the whole item text; FindStringExact ignores case.
		If lb.FindStringExact(text) > -1 Then lb.Items.RemoveAt(lb.FindStringExact(text))
	End Sub

	Public Shared Sub AddAndSelect(lb As ListBox, item As Object)
		lb.Items.Add(item)
		lb.SelectedItem = item
	End Sub

	' Remove & re-add all items, and maintain the selection.
	Public Shared Sub Reload(lb As ListBox)
		Dim selected As Object = lb.SelectedItem
		' Items are copied before Clear. Re-adding makes the list read each item's text again,
		' and the selection is restored by object.
		Dim objs As New ObjectList(lb.Items)
		lb.Items.Clear()
		lb.Items.AddRange(objs.ToArray)
		lb.SelectedItem = selected
	End Sub

End Class
