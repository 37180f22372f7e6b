' Turns each object's ToString into a MenuItem, all wired to the same click handler, and returns
' them in input order.
Imports System.Windows.Forms

Public Class MenuItemHelp

	Public Shared Function GetItems(ByRef textObjects() As Object, eh As EventHandler) As MenuItem()
		Dim items As New ArrayList

		For Each o As Object In textObjects
			Dim text As Object = o
			items.Add(New MenuItem(text.ToString, eh))
		Next

		Return CType(items.ToArray(GetType(MenuItem)), MenuItem())
	End Function

End Class
