Imports System.Text
Imports System.IO

Public Class StringHelp

#Region "File"

  Public Shared Sub ToFile(ByVal path As String, ByVal value As String)
    ' Encoding.Default is the system ANSI code page on .NET Framework.
    ToFile(path, value, Encoding.Default)
  End Sub

  Public Shared Sub ToFile(ByVal path As String, ByVal value As String, ByVal encoding As Encoding)
    Try
      ' File.Create overwrites an existing file. Any exception is caught and ignored, so callers
      ' get no signal on failure; the file is closed either way.
      Using sw As New StreamWriter(File.Create(path), encoding)
        sw.Write(value)
      End Using
    Catch

    End Try
  End Sub

  Public Shared Function FromFile(ByVal path As String) As String
    Return FromFile(path, Encoding.Default)
  End Function

  Public Shared Function FromFile(ByVal path As String, ByVal encoding As Encoding) As String
    Dim str As String = ""
    ' Any read failure, such as a missing file, returns an empty string.
    Try
      Dim sr As New StreamReader(File.OpenRead(path), encoding)
      str = sr.ReadToEnd
      sr.Close()
    Catch ex As Exception
    End Try
    Return str
  End Function

#End Region

#Region "Get"

  ' Gibt einen Teilstring basierend auf einem Kriterium zurück.

  Public Shared Function GetRightLast(ByVal value As String, ByVal start As String) As String
    If Contains(value, start) = False Then
      Return ""
    Else
      ' Example: GetRightLast("a.b.c", ".") returns "c".
      Return value.Substring(value.LastIndexOf(start) + start.Length)
    End If
  End Function

  Public Shared Function GetLeft(ByVal value As String, ByVal index As Integer) As String
    ' In VB, value = "" is also True for Nothing, so null input returns "". An index beyond the
    ' length returns the whole string.
    If value = "" OrElse value Is Nothing OrElse index < 0 Then
      Return ""
    End If
    If index > value.Length Then
      Return value
    End If
    Return value.Substring(0, index)
  End Function

  Public Shared Function GetLeft(ByVal value As String, ByVal start As String) As String
    If Contains(value, start) = False Then
      Return ""
    Else
      ' Example: GetLeft("key = value", " = ") returns "key". With no match the result is "",
      ' not value.
      Return value.Substring(0, value.IndexOf(start))
    End If
  End Function

  Public Shared Function GetLeftLast(ByVal value As String, ByVal start As String) As String
    If Contains(value, start) = False Then
      Return ""
    Else
      ' Example: GetLeftLast("a.b.c", ".") returns "a.b".
      Return value.Substring(0, value.LastIndexOf(start))
    End If
  End Function

  Public Shared Function GetRight(ByVal value As String, ByVal index As Integer) As String
    If value = "" OrElse value Is Nothing OrElse index < 0 Then
      Return ""
    End If
    If index > value.Length Then
      Return value
    End If
    ' Example: GetRight("abcdef", 2) returns "ef".
    Return value.Substring(value.Length - index)
  End Function

  Public Shared Function GetRight(ByVal value As String, ByVal start As String) As String
    If Contains(value, start) = False Then
      Return ""
    Else
      ' Example: GetRight("k = a = b", " = ") returns "a = b", because the split is at the first
      ' match.
      Return value.Substring(value.IndexOf(start) + start.Length)
    End If
  End Function

#End Region

#Region "Contains"

  ' Behandelt einen String mit den verschiedenen CRLF Varianten und
  ' gibt einen String zurück mit einem nur einem "Carriage return + Line feed (\r\n)".
  Public Shared Function FixBreak(ByVal value As String) As String
    If value = "" OrElse value Is Nothing Then
      value = ""
    End If
    ' Alle "\r\n" zu "\n".
    If value.IndexOf(ControlChars.CrLf) > -1 Then
      ' Reducing CRLF to LF first keeps existing pairs from becoming CR CR LF in the next step.
      value = value.Replace(ControlChars.CrLf, ControlChars.Lf)
    End If
    ' Alle "\n" zu "\r\n".
    If value.IndexOf(ControlChars.Lf) > -1 Then
      value = value.Replace(ControlChars.Lf, ControlChars.CrLf)
    End If
    Return value
  End Function

  Public Shared Function Contains(ByVal value As String, ByVal search As String) As Boolean
    ' Empty or Nothing on either side returns False, so an empty search never matches.
    ' IndexOf compares ordinally and case-sensitively, so a name whose characters the culture's
    ' comparison ignores (Mono's Tibetan name) is not found in every text.
    If value = "" OrElse search = "" OrElse value Is Nothing OrElse search Is Nothing Then
      Return False
    End If
    Return (value.IndexOf(search, StringComparison.Ordinal) <> -1)
  End Function

#End Region

#Region "Split/Join"

  Public Shared Function Split(ByVal value As String, ByVal delimiter As String) As String()
    Return Microsoft.VisualBasic.Split(value, delimiter)
  End Function

  Public Shared Function SplitLines(ByVal value As String) As String()
    ' CRLF breaks are taken as Environment.NewLine, so text written on Windows splits on Unix too.
    Return Split(value.Replace(vbCrLf, Environment.NewLine), Environment.NewLine)
  End Function

  Public Shared Function Join(ByVal items() As Object, ByVal delimiter As String) As String
    Return Microsoft.VisualBasic.Join(items, delimiter)
  End Function

#End Region

#Region "Others"

  Public Shared Function GetAllowedChars(ByVal value As String, ByVal allowedChars As String) As String
    Dim ReturnString As String = value
    Dim m As Char
    For Each m In value
      If allowedChars.IndexOf(m) < 0 Then
        ' Replace removes every occurrence of the character at once. Example:
        ' GetAllowedChars("a-b-c", "abc") returns "abc".
        ReturnString = ReturnString.Replace(CStr(m), "")
      End If
    Next
    Return ReturnString
  End Function

  ' Entfernt den angegebenen String am Anfang des Strings.
  Public Shared Function TrimStart(ByVal value As String, ByVal trimValue As String) As String
    If value = "" OrElse value Is Nothing Then
      Return ""
    End If
    If trimValue = "" OrElse trimValue Is Nothing Then
      Return value
    End If
    If value.StartsWith(trimValue) = True Then
      ' Only one leading occurrence is removed. Example: TrimStart("xxab", "x") returns "xab".
      Return GetRight(value, trimValue)
    Else
      Return value
    End If
  End Function

  Public Shared Function IsNumeric(ByVal value As String) As Boolean
    Return Microsoft.VisualBasic.IsNumeric(value)
  End Function

  Public Shared Function ToTitleCase(ByVal value As String) As String
    ' Example: ToTitleCase("CTRL") returns "Ctrl".
    Return Globalization.CultureInfo.InvariantCulture.TextInfo.ToTitleCase(value.ToLower)
  End Function

  Public Shared Function DeleteRight(ByVal value As String, ByVal index As Integer) As String
    If value = "" OrElse value Is Nothing Then
      Return ""
    End If
    ' Example: DeleteRight("abcdef", 2) returns "abcd". An index above the length gives "".
    Return GetLeft(value, value.Length - index)
  End Function

#End Region

End Class
