' Shows a box with only an OK button, because Nothing becomes button value 0.
Imports System.Windows.Forms

Public Class MessageBoxHelp

	Public Shared Sub Show(text As String, caption As String, icon As MessageBoxIcon)
		MessageBox.Show(text, caption, Nothing, icon)
	End Sub

End Class
