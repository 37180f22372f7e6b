' Reads the source video's properties, builds command lines and VirtualDub scripts, keeps the
' encoding log and estimates bitrate and file sizes. Source.GetData writes the AviSynth scripts,
' opens the generated _Source.avs through AVIFile and checks the values it stores. If they fail
' the check, it shows the script and loads the standard profile. VDScript and its nested classes
' append script lines to one shared List, which SaveScript writes out and empties. Calc derives
' the video bitrate from the target size minus extra files and container overhead, so
' CalcFilesKBytes has to run before GetBitrate.
Imports System.IO
Imports VBLib
Imports System.Windows.Forms

Public Class Source
    ''' <summary>
    ''' The first check skips all work when values from an earlier call already pass. The second
    ''' check decides whether the freshly read script produced usable values.
    ''' </summary>
    Public Shared Sub GetData()
        If IsSourceValid Then Exit Sub
        g.WriteAVSScripts(False, "")
        Open()
        ' CreateFiles runs this on a worker thread; the controls are set on the UI thread.
        g.Main.Invoke(New MethodInvoker(Sub()
                                            g.Calculator.lbTargetLength.Text = GetLength(p.SourceSeconds)
                                            g.Calculator.lbSourceLength.Text = g.Calculator.lbTargetLength.Text
                                        End Sub))
        If IsSourceValid Then Exit Sub
        ' The wait form is marked inactive before the error dialogs appear.
        WaitForm._IsActiv = False

        ' A .d2v project is checked first, so a missing referenced file gives its own message
        ' instead of the generic AviSynth error.
        If Filepath.GetExt(p.Source) = ".d2v" Then
            For Each i As String In g.GetPathsInD2V(p.Source)
                If Not File.Exists(i) Then
                    Message.Error(Res("ResD2VFileReferences"))
                    Exit Sub
                End If
            Next
        End If

        MessageBoxHelp.Show("AviSynth Error", "DVX Error", MessageBoxIcon.Error)
        Dim f As New PreviewForm(Filepath.GetDirAndName(p.Source) + "_Source.avs")
        f.ShowDialog()
        f.Dispose()

        ' The current profile is kept in OldProfile before Standard.dvx replaces it on the UI
        ' thread.
        OldProfile = p
        g.Main.Invoke(New MethodInvoker(Sub() g.Main.OpenProfile(Paths.SettingsDir.Path + "Standard.dvx", False)))
    End Sub
    ''' <summary>
    ''' All five limits must be exceeded, for example 720x576 with 31 frames at 25 fps. Otherwise
    ''' the function falls through and returns the Boolean default False.
    ''' </summary>
    Public Shared Function IsSourceValid() As Boolean
        If p.SourceWidth > 128 AndAlso p.SourceHeight > 96 AndAlso p.SourceFrames > 30 AndAlso p.SourceRate > 10 AndAlso p.SourceSeconds > 0 Then Return True
    End Function
    ''' <summary>
    ''' Errors are swallowed, so a script that cannot be opened leaves the earlier source values in
    ''' place, and the caller's validity check decides what happens.
    ''' </summary>
    Private Shared Sub Open()
        Try
            Dim f As New AVIFile
            f.Open(Filepath.GetDirAndName(p.Source) + "_Source.avs")
            p.SourceWidth = f.Size.Width
            p.SourceHeight = f.Size.Height
            ' The seconds are rounded, for example 2999 frames at 25 fps gives 119.96, stored as
            ' 120.
            p.SourceSeconds = CInt(f.FrameCount / f.FrameRate)
            p.SourceRate = f.FrameRate
            p.SourceFrames = f.FrameCount
            f.Close()
        Catch
        End Try
    End Sub
End Class

