''' <summary>
''' The temporary files the Temp step removes after encoding: patterns to delete, patterns to move
''' into "<source>_Temp", and whether intermediate files go at once. The pattern lists are edited
''' one per line and written back on OK.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class SettingsFiles
    Inherits SettingsBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        tbDelete.Text = OOP.s.TempFilesDelete.Join(Environment.NewLine)
        tbMove.Text = OOP.s.TempFilesMove.Join(Environment.NewLine)
    End Sub

    ''' <summary>
    ''' Fills the list from the lines of text. Blank lines are left out, so an empty box gives an
    ''' empty list.
    ''' </summary>
    Shared Sub SetLines(ByVal list As StringList, ByVal text As String)
        list.Clear()

        For Each i In StringHelp.SplitLines(text)
            If i.Trim <> "" Then list.Add(i.Trim)
        Next
    End Sub

    Private Sub Files_OK() Handles Me.OK
        SetLines(OOP.s.TempFilesDelete, tbDelete.Text)
        SetLines(OOP.s.TempFilesMove, tbMove.Text)
    End Sub
End Class
