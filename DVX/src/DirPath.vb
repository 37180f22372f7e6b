' Gathers shared helpers: file operations that swallow errors and fall back to default values, a
' thread starter, a usage counter for recently used files and folders, string-based path
' splitting, and a serializable set of video codec settings. Frequently works on a Hashtable owned
' by the caller that maps paths to hit counts, holds at most ten entries, and drops paths that no
' longer exist on each update or lookup. Encoder keeps separate setting lists for each of four
' passes. The matching Set method writes them to the registry just before that pass runs, and
' dynamic entries are resolved from macros only at that moment.
Imports System.IO
Imports System.Threading
Imports System.Collections.Specialized
Imports System.Reflection
Imports Microsoft.Win32

Public Class FileHelp
    Public Sub New()
    End Sub

    Public Shared Sub Move(ByVal source As String, ByVal target As String)
        Try
            ' An existing target is replaced only by a move that succeeds: a missing or locked
            ' source leaves it as it was. All failures are swallowed.
            FileIO.FileSystem.MoveFile(source, target, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites an existing target. Any failure, such as a missing or locked source, is
    ''' swallowed.
    ''' </summary>
    Public Shared Function Copy(ByVal source As String, ByVal target As String) As Boolean
        Try
            File.Copy(source, target, True)
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Errors such as a locked file are swallowed, so callers cannot assume the file is gone
    ''' afterwards.
    ''' </summary>
    Public Shared Sub Delete(ByVal path As String)
        Try
            File.Delete(path)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Result is in kilobits per second from the size in bytes: a 1,000,000 byte file over 100
    ''' seconds gives 8,000 kbit / 100 = 80. A file that cannot be read counts as 0 bytes.
    ''' </summary>
    Public Shared Function GetBitrate(ByVal path As String, ByVal seconds As Integer) As Double
        Dim kBits As Double = (GetBytes(path) * 8) / 1000

        ' A zero duration returns 0 rather than dividing, which for a Double would give Infinity.
        If seconds = 0 Then
            Return 0
        End If

        Return kBits / seconds
    End Function

    ''' <summary>
    ''' On any failure, such as a missing file, the Catch falls through and the function returns the
    ''' Long default, 0.
    ''' </summary>
    Public Shared Function GetBytes(ByVal path As String) As Long
        Try
            Return (New FileInfo(path)).Length
        Catch
        End Try
    End Function

    ''' <summary>
    ''' On failure the function returns the default DateTime value.
    ''' </summary>
    Public Shared Function GetLastWriteTime(ByVal path As String) As DateTime
        Try
            Return (New FileInfo(path)).LastWriteTime
        Catch
        End Try
    End Function

    ''' <summary>
    ''' CInt rounds half to even: 1535 bytes gives 1.499 and so 1, and 2560 bytes gives 2.5 and so
    ''' 2.
    ''' </summary>
    Public Shared Function GetKBytes(ByVal path As String) As Integer
        Return CInt(FileHelp.GetBytes(path) / 1024)
    End Function

    ''' <summary>
    ''' Polls 21 times with 200 ms between checks, about 4.2 seconds in all. Returns True once the
    ''' file appears, or the Boolean default False if it never does. Blocks the calling thread
    ''' throughout.
    ''' </summary>
    Public Shared Function Wait(ByVal path As String) As Boolean
        For x As Integer = 0 To 20
            If File.Exists(path) Then Return True
            Thread.Sleep(200)
        Next
    End Function
End Class

Public Class ThreadHelp
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The new thread is a foreground thread, so it keeps the process alive until it ends. No
    ''' handle is returned, so callers cannot join or abort it.
    ''' </summary>
    Public Shared Sub Start(ByVal start As ThreadStart)
        Dim t As New Thread(start)
        t.Start()
    End Sub
End Class

Public Class Frequently
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Values are Integer hit counts keyed by path string. A new value enters with count 0, not 1.
    ''' </summary>
    Private Shared Sub Update(ByVal table As Hashtable, ByVal value As String)
        If table.ContainsKey(value) Then
            table(value) = CInt(table(value)) + 1

            ' Once any count reaches 100, every entry is discarded at once, including the value
            ' just counted, and counting starts over.
            If CInt(table(value)) > 99 Then
                table.Clear()
            End If
        Else
            ' With ten or more entries, the one with the lowest count is evicted before the new
            ' one is added, so the table never grows past ten. Among equal counts the first one
            ' the Hashtable enumerates goes, and that order is unspecified.
            If table.Count > 9 Then
                Dim minCount As Integer = -1
                Dim minKey As String

                For Each k As String In table.Keys
                    ' A minCount of -1 means nothing has been seen yet, so the first key always
                    ' becomes the candidate.
                    If CInt(table(k)) < minCount OrElse minCount = -1 Then
                        minCount = CInt(table(k))
                        minKey = k
                    End If
                Next

                table.Remove(minKey)
            End If

            table.Add(value, 0)
        End If
    End Sub

    ''' <summary>
    ''' Counting runs before pruning, so a value naming a folder that does not exist is added and
    ''' then removed straight away.
    ''' </summary>
    Public Shared Sub UpdateDirectories(ByVal table As Hashtable, ByVal value As String)
        Frequently.Update(table, value)
        Frequently.RemoveMissingDirs(table)
    End Sub

    Public Shared Sub UpdateFiles(ByVal table As Hashtable, ByVal value As String)
        Frequently.Update(table, value)
        Frequently.RemoveMissingFiles(table)
    End Sub

    ''' <summary>
    ''' Pruning first means the returned path existed at the time of the check.
    ''' </summary>
    Public Shared Function GetMostFrequentFile(ByVal table As Hashtable) As String
        Frequently.RemoveMissingFiles(table)
        Return Frequently.GetMostFrequent(table)
    End Function

    Public Shared Function GetMostFrequentDir(ByVal table As Hashtable) As String
        Frequently.RemoveMissingDirs(table)
        Return Frequently.GetMostFrequent(table)
    End Function

    ''' <summary>
    ''' Returns "" for an empty table. Starting at -1 lets a key with count 0 win. On ties the first
    ''' key enumerated wins, and a Hashtable's order is unspecified.
    ''' </summary>
    Private Shared Function GetMostFrequent(ByVal table As Hashtable) As String
        Dim maxCount As Integer = -1
        Dim mostFrequent As String = ""

        For Each k As String In table.Keys
            If CInt(table(k)) > maxCount Then
                maxCount = CInt(table(k))
                mostFrequent = k
            End If
        Next

        Return mostFrequent
    End Function

    Private Shared Sub RemoveMissingDirs(ByVal table As Hashtable)
        ' Keys are collected first and removed afterwards, because removing from a Hashtable while
        ' enumerating its Keys throws InvalidOperationException.
        Dim remove As New StringCollection

        For Each k As String In table.Keys
            If Not Directory.Exists(k) Then
                remove.Add(k)
            End If
        Next

        For Each i As String In remove
            table.Remove(i)
        Next
    End Sub

    ''' <summary>
    ''' Uses the same two-step removal as RemoveMissingDirs but tests File.Exists, so a folder path
    ''' stored here is dropped.
    ''' </summary>
    Private Shared Sub RemoveMissingFiles(ByVal table As Hashtable)
        Dim remove As New StringCollection
        For Each k As String In table.Keys
            If Not File.Exists(k) Then
                remove.Add(k)
            End If
        Next

        For Each i As String In remove
            table.Remove(i)
        Next
    End Sub
End Class

Public Class Filepath
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Example: "C:\a\b.txt" gives "C:\a\".
    ''' </summary>
    Public Shared Function GetDir(ByVal path As String) As String
        If path = "" OrElse path Is Nothing Then Return ""
        ' Keeps everything up to and including the last separator. A path with no separator has
        ' no folder part and gives "".
        If StringHelp.Contains(path, DirPath.Separator) Then Return StringHelp.GetLeftLast(path, DirPath.Separator) + DirPath.Separator
        Return ""
    End Function

    ''' <summary>
    ''' Example: "C:\a\Movie.AVI" gives "C:\a\Movie", the full path without its extension.
    ''' </summary>
    Public Shared Function GetDirAndName(ByVal path As String) As String
        Return Filepath.GetDir(path) + Filepath.GetName(path)
    End Function

    ''' <summary>
    ''' Example: "C:\a\Movie.AVI" gives "Movie.avi", because GetExt lowercases the extension.
    ''' </summary>
    Public Shared Function GetNameAndExt(ByVal path As String) As String
        Return Filepath.GetName(path) + Filepath.GetExt(path)
    End Function

    ''' <summary>Returns the file extension of a path. If no extension exists then an empty string is returned.</summary>
    ''' <param name="path">The path which should be used.</param>
    Public Shared Function GetExt(ByVal path As String) As String
        ' Only the text after the last dot is taken, with the dot put back and the text
        ' lowercased: "C:\a\b.tar.GZ" gives ".gz".
        If path = "" OrElse path Is Nothing OrElse Not StringHelp.Contains(path, ".") Then
            Return ""
        Else
            Return "." + StringHelp.GetRightLast(path, ".").ToLower()
        End If
    End Function

    ''' <summary>
    ''' Returns the directory of the path but without the trailing separator.
    ''' </summary>
    ''' <param name="path">The path which should be used.</param>
    Public Shared Function GetDirNoSep(ByVal path As String) As String
        ' "C:\a\b.txt" gives "C:\a", while "C:\b.txt" gives "C:\" because TrimSeparator keeps the
        ' separator of a drive root.
        path = Filepath.GetDir(path)
        If path.EndsWith(DirPath.Separator) Then path = Filepath.TrimSeparator(path)
        Return path
    End Function

    ''' <summary>Returns the filename which could be the directory of a folder or the filename of a file. The filename is returned without the extension.</summary>
    ''' <param name="path">The path which should be used.</param>
    ''' <returns>The filename without extension.</returns>
    Public Shared Function GetName(ByVal path As String) As String
        If path = "" OrElse path Is Nothing Then Return ""

        Dim ret As String = path

        ' Strips the folder part first, then everything from the last dot: "C:\a\b.tar.gz" gives
        ' "b.tar".
        If StringHelp.Contains(ret, DirPath.Separator) Then ret = StringHelp.GetRightLast(ret, DirPath.Separator)
        If StringHelp.Contains(ret, ".") Then ret = StringHelp.GetLeftLast(ret, ".")

        Return ret
    End Function

    ''' <summary>Trims the directory separator at the end of a path.</summary>
    ''' <param name="path">The path which should be used.</param>
    Public Shared Function TrimSeparator(ByVal path As String) As String
        If path = "" OrElse path Is Nothing Then Return ""

        ' A drive root such as "C:\" keeps its separator, since "C:" alone names the current
        ' folder on that drive, not its root. TrimEnd removes every trailing separator, so
        ' "C:\a\\" gives "C:\a".
        If path.EndsWith(DirPath.Separator) AndAlso Not path.EndsWith(":" + DirPath.Separator) Then
            Return path.TrimEnd(DirPath.Separator)
        Else
            Return path
        End If
    End Function

    Public Shared Function GetDirNameOnly(ByVal path As String) As String
        ' Gives the innermost folder of the path: "C:\a\b.txt" gives "a".
        Return StringHelp.GetRightLast(Filepath.GetDirNoSep(path), "\")
    End Function
End Class

''' <summary>
''' Holds one codec's settings for four passes. Static lists hold fixed values. Dynamic lists hold
''' text with %macros% that is resolved only when written. The Binary fields hold a codec state
''' block, used when RegKey is empty. The ShowDialog methods let the user change settings and keep
''' what the dialog leaves behind, and the Set methods write a pass's lists before that pass.
''' </summary>
<Serializable()> Public Class Encoder
    Implements System.Runtime.Serialization.ISerializable, IComparable
    ''' <summary>
    ''' Serialization and CompareTo both walk GetType().GetFields(), which returns public fields
    ''' only. Only these public fields are therefore stored and compared.
    ''' </summary>
    Public Name, Type, RegKey, FourCC, VDMSetCompression As String
    Public Passes, SupportedPasses As Integer
    Public RegRoot As RegRoot
    Public Ignore As StringCollection
    Public ImageIndex As Integer
    ''' <summary>
    ''' Each instance starts with empty lists. The deserializing constructor keeps these empty lists
    ''' for any field absent from the stored data.
    ''' </summary>
    Public StaticFirstPass, StaticSecondPass, StaticCredits, StaticCompTest As New SortedList
    Public DynamicFirstPass, DynamicSecondPass, DynamicCredits, DynamicCompTest As New SortedList
    Public BinaryFirstPass, BinarySecondPass, BinaryCredits, BinaryCompTest As Byte()

    Sub New(ByVal name As String, ByVal regKey As String, ByVal fourCC As String, ByVal vdmSetCompression As String, ByVal supportedPasses As Integer, ByVal passes As Integer, ByVal regRoot As RegRoot, ByVal type As String, ByVal imageIndex As Integer)
        Me.Name = name
        Me.RegKey = regKey
        Me.FourCC = fourCC
        Me.VDMSetCompression = vdmSetCompression
        Me.SupportedPasses = supportedPasses
        Me.Passes = passes
        Me.RegRoot = regRoot
        Me.Type = type
        Me.ImageIndex = imageIndex
    End Sub

    Public Overrides Function ToString() As String
        Return Me.Name
    End Function

    ''' <summary>
    ''' These are bit flags, so one call can target several passes, and All is 15.
    ''' </summary>
    Public Enum Pass
        First = 1
        Second = 2
        Credits = 4
        CompTest = 8
        All = First Or Second Or Credits Or CompTest
    End Enum

    Enum DivXPass
        [Single] = 0
        SingleQuality = 1
        First = 2
        Second = 3
    End Enum

    Enum XviDPass
        [Single] = 0
        First = 1
        Second = 2
    End Enum

    ''' <summary>
    ''' Each pass whose flag is set gets its own entry. A later call with the same key overwrites
    ''' only the passes it names: "VBR Mode" below ends up as 2, 3, 1 and 1 for the four passes.
    ''' </summary>
    Public Sub SetStatic(ByVal key As String, ByVal value As Object, Optional ByVal flags As Pass = Pass.All)
        If OOP.g.ContainsFlag(flags, Pass.First) Then StaticFirstPass(key) = value
        If OOP.g.ContainsFlag(flags, Pass.Second) Then StaticSecondPass(key) = value
        If OOP.g.ContainsFlag(flags, Pass.Credits) Then StaticCredits(key) = value
        If OOP.g.ContainsFlag(flags, Pass.CompTest) Then StaticCompTest(key) = value
    End Sub

    ''' <summary>
    ''' Values are text templates, resolved only when SetRegDynamic writes them, so they use the
    ''' macro values current at that moment.
    ''' </summary>
    Public Sub SetDynamic(ByVal key As String, ByVal value As Object, Optional ByVal flags As Pass = Pass.All)
        If OOP.g.ContainsFlag(flags, Pass.First) Then DynamicFirstPass(key) = value
        If OOP.g.ContainsFlag(flags, Pass.Second) Then DynamicSecondPass(key) = value
        If OOP.g.ContainsFlag(flags, Pass.Credits) Then DynamicCredits(key) = value
        If OOP.g.ContainsFlag(flags, Pass.CompTest) Then DynamicCompTest(key) = value
    End Sub

    ''' <summary>
    ''' Static values are written before dynamic ones, so a key present in both lists ends up with
    ''' the dynamic value. With an empty RegKey nothing is written here; those codecs keep their
    ''' state in the Binary fields filled by the dialog methods.
    ''' </summary>
    Public Sub SetFirstPass()
        If Me.RegKey <> "" Then
            SetRegStatic(StaticFirstPass)
            SetRegDynamic(DynamicFirstPass)
        End If
    End Sub

    Public Sub SetSecondPass()
        If Me.RegKey <> "" Then
            SetRegStatic(StaticSecondPass)
            SetRegDynamic(DynamicSecondPass)
        End If
    End Sub

    Public Sub SetCredits()
        If Me.RegKey <> "" Then
            SetRegStatic(StaticCredits)
            SetRegDynamic(DynamicCredits)
        End If
    End Sub

    Public Sub SetCompTest()
        If Me.RegKey <> "" Then
            SetRegStatic(StaticCompTest)
            SetRegDynamic(DynamicCompTest)
        End If
    End Sub

    ''' <summary>
    ''' For a registry codec the dialog edits the registry directly. Afterwards every value under
    ''' RegKey replaces this pass's Static list, including values this class never set. Otherwise
    ''' the current binary state goes to the dialog, and the state it returns replaces it.
    ''' </summary>
    Public Sub ShowDialogFirstPass(ByVal owner As IntPtr)
        If Me.RegKey <> "" Then
            VFW.ShowCodecForm(Me.FourCC, owner)
            StaticFirstPass = Me.GetRegAll()
        Else
            Me.BinaryFirstPass = VFW.ShowCodecForm(Me.BinaryFirstPass, Me.FourCC, owner)
        End If
    End Sub

    Public Sub ShowDialogSecondPass(ByVal owner As IntPtr)
        If Me.RegKey <> "" Then
            VFW.ShowCodecForm(Me.FourCC, owner)
            StaticSecondPass = Me.GetRegAll()
        Else
            Me.BinarySecondPass = VFW.ShowCodecForm(Me.BinarySecondPass, Me.FourCC, owner)
        End If
    End Sub

    Public Sub ShowDialogCredits(ByVal owner As IntPtr)
        If Me.RegKey <> "" Then
            VFW.ShowCodecForm(Me.FourCC, owner)
            StaticCredits = Me.GetRegAll()
        Else
            Me.BinaryCredits = VFW.ShowCodecForm(Me.BinaryCredits, Me.FourCC, owner)
        End If
    End Sub

    Public Sub ShowDialogCompTest(ByVal owner As IntPtr)
        If Me.RegKey <> "" Then
            VFW.ShowCodecForm(Me.FourCC, owner)
            StaticCompTest = Me.GetRegAll()
        Else
            Me.BinaryCompTest = VFW.ShowCodecForm(Me.BinaryCompTest, Me.FourCC, owner)
        End If
    End Sub

    ''' <summary>
    ''' Names in Ignore are never written, even when GetRegAll has read them back into a Static
    ''' list. A RegRoot other than CurrentUser or LocalMachine writes nothing, but the value is
    ''' still logged.
    ''' </summary>
    Public Sub SetReg(ByVal name As String, ByVal value As Object)
        If Not Me.Ignore Is Nothing AndAlso Me.Ignore.Contains(name) Then
            Exit Sub
        End If

        If Me.RegRoot = RegRoot.CurrentUser Then
            Registry.CurrentUser.CreateSubKey(Me.RegKey).SetValue(name, value)
            ' Mono writes registry changes to its files only seconds later, and the encoder
            ' started next reads them from there.
            Registry.CurrentUser.CreateSubKey(Me.RegKey).Flush()
        ElseIf Me.RegRoot = RegRoot.LocalMachine Then
            Registry.LocalMachine.CreateSubKey(Me.RegKey).SetValue(name, value)
            Registry.LocalMachine.CreateSubKey(Me.RegKey).Flush()
        End If

        ' CStr throws for values such as byte arrays. The Try keeps a logging failure from
        ' aborting the caller's write loop.
        Try
            Log.Line(name + ": " + CStr(value))
        Catch ex As Exception
        End Try
    End Sub

    Public Sub SetRegStatic(ByVal sl As SortedList)
        ' Writes an empty log line to separate this block of settings from the previous one.
        Log.Line("")

        For Each key As String In sl.Keys
            Me.SetReg(key, sl(key))
        Next
    End Sub

    Public Sub SetRegDynamic(ByVal sl As SortedList)
        Log.Line("")

        For Each key As String In sl.Keys
            Dim value As String = CStr(sl(key))

            ' Text containing "Return " is a code snippet, as in the defaults below. Its macros
            ' are expanded, the result goes through OOP.g.Eval, and what that returns is written.
            ' Other text gets macro expansion only and is written as a string.
            If StringHelp.Contains(value, "Return ") Then
                Me.SetReg(key, OOP.g.Eval(OOP.g.SolveMacros(value)))
            Else
                Me.SetReg(key, OOP.g.SolveMacros(value))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns Nothing for any RegRoot other than the two handled.
    ''' </summary>
    Public Function GetReg(ByVal key As String, ByVal subkey As String) As Object
        If Me.RegRoot = RegRoot.CurrentUser Then
            Return Registry.CurrentUser.OpenSubKey(key).GetValue(subkey)
        ElseIf Me.RegRoot = RegRoot.LocalMachine Then
            Return Registry.LocalMachine.OpenSubKey(key).GetValue(subkey)
        End If
    End Function

    ''' <summary>
    ''' CreateSubKey opens the key, creating it if absent, so a codec that was never configured
    ''' gives an empty list instead of failing.
    ''' </summary>
    Private Function GetRegAll() As SortedList
        Dim sl As New SortedList

        If Me.RegRoot = RegRoot.CurrentUser Then
            For Each key As String In Registry.CurrentUser.CreateSubKey(Me.RegKey).GetValueNames
                sl.Add(key, GetReg(Me.RegKey, key))
            Next
        End If

        If Me.RegRoot = RegRoot.LocalMachine Then
            For Each key As String In Registry.LocalMachine.CreateSubKey(Me.RegKey).GetValueNames
                sl.Add(key, GetReg(Me.RegKey, key))
            Next
        End If

        Return sl
    End Function

    ''' <summary>
    ''' Registry-based defaults: RegKey is set, so the Set and dialog methods use the registry paths
    ''' and the Binary fields stay unused.
    ''' </summary>
    Public Shared Function GetDivXDefaults() As Encoder
        Dim ret As New Encoder("DivX", "Software\DivXNetworks\DivX4Windows", "divx", "0x78766964,0,10000,0", 9, 2, RegRoot.CurrentUser, "vfw", 17)

        ret.SetStatic("Bidirectional Encoding", 1, Pass.All)
        ret.SetStatic("VBR Mode", 2, Pass.First)
        ret.SetStatic("VBR Mode", 3, Pass.Second)
        ret.SetStatic("VBR Mode", 1, Pass.Credits Or Pass.CompTest)
        ret.SetStatic("use_mvfile", 0, Pass.First Or Pass.Second)
        ret.SetStatic("Write log file", 1)
        ret.SetStatic("Disable feedback", 1)
        ret.SetStatic("Disable Profile Page", 1)
        ret.SetStatic("Quality", 5)
        ret.SetStatic("Psychovisual Enhancement", 0)
        ret.SetStatic("5.0 Psychovisual Mode", 2)
        ret.SetStatic("VBR Quality v5", 250, Pass.Credits)
        ret.SetStatic("VBR Quality v5", 20, Pass.CompTest)

        ' The snippet is evaluated at write time: a %video_bitrate% of 800 is written as 800000,
        ' and only for the first and second passes.
        ret.SetDynamic("Bitrate", "Return %video_bitrate% * 1000", Pass.First Or Pass.Second)
        ret.SetDynamic("Log File Name", "%source_dir%\%target_name%_DivX.log")
        ret.SetDynamic("MV File Name", "%source_dir%\%target_name%_DivXMV.bin")
        ret.SetDynamic("Nth Pass debug file name", "%source_dir%\%target_name%_DivXNth.txt")

        ' These names are never written back, even after a dialog reads them into the Static
        ' lists.
        ret.Ignore = New StringCollection()

        ret.Ignore.Add("Auto PP")
        ret.Ignore.Add("Auto PP Level")
        ret.Ignore.Add("Brightness")
        ret.Ignore.Add("Contrast")
        ret.Ignore.Add("Deblock PP Level")
        ret.Ignore.Add("Dering PP Level")
        ret.Ignore.Add("Disable Logo")
        ret.Ignore.Add("Disable PP")
        ret.Ignore.Add("Double Buffering")
        ret.Ignore.Add("Extended Overlay Mode")
        ret.Ignore.Add("Extended Yuv Mode")
        ret.Ignore.Add("Postprocessing")
        ret.Ignore.Add("Saturation")
        ret.Ignore.Add("Smooth Playback")
        ret.Ignore.Add("Support Generic Mpeg-4")
        ret.Ignore.Add("Warmth Filter")
        ret.Ignore.Add("Warmth Strength")

        Return ret
    End Function

    Public Shared Function GetXviDDefaults() As Encoder
        Dim ret As New Encoder("XviD", "Software\GNU\XviD", "xvid", "0x64697678,0,10000,0", 2, 2, RegRoot.CurrentUser, "vfw", 18)

        ret.SetStatic("max_bframes", 1)
        ret.SetStatic("use_bvop", 1)
        ret.SetStatic("chromame", 1)
        ret.SetStatic("vhq_mode", 1)
        ret.SetStatic("display_status", 0)

        ret.SetStatic("mode", 1, Pass.First)
        ret.SetStatic("mode", 2, Pass.Second)
        ret.SetStatic("mode", 0, Pass.Credits Or Pass.CompTest)
        ret.SetStatic("use_2pass_bitrate", 0, Pass.Credits Or Pass.CompTest)
        ret.SetStatic("desired_quant", 200, Pass.CompTest)
        ret.SetStatic("desired_quant", 2000, Pass.Credits)

        Dim c As String

        ' Worked example: with %target_seconds% 3600, %target_frames% 90000 and %credits_start% 0,
        ' rate is 25 and sec stays 3600. For %video_bitrate% 800 the sum is 800*3600/8 = 360000,
        ' then /1.024 = 351562.5. Adding 3600*25*0.024 = 2160 gives 353722.5, which CInt rounds to
        ' the even 353722.
        c = "Dim sec As Double = %target_seconds%" + vbCrLf
        c += "Dim rate As Double = %target_frames% / %target_seconds%" + vbCrLf
        ' A positive %credits_start% is a frame number, and sec becomes the time up to it: 85000 /
        ' 25 = 3400 seconds. Only the part before that frame is then counted.
        c += "If %credits_start% > 0 Then" + vbCrLf
        c += "sec = %credits_start% / rate" + vbCrLf
        c += "End If" + vbCrLf
        c += "Return CInt((((%video_bitrate% * sec) / 8) / 1.024) + (sec * rate * 0.024))"

        ret.SetDynamic("desired_size", c, Pass.First Or Pass.Second)
        ret.SetDynamic("stats", "%source_dir%\%target_name%.pass")
        ' With the same values: 800 + (90000*0.024*8*1.024)/3600 = 800 + 4.9152, which CInt rounds
        ' to 805.
        ret.SetDynamic("bitrate", "Return CInt(%video_bitrate% + ((%target_frames% * 0.024 * 8 * 1.024) / %target_seconds%))", Pass.First Or Pass.Second)
        ret.Ignore = New StringCollection()

        ret.Ignore.Add("FilmEffect")
        ret.Ignore.Add("Deblock_Y")
        ret.Ignore.Add("Supported_4CC")
        ret.Ignore.Add("ForceColorspace")
        ret.Ignore.Add("Deblock_UV")
        ret.Ignore.Add("FlipVideo")

        Return ret
    End Function

    ''' <summary>
    ''' Each public field is read back by name and type. A field missing from the stored data or of
    ''' another type throws inside the Try and keeps its initializer value, so data lacking some
    ''' fields still loads.
    ''' </summary>
    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        For Each i As FieldInfo In Me.GetType().GetFields()
            Try
                i.SetValue(Me, info.GetValue(i.Name, i.FieldType))
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Writes every public field under its own name, which is what the constructor above reads
    ''' back.
    ''' </summary>
    Public Overridable Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        For Each i As FieldInfo In Me.GetType().GetFields()
            Try
                info.AddValue(i.Name, i.GetValue(Me))
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Compares only public fields whose type implements IComparable. The SortedList,
    ''' StringCollection and Byte() fields are skipped, and a field that is Nothing on either side
    ''' counts as equal. Returns 1 for any difference and never a negative number, so it tells equal
    ''' from different rather than ordering. FieldInfo.GetValue needs obj to be an Encoder.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        For Each i As FieldInfo In Me.GetType().GetFields()
            If GetType(IComparable).IsAssignableFrom(i.FieldType) Then
                Dim a As Object = i.GetValue(Me)
                Dim b As Object = i.GetValue(obj)

                If Not a Is Nothing AndAlso Not b Is Nothing Then
                    If CType(a, IComparable).CompareTo(b) <> 0 Then Return 1
                End If
            End If
        Next

        Return 0
    End Function
End Class