Public Class CommandlineBuilderOld

    Public Args As String

    ''' <summary>
    ''' Sections look like "-name(...)". The text between "-name(" and the next ")" is searched, so
    ''' Exists("x", "vf") is True for "-vf(x y)".
    ''' </summary>
    Public Function Exists(ByVal search As String, ByVal section As String) As Boolean
        Dim ret As String = StringHelp.GetRight(Args, "-" + section + "(")
        ret = ret.TrimStart("("c)
        ret = StringHelp.GetLeft(ret, ")")
        Return StringHelp.Contains(ret, search)
    End Function

    Public Function GetArg(ByVal switch As String) As String
        ' Only the exact upper-case spelling of the switch is lowered, so mixed-case spellings are
        ' not found.
        Dim ret As String = Replace(Args, switch.ToUpper, switch.ToLower)
        ' The switch and the next one are found after a space, so paths such as /home/x/a.vob
        ' can follow a switch.
        ret = StringHelp.GetRight(" " & ret, " " & switch.ToLower).TrimStart()
        If StringHelp.Contains(ret, " /") Then ret = StringHelp.GetLeft(ret, " /")
        ' The value ends at the next " /" and loses surrounding quotes, spaces, ":" and "=", so
        ' "/q=5 /b" with switch "/q" gives "5".
        Return ret.Trim(Chr(34), " "c, ":"c, "="c)
    End Function

    ''' <summary>
    ''' Inside the named section, the value is the text after the switch up to the next space. For
    ''' "-vf(q=5 b)", switch "q=" gives "5".
    ''' </summary>
    Public Function GetArg(ByVal switch As String, ByVal section As String) As String
        Dim ret As String = StringHelp.GetRight(Args, "-" + section + "(")
        ret = StringHelp.GetLeft(ret, ")")
        ret = StringHelp.GetRight(ret, switch)
        Return StringHelp.GetLeft(ret, " ")
    End Function

    ''' <summary>
    ''' Args keeps only what follows the executable. For "\"C:\x.exe\" -b 2", Args is "-b 2". A line
    ''' without ".exe" is kept whole.
    ''' </summary>
    Sub New(ByVal commandLine As String)
        If StringHelp.Contains(commandLine, ".exe" + Chr(34) + " ") Then
            Me.Args = StringHelp.GetRight(commandLine, ".exe" + Chr(34) + " ")
        ElseIf StringHelp.Contains(commandLine, ".exe" + Chr(34)) Then
            Me.Args = StringHelp.GetRight(commandLine, ".exe" + Chr(34))
        ElseIf StringHelp.Contains(commandLine, ".exe") Then
            Me.Args = StringHelp.GetRight(commandLine, ".exe")
        Else
            Me.Args = commandLine
        End If
    End Sub
    ''' <summary>
    ''' Each argument gets a trailing space, so Args can end with a space.
    ''' </summary>
    Sub Add(ByVal arg As String)
        Me.Args += arg + " "
    End Sub
    Sub Add(ByVal check As Boolean, ByVal arg As String)
        If check Then Me.Args += arg + " "
    End Sub
    ''' <summary>
    ''' Quotes each item and separates them with spaces: {a, b} becomes "a" "b". An empty list gives
    ''' just two quotes.
    ''' </summary>
    Public Shared Function GetSplitSpace(ByVal items As StringList) As String
        Dim ret As String = Join(items.ToArray(), Chr(34) + " " + Chr(34))
        Return Chr(34) + ret + Chr(34)
    End Function
End Class

Public Class CommandlineBuilder
    Public Value As String = ""

    ''' <summary>
    ''' Like Add, this leaves a trailing space after the last appended part.
    ''' </summary>
    Public Sub Append(ByVal appendIfTrue As Boolean, ByVal text As String)
        If appendIfTrue Then Me.Value += text + " "
    End Sub
End Class

