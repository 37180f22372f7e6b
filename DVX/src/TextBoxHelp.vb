' Cleans a TextBox as the user types a decimal number. It keeps only the characters that
' StringHelp.GetAllowedChars allows from the digits and the separator, then moves the caret to the
' end.
Imports System.Windows.Forms

Public Class TextBoxHelp

	Public Shared Sub ValidateFloat(tb As TextBox)
		ValidateFloat(tb, System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
	End Sub

	Public Shared Sub ValidateFloat(tb As TextBox, seperator As String)
		Dim s As String = StringHelp.GetAllowedChars(tb.Text, "0123456789" & seperator)
		If tb.Text <> s Then tb.Text = s
		' A leading zero not followed by the separator resets the text, so with "." as separator
		' "012" becomes "0".
		If s.StartsWith("0") AndAlso Not s.StartsWith("0" & seperator) Then tb.Text = "0"
		If s = "" Then tb.Text = "0"
		tb.SelectionStart = tb.Text.Length
	End Sub

End Class
