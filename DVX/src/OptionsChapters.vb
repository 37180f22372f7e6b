''' <summary>
''' Edits a list of chapters as time and name pairs in a grid backed by a two-column DataTable. Text
''' in the CHAPTERnn=time and CHAPTERnnNAME=name layout enters through Populate, from p.Chapters at
''' construction, from a text file, or from a clipboard import that swaps new names into p.Chapters.
''' GetChapters writes the rows back into that layout, and the OK handler stores the result in
''' p.Chapters. The import starts from the stored p.Chapters, not from the grid.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class OptionsChapters
    Inherits DVX.SettingsBase

    ''' <summary>
    ''' Column 0 holds the time and column 1 the name. Populate, GetChapters and the resize handler
    ''' all address the columns by these indexes, so their order matters.
    ''' </summary>
    Private _Table As New DataTable
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        _Table.Columns.Add(New DataColumn(Res("Time"), GetType(String)))
        _Table.Columns.Add(New DataColumn(Res("Name"), GetType(String)))

        dgChapters.TableStyles.Add(New DataGridTableStyle)
        Populate(p.Chapters)
    End Sub

    Private Sub bImportChapters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bImport.Click

        Dim ClipText() As String = Split(CType(Clipboard.GetDataObject().GetData(DataFormats.Text), String), vbNewLine)
        Dim ChapterList As New StringList


        For Each Line As String In ClipText
            ' Takes one or two digits and a dot, then captures everything up to the first "[", so
            ' "3. Intro [x]" yields "Intro" after trimming. The match is not anchored, and lines
            ' without it are skipped.
            Dim M As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(Line, "\d{1,2}\.(?<1>[^\[]+)")
            If M.Success Then
                ChapterList.Add(M.Result("${1}").Trim(" "c))
            End If
        Next Line

        ' Names are taken by position, so they are swapped in only when their count equals the
        ' NAME entries in the stored p.Chapters. Otherwise nothing changes.
        If System.Text.RegularExpressions.Regex.Matches(p.Chapters, "CHAPTER\d\dNAME").Count = ChapterList.Count Then
            Dim Ch As New StringList
            Dim Count As Integer
            ' Time lines are kept as they are. Each name line gets the next imported name,
            ' numbered by its position with two digits, and any other line is dropped.
            For Each Line As String In Split(p.Chapters, vbNewLine)
                If System.Text.RegularExpressions.Regex.Match(Line, "CHAPTER\d\d=.+").Success Then
                    Ch.Add(Line)
                ElseIf System.Text.RegularExpressions.Regex.Match(Line, "CHAPTER\d\dNAME=.*").Success Then
                    Count += 1
                    Dim stringcount As String = Count.ToString
                    If stringcount.Length < 2 Then
                        stringcount = "0" & stringcount
                    End If
                    Ch.Add("CHAPTER" & stringcount & "NAME=" & ChapterList(Count - 1))
                End If
            Next Line
            Populate(Join(Ch.ToArray, vbNewLine))
        Else
            Message.Exclamation(Res("Operation failed"), Res("Chapters"))
        End If
    End Sub

    Private Sub bOpenChapters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bOpen.Click
        Dim d As New OpenFileDialog
        d.Filter = FileDialogFilter.GetLinePlusAll(Res("Text Files"), "*.txt")
        d.InitialDirectory = s.GetString("SourceDir")
        d.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so the remembered folder and the grid stay as
        ' they were.
        If d.FileName <> "" Then
            s.SetString("SourceDir", Filepath.GetDir(d.FileName))
            Populate(StringHelp.FromFile(d.FileName))
        End If
    End Sub

    Private Sub Populate(ByVal chapterFileContent As String)
        ' Empty text passes this check and just clears the grid. Other text that lacks the first
        ' name key is rejected without touching the table.
        If chapterFileContent <> "" AndAlso Not StringHelp.Contains(chapterFileContent, "CHAPTER01NAME") Then
            Message.Error(Res("Wrong format"))
            Exit Sub
        End If
        _Table.Clear()

        Dim Row As DataRow
        Dim NewRow As Boolean
        For Each Line As String In StringHelp.SplitLines(chapterFileContent)
            ' The toggle flips only on non-blank lines, so blank lines do not shift the pairing
            ' of times and names.
            If Line <> "" Then
                ' The first non-blank line of each pair starts a row holding the time, and the
                ' second fills in the name and adds the row. A trailing unpaired line is therefore
                ' never added.
                NewRow = Not NewRow
                If NewRow Then
                    Row = _Table.NewRow
                    Row(0) = StringHelp.GetRight(Line, "=")
                Else
                    Row(1) = StringHelp.GetRight(Line, "=")
                    _Table.Rows.Add(Row)
                End If
            End If
        Next Line

        dgChapters.SetDataBinding(_Table, Nothing)
    End Sub

    Private Function GetChapters() As String
        Dim ChapterString As String = ""
        Dim ChapterNumberString As String
        For i As Integer = 0 To _Table.Rows.Count - 1
            ' Numbers are one-based and padded to two digits, so row index 0 gives CHAPTER01 and
            ' index 9 gives CHAPTER10. An empty table gives "".
            ChapterNumberString = (i + 1).ToString
            If ChapterNumberString.Length = 1 Then ChapterNumberString = "0" & ChapterNumberString
            ChapterString &= "CHAPTER"
            ChapterString &= ChapterNumberString
            ChapterString &= "="
            ChapterString &= _Table.Rows(i).Item(0).ToString
            ChapterString &= NewLine
            ChapterString &= "CHAPTER"
            ChapterString &= ChapterNumberString
            ChapterString &= "NAME"
            ChapterString &= "="
            ChapterString &= _Table.Rows(i).Item(1).ToString
            ChapterString &= NewLine
        Next i
        Return ChapterString
    End Function

    Private Sub Chapters_OK() Handles MyBase.OK
        ' Grid edits reach p.Chapters only here.
        p.Chapters = GetChapters()
    End Sub

    Private Sub Chapters_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' Guards against resizes that happen before the constructor has added the table style. A
        ' width of 400 gives 80 for the time column and 260 for the name column.
        If dgChapters.TableStyles.Count > 0 Then
            dgChapters.TableStyles(0).GridColumnStyles(0).Width = dgChapters.Width \ 4 - 20
            dgChapters.TableStyles(0).GridColumnStyles(1).Width = (dgChapters.Width \ 4) * 3 - 40
        End If
    End Sub
End Class