Public Class VDScript
    'General
    Public Shared List As New ArrayList

    ''' <summary>
    ''' An unlisted value falls through and returns Nothing.
    ''' </summary>
    Public Shared Function GetInputType(ByVal t As VDScript.InputType) As String
        Select Case t
            Case InputType.SRT : Return "0x00000301"
            Case InputType.OGG : Return "0x00000204"
            Case InputType.MP3 : Return "0x00000202"
            Case InputType.WAV : Return "0x00000201"
        End Select
    End Function

    Public Shared Function GetCommentID(ByVal t As VDScript.CommentType) As String
        Select Case t
            Case CommentType.Title : Return "0x00000003"
        End Select
    End Function

    ''' <summary>
    ''' Each ".AddRange(a,b)" line gives a Range with start a and end a+b.
    ''' "VirtualDub.subset.AddRange(100,50);" gives 100 to 150, so GetLenght returns 50. A value
    ''' that is not a number makes CInt throw.
    ''' </summary>
    Public Shared Function GetRanges(ByVal script As String) As ObjectList
        Dim ret As New ObjectList
        For Each l As String In StringHelp.SplitLines(script)
            If StringHelp.Contains(l, ".AddRange(") Then
                Dim r As New VDScript.Range
                r.StartPosition = CInt(StringHelp.GetLeft(StringHelp.GetRight(l, "("), ","))
                r.EndPosition = CInt(StringHelp.GetLeft(StringHelp.GetRight(l, ","), ")")) + r.StartPosition
                ret.Add(r)
            End If
        Next
        Return ret
    End Function


    ''' <summary>
    ''' The one-based position in g.LanguageItems becomes four hex digits after "0x0001": index 10
    ''' gives "0x0001000B". An item not found gives IndexOf -1 and so "0x00010000".
    ''' </summary>
    Public Shared Function GetCommentID(ByRef la As LanguageItem) As String
        Dim ret As String = Hex(Array.IndexOf(g.LanguageItems, la) + 1)
        While ret.Length < 4
            ret = "0" + ret
        End While
        Return "0x0001" + ret
    End Function

    ''' <summary>
    ''' Gives "Name[ID3/ID2]", or "Name[ID3]" when ID2 is empty.
    ''' </summary>
    Public Shared Function GetCommendLanguageString(ByRef la As LanguageItem) As String
        Dim ret As String = la.Name + "[" + la.ID3
        If la.ID2 <> "" Then ret += "/" + la.ID2
        Return ret + "]"
    End Function

    ''' <summary>
    ''' Empty lines are dropped and CRLF endings are used. List is cleared here, so the next script
    ''' starts empty.
    ''' </summary>
    Public Sub SaveScript(ByVal path As String)
        Dim s As String = ""

        For Each i As String In List
            If i <> "" Then s += i + Chr(13) + Chr(10)
        Next

        List.Clear()
        Dim ret As String = ""
        For Each i2 As Char In s
            ' Each character above 127 is written as its UTF-8 bytes in \x form, so "é" becomes
            ' \xc3\xa9. Those bytes are all 0x80 or higher, so each gets two hex digits.
            If Convert.ToInt32(i2) > 127 Then
                Dim bytes() As Byte
                Dim aByte As Byte
                bytes = System.Text.Encoding.UTF8.GetBytes(CStr(i2))
                For Each aByte In bytes
                    ret += "\x" + Convert.ToString(aByte, 16)
                Next
            Else
                ret += i2.ToString
            End If
        Next

        StringHelp.ToFile(path, ret)
    End Sub

    Private Shared Function FixPaths(ByVal value As String) As String
        ' Doubled backslashes are collapsed first, so an escaped path is not escaped twice:
        ' C:\\a\b becomes C:\\a\\b. The "\\" that starts a UNC path, after whitespace or a quote, stays.
        Return System.Text.RegularExpressions.Regex.Replace(value, "(?<=[^\s""])\\\\", "\").Replace("\", "\\")
    End Function

    ''' <summary>
    ''' Only double quotes are escaped, so the value can sit inside a quoted script string.
    ''' </summary>
    Public Shared Function FixQuotes(ByVal st As String) As String
        Return st.Replace(Chr(34), "\" + Chr(34))
    End Function

    ''' <summary>
    ''' Reads List without clearing it, unlike SaveScript.
    ''' </summary>
    Public Shared ReadOnly Property Text() As String
        Get
            Dim ret As String = ""
            For Each line As String In List
                ret += line + Environment.NewLine
            Next
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Lines containing search are replaced in place, first match only, so settings such as SetMode
    ''' stay single. A line containing ".Add" is always appended, so comments and ranges build up.
    ''' FixPaths runs on the whole line.
    ''' </summary>
    Public Shared Sub AddLine(ByVal search As String, ByVal line As String)
        line = FixPaths(line)

        For i As Integer = 0 To List.Count - 1
            If CStr(List(i)).IndexOf(search) > -1 AndAlso Not StringHelp.Contains(line, ".Add") Then
                List.RemoveAt(i)
                List.Insert(i, line)
                Exit Sub
            End If
        Next
        List.Add(line)
    End Sub

    Public Sub SetLines(ByVal scriptText As String)
        For Each i As String In StringHelp.SplitLines(scriptText)
            If i.StartsWith("VirtualDub.") Then
                ' The key is everything up to the first "(", so "VirtualDub.video.SetMode(0);"
                ' replaces the existing video.SetMode line. Lines that do not start with
                ' "VirtualDub." are ignored.
                AddLine(StringHelp.GetLeft(i, "(") + "(", i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only the first matching line is removed.
    ''' </summary>
    Public Shared Sub Delete(ByVal search As String)
        For i As Integer = 0 To List.Count - 1
            If CStr(List(i)).IndexOf(search) > -1 Then
                List.RemoveAt(i)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the stream number plus one, checked from stream[3] down. Text with no stream[0] to
    ''' stream[3] gives 0.
    ''' </summary>
    Public Function GetStreamIndex(ByVal search As String) As Integer
        If StringHelp.Contains(search, "stream[3]") Then Return 4
        If StringHelp.Contains(search, "stream[2]") Then Return 3
        If StringHelp.Contains(search, "stream[1]") Then Return 2
        If StringHelp.Contains(search, "stream[0]") Then Return 1
    End Function

    Public Enum CommentType
        Title
    End Enum

    Public Enum InputType
        SRT
        OGG
        MP3
        WAV
    End Enum

    ''' <summary>
    ''' The numeric value is what SetMode writes, so FullProcessingMode writes 3.
    ''' </summary>
    Public Enum VideoMode
        DirectStreamCopy
        FastRecompress
        FullProcessingMode = 3
    End Enum

    Public Structure Range
        Dim StartPosition As Integer
        Dim EndPosition As Integer

        Function GetLenght() As Integer
            Return EndPosition - StartPosition
        End Function
    End Structure

    Public Sub Open(ByVal path As String)
        List.Add("VirtualDub.Open(" + Chr(34) + FixPaths(path) + Chr(34) + "," + Chr(34) + Chr(34) + ",0);")
    End Sub
    Public Sub Close()
        List.Add("VirtualDub.Close();")
    End Sub
    Public Sub Append(ByVal path As String)
        List.Add("VirtualDub.Append(" + Chr(34) + FixPaths(path) + Chr(34) + ");")
    End Sub
    Public Sub Save(ByVal path As String)
        Dim ext As String = Filepath.GetExt(path)
        If ext = ".avi" Then
            List.Add("VirtualDub.SaveAVI(" + Chr(34) + FixPaths(path) + Chr(34) + ");")
        ElseIf ext = ".ogm" Then
            List.Add("VirtualDub.SaveOGM(" + Chr(34) + FixPaths(path) + Chr(34) + ");")
        ElseIf ext = ".mkv" Then
            List.Add("VirtualDub.SaveMKV(" + Chr(34) + FixPaths(path) + Chr(34) + ");")
        End If
    End Sub
    Public Sub SaveSegmented(ByVal path As String, ByVal size As Integer)
        ' For XCD the segment size shrinks by 1.25%: 700 loses CInt(8.75) = 9 and becomes 691.
        ' GetOverheadKBytes adds the same share for XCD.
        If p.XCD Then size -= CInt(size * 0.0125)
        Dim ext As String = Filepath.GetExt(path)
        ' Other extensions add no save line.
        If ext = ".avi" Then
            List.Add("VirtualDub.SaveSegmentedAVI(" + Chr(34) + FixPaths(path) + Chr(34) + ", " + size.ToString + ", 0);")
        ElseIf ext = ".ogm" Then
            List.Add("VirtualDub.SaveSegmentedOGM(" + Chr(34) + FixPaths(path) + Chr(34) + ", " + size.ToString + ", 0);")
        ElseIf ext = ".mkv" Then
            List.Add("VirtualDub.SaveSegmentedMKV(" + Chr(34) + FixPaths(path) + Chr(34) + ", " + size.ToString + ", 0);")
        End If
    End Sub
    Public Sub SaveWAV(ByVal path As String)
        List.Add("VirtualDub.SaveWAV(" + Chr(34) + FixPaths(path) + Chr(34) + ");")
    End Sub
    Public Sub Subset_Clear()
        List.Add("VirtualDub.subset.Clear();")
    End Sub
    Public Sub RemoveInputStreams()
        List.Add("VirtualDub.RemoveInputStreams();")
    End Sub

    'Stream
    Public Class video
        Public Shared Sub SetMode(ByVal mode As VDScript.VideoMode)
            AddLine("video.SetMode", "VirtualDub.video.SetMode(" + CInt(mode).ToString + ");")
        End Sub
        Public Shared Sub SetRange(ByVal start As Integer, ByVal length As Integer)
            AddLine("video.SetRange", "VirtualDub.video.SetRange(" + start.ToString + ", " + length.ToString + ");")
        End Sub
        Public Shared Sub SetCompression(ByVal arguments As String, ByVal kbytes_per_sec As Double)
            ' The %kbytes_per_sec% placeholder in the stored arguments is replaced by the rounded
            ' rate.
            AddLine("video.SetCompression", "VirtualDub.video.SetCompression(" + arguments.Replace("%kbytes_per_sec%", CInt(kbytes_per_sec).ToString) + ");")
        End Sub
        Public Shared Sub SetCompData(ByVal byteArray() As Byte)
            ' With no data, no line is added and an existing SetCompData line stays.
            If byteArray Is Nothing Then Exit Sub
            ' Writes the byte count, then the bytes as Base64.
            AddLine("video.SetCompData", "VirtualDub.video.SetCompData(" + byteArray.Length.ToString + "," + Chr(34) + Convert.ToBase64String(byteArray) + Chr(34) + ");")
        End Sub
        Public Shared Sub AddComment(ByVal commentType As VDScript.CommentType, ByVal tag As String, ByVal value As String)
            List.Add("VirtualDub.video.AddComment(" + VDScript.GetCommentID(commentType) + "," + Chr(34) + tag + Chr(34) + "," + Chr(34) + FixQuotes(value) + Chr(34) + ");")
        End Sub
    End Class

    ''' <summary>
    ''' mIndex is written into "stream[n]" on every line. These lines go straight into List, not
    ''' through AddLine, so repeated calls add duplicate lines.
    ''' </summary>
    Public Class VDStream
        Private mIndex As Integer
        Public Sub AddComment(ByVal commentType As VDScript.CommentType, ByVal tag As String, ByVal value As String)
            List.Add("VirtualDub.stream[" + mIndex.ToString + "].AddComment(" + VDScript.GetCommentID(commentType) + "," + Chr(34) + tag + Chr(34) + "," + Chr(34) + FixQuotes(value) + Chr(34) + ");")
        End Sub
        Public Sub AddComment(ByVal id As String, ByVal tag As String, ByVal value As String)
            List.Add("VirtualDub.stream[" + mIndex.ToString + "].AddComment(" + id + "," + Chr(34) + tag + Chr(34) + "," + Chr(34) + FixQuotes(value) + Chr(34) + ");")
        End Sub
        Public Sub AddCommentLanguage(ByVal la As LanguageItem)
            List.Add("VirtualDub.stream[" + mIndex.ToString + "].AddComment(" + VDScript.GetCommentID(la) + "," + Chr(34) + Chr(34) + "," + Chr(34) + VDScript.FixQuotes(VDScript.GetCommendLanguageString(la)) + Chr(34) + ");")
        End Sub
        Public Sub SetSource(ByVal path As String, ByVal inputType As VDScript.InputType)
            List.Add("VirtualDub.stream[" + mIndex.ToString + "].SetSource(" + Chr(34) + VDScript.FixPaths(path) + Chr(34) + "," + VDScript.GetInputType(inputType) + ");")
        End Sub
        Public Sub SetSource(ByVal path As String, ByVal inputType As VDScript.InputType, ByVal mp3Type As Integer)
            List.Add("VirtualDub.stream[" + mIndex.ToString + "].SetSource(" + Chr(34) + VDScript.FixPaths(path) + Chr(34) + "," + VDScript.GetInputType(inputType) + "," + mp3Type.ToString + ");")
        End Sub
        Public Sub Demux(ByVal path As String)
            List.Add("VirtualDub.stream[" + mIndex.ToString + "].Demux(" + Chr(34) + VDScript.FixPaths(path) + Chr(34) + ");")
        End Sub

        Public Sub SetMode(ByVal mode As AudioMode)
            List.Add("VirtualDub.stream[" + mIndex.ToString + "].SetMode(" + CInt(mode).ToString + ");")
        End Sub
        Public Sub SetInterleave(ByVal skew As String)
            List.Add("VirtualDub.stream[" + mIndex.ToString + "].SetInterleave(1,500,1,0," + skew + ");")
        End Sub

        Public Sub New(ByVal index As Integer)
            Me.mIndex = index
        End Sub
    End Class

    ''' <summary>
    ''' Each call makes a new VDStream. It holds only the index, so nothing is kept between calls.
    ''' </summary>
    Public Function stream(ByVal index As Integer) As VDStream
        Return New VDStream(index)
    End Function
End Class

Public Class Log
    ''' <summary>
    ''' Holds the whole log. Every Update rewrites the text box from it, and it builds up even while
    ''' no text box is set.
    ''' </summary>
    Private Shared mText As String
    Public Shared mTextBox As TextBox

    Public Shared Sub Line(ByVal st As String)
        mText += st + NewLine
        Update()
    End Sub

    Public Shared Sub Lines(ByVal st As String)
        mText += StringHelp.FixBreak(st) + NewLine
        Update()
    End Sub

    ''' <summary>
    ''' Pads to two digits, so 5 gives "05"; larger values are left as they are.
    ''' </summary>
    Private Shared Function BuildTime(ByVal int As Integer) As String
        Dim ret As String = CStr(int)
        If ret.Length = 1 Then ret = "0" + ret
        Return ret
    End Function

    Public Shared Sub Time(ByVal start As Date, ByVal frames As Integer)
        Dim ts As New TimeSpan
        ts = Now.Subtract(start)

        Log.Line("Start time: " + start.ToLongTimeString)
        Log.Line("End time: " + Now.ToLongTimeString)
        Log.Line("Duration: " + BuildTime(ts.Hours) + ":" + BuildTime(ts.Minutes) + ":" + BuildTime(ts.Seconds))
        Try
            ' A run shorter than one second divides by zero, giving infinity. CInt then overflows,
            ' the error is swallowed, and no speed line is written.
            Dim fps As Integer = CInt(frames / (ts.Hours * 60 * 60 + ts.Minutes * 60 + ts.Seconds))
            Log.Line("Speed: " + fps.ToString + " fps")
        Catch
        End Try
    End Sub

    Private Shared Sub Update()
        If Not mTextBox Is Nothing Then
            ' Calls from a worker thread (MainForm.Encode) run on the text box's thread; Invoke
            ' waits, so mText is not changed by two threads at once.
            If mTextBox.InvokeRequired Then
                mTextBox.Invoke(New MethodInvoker(AddressOf Update))
                Return
            End If
            ' The whole log is reformatted and copied into the box each time, then the caret moves
            ' to the end so the newest line is visible.
            mText = g.FixDistance(mText)
            mText = StringHelp.FixBreak(mText)
            mTextBox.Text = mText
            mTextBox.SelectionStart = mTextBox.TextLength
            mTextBox.ScrollToCaret()
        End If
    End Sub
    Public Shared Sub Header(ByVal [str] As String)
        mText += NewLine + "---------- " + [str] + " ----------" + NewLine2
        Update()
    End Sub

    Public Shared Sub Save()
        ' Written next to the source as "<name>_DVX.log". Nothing is written when the log is
        ' empty.
        If mText <> "" Then StringHelp.ToFile(Filepath.GetDir(p.Source) + p.Name + "_DVX.log", mText)
    End Sub
    Public Shared Sub Clear()
        mText = ""
        Update()
    End Sub
End Class

Public Class HashTableGetKey
    Inherits Hashtable

    ''' <summary>
    ''' Linear search using reference identity (Is), so an equal but separate object is not found.
    ''' With no match the function returns Nothing.
    ''' </summary>
    Function GetKey(ByVal value As Object) As Object
        Dim key As Object
        For Each key In Me.Keys
            If Me(key) Is value Then
                Return key
            End If
        Next
    End Function

    Function GetValue(ByVal key As Object) As Object
        Dim value As Object
        value = Me.Item(key)
        Return value
    End Function
End Class

Public Class Calc
    Public Shared Function GetPercent() As Integer
        Try
            ' Any error, such as a zero divisor, gives 0.
            Return CInt(GetBPF() / p.Comresibility * 100)
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Must run before GetBitrate, which subtracts p.FilesKB. With mkvmerge each enabled subtitle
    ''' reserves 0.256 KB per target second, so 5400 s reserves 1382 KB.
    ''' </summary>
    Public Shared Sub CalcFilesKBytes()
        p.FilesKB = 0

        If p.MkvmergeEnabled Then
            For Each i As Subtitle In p.Subtitles
                If i.Enabled Then
                    p.FilesKB += CInt(p.TargetSeconds * 0.256)
                End If
            Next
        End If

        For Each i As String In p.Files
            p.FilesKB += FileHelp.GetKBytes(i)
        Next
    End Sub

    ''' <summary>
    ''' Kilobytes left after files and overhead, times 8.192, give kbit/s. With 700 MB (716800 KB),
    ''' no files, 10000 KB overhead and 5400 s: 706800 × 8 × 1.024 / 5400 ≈ 1072.
    ''' </summary>
    Public Shared Function GetBitrate() As Double
        Dim size As Integer = p.Size * 1024
        Dim filesKBytes As Integer = p.FilesKB

        size -= filesKBytes
        size -= GetOverheadKBytes()

        ' A zero length is set to 1 in the profile itself, so the division never fails.
        If p.TargetSeconds = 0 Then p.TargetSeconds = 1

        Return CInt(size * 8 * 1.024 / p.TargetSeconds)
    End Function

    ''' <summary>
    ''' The inverse of the GetBitrate formula: bitrate × seconds / 8 / 1.024 gives kilobytes.
    ''' </summary>
    Public Overloads Shared Function GetVideoKBytes() As Integer
        Return CInt(p.Bitrate * p.TargetSeconds / 8 / 1.024)
    End Function

    ''' <summary>
    ''' val is the target frame count, so most overhead scales with frames. With 5400 s at 25 fps,
    ''' val is 135000, and mkv adds 1755 KB. An mkv container or mkvmerge is checked before mp4.
    ''' </summary>
    Public Shared Function GetOverheadKBytes() As Integer
        Dim val As Integer = CInt(p.TargetSeconds * Target.GetRate)
        Dim size As Double

        If p.Container = "mkv" OrElse p.MkvmergeEnabled Then
            size += val * 0.013
        ElseIf p.Container = "mp4" OrElse p.Mux3ivxMP4 Then
            size += val * 0.02
        ElseIf p.Container = "avi" Then
            size += val * 0.024

            ' Audio whose VirtualDub line holds "0x00000202,1", the MP3 input code followed by a
            ' type of 1 as SetSource writes it, costs more per frame than other audio.
            If StringHelp.Contains(p.Audio0.VD, "0x00000202,1") Then
                size += val * 0.038
            ElseIf p.Audio0.VD <> "" Then
                size += val * 0.023
            End If

            If StringHelp.Contains(p.Audio1.VD, "0x00000202,1") Then
                size += val * 0.038
            ElseIf p.Audio1.VD <> "" Then
                ' For the second stream, audio without that code is charged 0.8% of the target
                ' size instead of a per-frame amount.
                size += (p.Size * 1024) * 0.008
            End If
        ElseIf p.Container = "ogm" Then
            ' Ogm overhead is a share of the target size, not of the frame count.
            size += p.Size * 1024 * 0.0085
        End If

        If p.XCD Then size += (p.Size * 1024) * 0.0125

        Return CInt(size)
    End Function


    Public Overloads Shared Function GetAudioKBytes() As Integer
        Return CInt(GetAudioBitrate() * p.TargetSeconds / 8 / 1.024)
    End Function

    Public Shared Function GetAudioBitrate() As Double
        Return p.Audio0.Bitrate + p.Audio1.Bitrate
    End Function

    Public Shared Sub SetAudioBitrateFromFile(ByVal a As AudioSettings)
        ' The bitrate is read from the file only when a file is set, BS is empty and VD is set but
        ' does not contain "SetMode(1)". Otherwise the stored bitrate stays.
        If a.File <> "" AndAlso a.BS = "" AndAlso Not StringHelp.Contains(a.VD, "SetMode(1)") AndAlso a.VD <> "" Then a.Bitrate = FileHelp.GetBitrate(a.File, p.SourceSeconds)
    End Sub
End Class
