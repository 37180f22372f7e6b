''' <summary>
''' Produces the final container file after encoding, driven by the project settings in OOP.p.
''' Mux3ivx builds a DirectShow graph that feeds the .avi beside the target, plus up to two audio
''' files, into an MP4 muxer filter and writes an .mp4 with the same directory and name. mkvmerge
''' instead builds one mkvmerge command line from the target video, the audio files, the enabled
''' subtitles of an .idx file, the title, the split size and the chapters, then logs it and starts
''' the process. GetOggID supports mkvmerge by asking mkvmerge for the track ID of an Ogg audio
''' file.
''' </summary>
Public Class Muxing
    Shared Sub Mux3ivx()
        Try
            If OOP.p.Mux3ivxMP4 Then
                With New DirectShow.DirectShowWrapper
                    Try
                        ' Input and output share the target's directory and name and differ only
                        ' in extension: the .avi is read and the .mp4 is written.
                        Dim fileSource = .AddSourceFilter(Filepath.GetDirAndName(OOP.p.TargetPath) & ".avi")
                        Dim writer = .AddWriterFilter(Filepath.GetDirAndName(OOP.p.TargetPath) & ".mp4")
                        ' The GUID matches the ClassID declared by MP43ivxPackage, which is
                        ' required under the same Mux3ivxMP4 flag that gates this method.
                        Dim mp4Muxer = .AddFilter("12C79975-0C8E-46BF-A680-2BAB64E2F4A4")
                        .Connect(fileSource, mp4Muxer)
                        .Connect(mp4Muxer, writer)

                        ' Each used audio slot gets its own source filter wired into the same
                        ' muxer; an empty File marks the slot as unused.
                        If OOP.p.Audio0.File <> "" Then
                            Dim audioSource0 = .AddSourceFilter(OOP.p.Audio0.File)
                            .Connect(audioSource0, mp4Muxer)
                        End If

                        If OOP.p.Audio1.File <> "" Then
                            Dim audioSource1 = .AddSourceFilter(OOP.p.Audio1.File)
                            .Connect(audioSource1, mp4Muxer)
                        End If

                        .Run()
                        .WaitForCompletion()
                    Finally
                        ' Close is in Finally so the graph is released even when adding,
                        ' connecting or running a filter throws; the exception then reaches the
                        ' outer handler.
                        .Close()
                    End Try
                End With
            End If
        Catch ex As Exception
            MessageBoxHelp.Show("Muxing with 3ivx failed: " & ex.ToString, "DVX Error", MessageBoxIcon.Error)
        End Try
    End Sub

    Shared Sub mkvmerge()
        If OOP.p.MkvmergeEnabled Then
            ' The command starts with the quoted executable path and the quoted .mkv output; each
            ' later option applies to the input file that follows it.
            Dim param = """" & Paths.GetPath("mkvmerge") & """ -o """ & Filepath.GetDirAndName(OOP.p.TargetPath) & ".mkv"""

            ' The ratio is forced either always, or only when the lowercased script text has no
            ' "esize(", a string that matches calls such as lanczosresize( or bicubicresize(.
            If OOP.p.MkvmergeDesiredAR OrElse
                (OOP.p.MkvmergeDesiredARIfNoResize AndAlso Not StringHelp.Contains(OOP.p.AVS.ToLower, "esize(")) Then

                ' Track 0 is the video; two decimals and the invariant culture give a dot on any
                ' locale, so 1.7778 becomes "--aspect-ratio 0:1.78".
                param &= " --aspect-ratio 0:" & OOP.g.GetRatio().ToString("f2", System.Globalization.NumberFormatInfo.InvariantInfo)
            ElseIf OOP.p.MkvmergeARCustom Then
                param &= " --aspect-ratio 0:" & OOP.p.MkvmergeARCustomValue
            End If

            param &= " " & """" & OOP.p.TargetPath & """"

            If OOP.p.Audio0.File <> "" Then
                If OOP.p.MkvmergeHeAAC Then
                    If Filepath.GetExt(OOP.p.Audio0.File) = ".mp4" OrElse
                        Filepath.GetExt(OOP.p.Audio0.File) = ".aac" Then

                        param &= " --aac-is-sbr 1"
                    End If
                End If

                param &= " --language "

                ' Ogg files use the track ID reported by GetOggID; any other audio file is
                ' addressed as track 1, so language code L gives "--language 1:L".
                If Filepath.GetExt(OOP.p.Audio0.File) = ".ogg" Then
                    param &= GetOggID(OOP.p.Audio0.File) & ":" & OOP.p.Audio0.Language.ID3
                Else
                    param &= "1:" & OOP.p.Audio0.Language.ID3
                End If

                param &= " " & """" & OOP.p.Audio0.File & """"
            End If

            If OOP.p.Audio1.File <> "" Then
                If OOP.p.MkvmergeHeAAC Then
                    If Filepath.GetExt(OOP.p.Audio1.File) = ".mp4" OrElse
                        Filepath.GetExt(OOP.p.Audio1.File) = ".aac" Then

                        param &= " --aac-is-sbr 1"
                    End If
                End If

                param &= " --language "

                If Filepath.GetExt(OOP.p.Audio1.File) = ".ogg" Then
                    param &= GetOggID(OOP.p.Audio1.File) & ":" & OOP.p.Audio1.Language.ID3
                Else
                    param &= "1:" & OOP.p.Audio1.Language.ID3
                End If

                param &= " " & """" & OOP.p.Audio1.File & """"
            End If

            Dim subNumbers = New StringList

            ' The sort works on a copy, so the order of OOP.p.Subtitles is left unchanged.
            Dim subtitleList = New ObjectList(OOP.p.Subtitles)
            subtitleList.Sort()

            For Each i As Subtitle In subtitleList
                If i.Enabled Then
                    subNumbers.Add(i.Number.ToString)
                    param &= " --language " & i.Number.ToString & ":" & i.Language.ID3
                End If
            Next

            ' All enabled numbers form one -s list, e.g. "-s 1,3", which applies to the .idx named
            ' after the source; with none enabled, no subtitle input is added.
            If subNumbers.Count > 0 Then
                Dim subString As String = StringHelp.Join(subNumbers.ToArray, ",")
                param &= " -s " & subString & " """ & Filepath.GetDirAndName(OOP.p.Source) & ".idx"""
            End If

            ' Each entry is input-file:track-ID. The video is file 0, and the subtitle entries
            ' refer to the input file that follows the audio files.
            param &= " --track-order 0:0"

            ' Traced: with both audio files and subtitle 2 enabled, the result is
            ' "0:0,1:1,2:1,3:2"; with no audio, the subtitles refer to file 1.
            Dim fileIndex As Integer = 1

            If OOP.p.Audio0.File <> "" Then
                param &= "," & fileIndex.ToString & ":1"
                fileIndex += 1
            End If

            If OOP.p.Audio1.File <> "" Then
                param &= "," & fileIndex.ToString & ":1"
                fileIndex += 1
            End If

            For Each i As Subtitle In OOP.p.Subtitles
                If i.Enabled Then param &= "," & fileIndex.ToString & ":" & i.Number.ToString
            Next

            param &= " --title """ & OOP.g.SolveMacros(OOP.p.MkvmergeTitle) & """"

            ' Splitting is added only when Size exceeds CDSize; for example, a CDSize of 700 adds
            ' "--split 700M".
            If OOP.p.Split AndAlso OOP.p.Size > OOP.p.CDSize Then
                param &= " --split " & OOP.p.CDSize.ToString & "M"
            End If

            If OOP.p.Chapters <> "" Then
                ' Exit For limits the body to one pass, and it runs only if the source directory
                ' holds at least one file; it writes the chapter text to <source
                ' name>_Chapters.txt.
                Dim fileArr = DirectoryHelp.GetFilePaths(Filepath.GetDir(OOP.p.Source))

                For Each i In fileArr
                    Dim chapterPath = Filepath.GetDirAndName(OOP.p.Source) & "_Chapters.txt"
                    StringHelp.ToFile(chapterPath, OOP.p.Chapters)
                    param &= " --chapters """ & chapterPath & """"
                    Exit For
                Next
            End If

            Log.Header("mkvmerge")
            Log.Line(param)
            ProcessHelp.Start(param, True, OOP.s.ProcessPriority)
        End If
    End Sub

    Shared Function GetOggID(ByVal path As String) As String
        ' Runs "mkvmerge -i" on the file and returns the first digits that follow "Track ID ";
        ' with no match, the result is an empty string.
        Return System.Text.RegularExpressions.Regex.Match(ProcessHelp.GetOutput(Paths.GetPath("mkvmerge"), "-i """ + path + """"), "(?<=Track ID )\d+").Value
    End Function
End Class
