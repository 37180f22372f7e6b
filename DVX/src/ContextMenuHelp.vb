' Gives a control a context menu built from a list of texts. Picking an entry writes that entry's
' text into the control that opened the menu.
Imports System.Windows.Forms

Public Class ContextMenuHelp

	Public Shared Sub Create(c As Control, itemsText() As Object)
		Dim cm As New ContextMenu
		c.ContextMenu = cm
		cm.MenuItems.AddRange(MenuItemHelp.GetItems(itemsText, AddressOf OnClick))
	End Sub

	Private Shared Sub OnClick(sender As Object, e As EventArgs)
		Dim mi As MenuItem = CType(sender, MenuItem)
		mi.GetContextMenu.SourceControl.Text = mi.Text
	End Sub

End Class
