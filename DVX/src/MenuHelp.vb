' Helpers for menu trees: finding the checked radio item, listing every item depth first with each
' parent before its children, and checking one item among its siblings.
Imports System.Windows.Forms

Public Class MenuHelp

	Public Shared Function GetIndexOfCheckedRadioSubItem(m As Menu) As Integer
		For Each mi As MenuItem In m.MenuItems
			' If no item is both checked and radio-styled, the loop ends and the function returns
			' 0.
			If mi.Checked AndAlso mi.RadioCheck Then Return mi.Index
		Next
	End Function

	Public Shared Function GetItems(m As Menu) As ArrayList
		Dim items As New ArrayList
		AddItemsRecursive(m, items)
		Return items
	End Function

	Private Shared Sub AddItemsRecursive(m As Menu, items As ArrayList)
		For Each mi As MenuItem In m.MenuItems
			items.Add(mi)
			AddItemsRecursive(mi, items)
		Next
	End Sub

	Public Shared Sub Check(mi As MenuItem)
		' All siblings are cleared first, including mi itself, so exactly one item ends up
		' checked.
		For Each otherMi As MenuItem In mi.Parent.MenuItems
			otherMi.Checked = False
		Next

		mi.Checked = True
	End Sub

End Class
