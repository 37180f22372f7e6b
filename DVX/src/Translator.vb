' Keeps two key-to-text tables, English and the current language's translation, read from and
' written to Languages\<language>.txt under the startup directory as UTF-8 lines of the form "key
' = value". Load and Save skip the translation file when g.Language is English. InitChangedState
' stores a snapshot that WasModiefied compares against. GetText strips a trailing colon or
' ellipsis before calling Res and restores it afterwards.
Imports VBLib
Imports System.Text

Public Class Translator

  ''' <summary>
  ''' As New here gives each of the two fields its own table instance.
  ''' </summary>
  Public EnglishTable, TranslationTable As New TranslatorTable

#Region "Save/Load"

  Public Sub Load()
    Load(EnglishTable, CommonDirs.Startup & "Languages\" & "English.txt")
    If g.Language = "English" Then
      Exit Sub
    End If
    Load(TranslationTable, CommonDirs.Startup & "Languages\" & g.Language & ".txt")
  End Sub

  Private Sub Load(ByVal ht As Hashtable, ByVal path As String)
    ht.Clear()
    Dim key, value, line As String
    For Each line In StringHelp.SplitLines(StringHelp.FromFile(path, Encoding.UTF8))
      ' Lines split at the first " = ", so "a = b = c" gives key "a" and value "b = c". Blank
      ' lines and the ">>>" header lines have no separator and yield empty keys.
      key = StringHelp.GetLeft(line, " = ")
      value = PrepareToLoad(StringHelp.GetRight(line, " = "))
      ' Entries with an empty key or value are dropped, so an empty translation reads as missing.
      If key <> "" AndAlso value <> "" Then
        ht(key) = value
      End If
    Next
  End Sub

  Public Sub Save()
    Save(EnglishTable, CommonDirs.Startup & "Languages\" & "English.txt")
    If g.Language <> "English" Then
      Save(TranslationTable, CommonDirs.Startup & "Languages\" & g.Language & ".txt")
    End If
  End Sub

  Private Sub Save(ByVal tt As TranslatorTable, ByVal path As String)
    Dim list As New ArrayList
    Dim value, key, entry As String
    For Each key In tt.Keys
      value = PrepareToSave(tt.GetValue(key))
      If value <> "" AndAlso key <> "" Then
        list.Add(key & " = " & value)
      End If
    Next

    ' Sorting makes the file order independent of Hashtable order. The header lines contain no " =
    ' ", so Load ignores them.
    list.Sort()
    Dim sb As New StringBuilder
    sb.Append(Environment.NewLine)
    sb.Append(">>> Please don't edit this file with a text editor because the editor" & Environment.NewLine)
    sb.Append(">>> might not be able to handle the text encoding (UTF8 (Unicode))." & Environment.NewLine & Environment.NewLine)
    For Each entry In list
      sb.Append(entry & Environment.NewLine)
    Next

    StringHelp.ToFile(path, sb.ToString, Encoding.UTF8)
  End Sub

  ''' <summary>
  ''' Each entry must stay on one line, so line breaks are written as "&lt;NewLine&gt;".
  ''' PrepareToLoad turns them back, which also turns any literal "&lt;NewLine&gt;" in a value into
  ''' a break.
  ''' </summary>
  Private Function PrepareToSave(ByVal value As String) As String
    If StringHelp.Contains(value, Environment.NewLine) = True Then
      value = value.Replace(Environment.NewLine, "<NewLine>")
    End If
    Return value
  End Function
  Private Function PrepareToLoad(ByVal value As String) As String
    If StringHelp.Contains(value, "<NewLine>") = True Then
      value = value.Replace("<NewLine>", Environment.NewLine)
    End If
    Return value
  End Function

#End Region

#Region "Changed"

  Dim _Changed As String

  Public Sub InitChangedState()
    _Changed = GetChangeValue()
  End Sub

  ''' <summary>
  ''' The snapshot is every key followed by its value, across both tables.
  ''' </summary>
  Private Function GetChangeValue() As String
    Dim sb As New StringBuilder
    Dim key As String
    For Each key In EnglishTable.Keys
      sb.Append(key)
      sb.Append(CStr(EnglishTable(key)))
    Next
    For Each key In TranslationTable.Keys
      sb.Append(key)
      sb.Append(CStr(TranslationTable(key)))
    Next
    Return sb.ToString
  End Function

  ''' <summary>
  ''' Before InitChangedState, _Changed is Nothing, which VB compares as equal to "". The result is
  ''' then True whenever either table holds entries.
  ''' </summary>
  Public ReadOnly Property WasModiefied() As Boolean
    Get
      Return (_Changed <> GetChangeValue())
    End Get
  End Property

#End Region

#Region "Set"

  Public Function ContainsKey(ByVal key As String) As Boolean
    Return EnglishTable.ContainsKey(key)
  End Function

  Public Sub SetEnglisch(ByVal key As String, ByVal value As String)
    ' Empty keys are ignored, matching Load and Save, which never store them.
    If key = "" Then
      Exit Sub
    End If
    EnglishTable(key) = value
  End Sub

  Public Sub SetTranslation(ByVal key As String, ByVal value As String)
    If key = "" Then
      Exit Sub
    End If
    TranslationTable(key) = value
  End Sub

  Public Sub RemoveKey(ByVal key As String)
    EnglishTable.Remove(key)
    TranslationTable.Remove(key)
  End Sub

#End Region

#Region "Get"

  Public Function [GetText](ByVal value As String) As String

    ' Language file must not include ":" at the end
    Dim endsWithColon, endsWithDots As Boolean
    ' TrimEnd removes all trailing colons, so "Name::" is looked up as "Name" and comes back with
    ' a single colon.
    If value.EndsWith(":") = True Then
      endsWithColon = True
      value = value.TrimEnd(":"c)

      ' Language file must not include "..." at the end
    ElseIf value.EndsWith("...") = True Then
      endsWithDots = True
      ' Replace removes every "...", not only the trailing one: "a...b..." is looked up as "ab".
      value = value.Replace("...", "")
    End If

    ' Resolve
    value = Res(value)

    ' Add colon
    If endsWithColon = True Then
      value &= ":"

      ' Add dots
    ElseIf endsWithDots = True Then
      value &= "..."
    End If

    Return value

  End Function

#End Region

  Public Class TranslatorTable
    Inherits Hashtable

    Public Function GetValue(ByVal key As String) As String
      ' A missing key gives Nothing, which is returned as "".
      Dim value As String = CStr(Me(key))
      If value Is Nothing Then
        Return ""
      End If
      Return value
    End Function

  End Class

End Class
