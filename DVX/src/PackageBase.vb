Imports System.IO

''' <summary>
''' An outside program, filter or plugin DVX locates, checks, downloads and installs. Subclasses fill
''' the fields in New and override IsRequired. The found path is remembered in s.Paths under Name.
''' </summary>
Public MustInherit Class Package
    ''' <summary>
    ''' Owner of the dialogs packages open; MainForm and PathsForm set it.
    ''' </summary>
    Public Shared ActiveForm As Form

    ''' <summary>
    ''' URL base of the downloads, not the local Paths.DownloadDir().
    ''' </summary>
    Public Shared DownloadDir As String = "http://www.dvx-home.example/dvx/download/"

    Public Name As String = ""
    Public Description As String = ""
    Public Web As String = ""
    Public Version As String = ""
    Public DownloadFilename As String = ""
    ''' <summary>
    ''' DirectShow CLSID with braces; a filter with a ClassID must be registered.
    ''' </summary>
    Public ClassID As String = ""
    Public RestartAfterInstall As Boolean
    ''' <summary>
    ''' Version → file size in bytes.
    ''' </summary>
    Public VersionsSize As New Hashtable
    ''' <summary>
    ''' Version → file date (only the day counts).
    ''' </summary>
    Public VersionsDate As New Hashtable
    ''' <summary>
    ''' DictionaryEntry(name, StringDelegate) items; each lookup returns a found path or "".
    ''' </summary>
    Public SearchMethods As New ArrayList

    Private FilenameValue As String = ""

    Sub New()
        SearchMethods.Add(New DictionaryEntry("System directory", New StringDelegate(AddressOf FindInSystemDir)))
        ' Files shipped with DVX, like the always required help file, lie in its own folder.
        SearchMethods.Add(New DictionaryEntry("DVX directory", New StringDelegate(AddressOf FindInStartupDir)))
    End Sub

    Public Overridable Property Filename() As String
        Get
            Return FilenameValue
        End Get
        Set(ByVal value As String)
            FilenameValue = value
        End Set
    End Property

    ''' <summary>
    ''' The folder the file has to be in, ending with a separator, or "" when any folder will do.
    ''' </summary>
    Public Overridable ReadOnly Property FixedDir() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' "" when nothing can be downloaded, which disables the download button.
    ''' </summary>
    Public Overridable ReadOnly Property DownloadURL() As String
        Get
            If DownloadFilename = "" Then Return ""
            Return DownloadDir & DownloadFilename
        End Get
    End Property

    Public MustOverride Function IsRequired() As Boolean

    Public Overrides Function ToString() As String
        Return Name
    End Function

    Public Sub RemoveSearchMethod(ByVal methodName As String)
        For i = SearchMethods.Count - 1 To 0 Step -1
            If CStr(CType(SearchMethods(i), DictionaryEntry).Key) = methodName Then SearchMethods.RemoveAt(i)
        Next
    End Sub

    ''' <summary>
    ''' The remembered path, or "" when none is stored or the file is gone or has another name
    ''' (the help file name follows the language).
    ''' </summary>
    Public Function GetPathDirect() As String
        Dim ret = CStr(OOP.s.Paths(Name))

        If ret <> "" AndAlso File.Exists(ret) AndAlso Filepath.GetNameAndExt(ret).ToLower = Filename.ToLower Then
            Return ret
        End If

        Return ""
    End Function

    Public Sub SetPath(ByVal path As String)
        OOP.s.Paths(Name) = path
    End Sub

    ''' <summary>
    ''' The remembered path, else the first search hit, which is then remembered. With showDialog
    ''' the paths dialog opens on this package when nothing is found.
    ''' </summary>
    Public Function GetPath(ByVal showDialog As Boolean) As String
        Dim ret = GetPathDirect()
        If ret <> "" Then Return ret

        For Each i As DictionaryEntry In SearchMethods
            ret = CType(i.Value, StringDelegate).Invoke()

            If ret <> "" Then
                SetPath(ret)
                Return ret
            End If
        Next

        If showDialog Then
            ' Callers on worker threads (CreateFiles, Encode) get the dialog on the UI thread.
            If ActiveForm IsNot Nothing AndAlso ActiveForm.InvokeRequired Then
                ActiveForm.Invoke(New MethodInvoker(AddressOf ShowPathsForm))
            Else
                ShowPathsForm()
            End If

            Return GetPathDirect()
        End If

        Return ""
    End Function

    Friend Sub ShowPathsForm()
        Using f As New PathsForm
            f.lbPaths.SelectedItem = Me
            f.ShowDialog()
        End Using
    End Sub

    Public Function GetVersion() As String
        Return GetVersion(GetPath(False))
    End Function

    ''' <summary>
    ''' The version whose size in VersionsSize, else whose day in VersionsDate, matches the file;
    ''' "" when none does.
    ''' </summary>
    Public Function GetVersion(ByVal path As String) As String
        If path = "" OrElse Not File.Exists(path) Then Return ""

        Dim size = FileHelp.GetBytes(path)

        For Each i As DictionaryEntry In VersionsSize
            If CLng(i.Value) = size Then Return CStr(i.Key)
        Next

        Dim fileDate = FileHelp.GetLastWriteTime(path).Date

        For Each i As DictionaryEntry In VersionsDate
            If CDate(i.Value).Date = fileDate Then Return CStr(i.Key)
        Next

        Return ""
    End Function

    ''' <summary>
    ''' "" when the found file is usable: it lies in FixedDir (if set) and its filter (if any) is
    ''' registered. Also "" when nothing is found; GetStatus reports that.
    ''' </summary>
    Public Function GetProblemMessage() As String
        Dim path = GetPath(False)
        If path = "" Then Return ""

        If IsOutsideFixedDir(path) Then
            Return OOP.Res("The file must be located in the following directory:") & " " & FixedDir
        End If

        If IsUnregistered() Then
            Return OOP.Res("The DirectShow filter is not registered.")
        End If

        Return ""
    End Function

    Public Function GetStatus() As String
        If GetPath(False) = "" Then Return OOP.Res("The file couldn't be located.")
        Return GetProblemMessage()
    End Function

    ''' <summary>
    ''' Unzips the downloaded file into dir.
    ''' </summary>
    Public Sub Extract(ByVal dir As String)
        Zip.Unzip(GetDownloadPath(), dir)
    End Sub

    ''' <summary>
    ''' Installs the download in Paths.DownloadDir(): a zip is unpacked into a folder named after
    ''' the package (in ApplicationDir, or in DownloadDir when the file then goes to FixedDir), any
    ''' other file is run as setup program. Without a download a file found outside FixedDir is
    ''' copied there. Filters get registered.
    ''' </summary>
    Public Overridable Sub Install()
        Dim path = ""

        If DownloadURL <> "" AndAlso File.Exists(GetDownloadPath()) Then
            If Filepath.GetExt(GetDownloadPath()) = ".zip" Then
                Dim dir = If(FixedDir = "", Paths.ApplicationDir(), Paths.DownloadDir()) & Name
                Extract(dir)

                For Each i As String In DirectoryHelp.GetFilePathsSub(dir)
                    If Filepath.GetNameAndExt(i).ToLower = Filename.ToLower Then path = i
                Next
            Else
                ProcessHelp.Start(GetDownloadPath(), True)
            End If
        Else
            path = GetPath(False)
        End If

        If path <> "" AndAlso IsOutsideFixedDir(path) Then
            FileHelp.Copy(path, FixedDir & Filename)
            path = FixedDir & Filename
        End If

        If path <> "" Then SetPath(path)

        If path <> "" AndAlso IsUnregistered() Then
            ' It runs in the filter's folder: under Mono the system folder is unknown and regsvr32 is
            ' found on PATH by its bare name, which is no working directory.
            ProcessHelp.Start(CommonDirs.System & "regsvr32.exe /s """ & path & """", True,
                              ProcessPriorityClass.Normal, ProcessWindowStyle.Normal, Filepath.GetDir(path))
        End If

        If RestartAfterInstall Then
            MessageBoxHelp.Show(OOP.Res("Please restart DVX."), "DVX", MessageBoxIcon.Information)
        End If
    End Sub

    Private Function IsOutsideFixedDir(ByVal path As String) As Boolean
        Return FixedDir <> "" AndAlso Filepath.GetDir(path).ToLower <> FixedDir.ToLower
    End Function

    ''' <summary>
    ''' A DirectShow filter whose class is not registered.
    ''' </summary>
    Private Function IsUnregistered() As Boolean
        Return ClassID <> "" AndAlso Not OOP.g.VerifyCOMServer(ClassID.Trim("{"c, "}"c))
    End Function

    ''' <summary>
    ''' Where DownloadForm saves the download.
    ''' </summary>
    Private Function GetDownloadPath() As String
        Return Paths.DownloadDir() & StringHelp.GetRightLast(DownloadURL, "/")
    End Function

    Private Function FindInSystemDir() As String
        Return FindInDir(CommonDirs.System)
    End Function

    Private Function FindInStartupDir() As String
        Return FindInDir(CommonDirs.Startup)
    End Function

    ''' <summary>
    ''' Path of Filename in dir, or "". Names are compared ignoring case, also on file systems that
    ''' don't (Linux). "" for an unknown dir, e.g. the system folder under Mono.
    ''' </summary>
    Protected Function FindInDir(ByVal dir As String) As String
        If dir = "" Then Return ""
        If File.Exists(dir & Filename) Then Return dir & Filename

        For Each i In DirectoryHelp.GetFilePaths(dir)
            If Filepath.GetNameAndExt(i).ToLower = Filename.ToLower Then Return i
        Next

        Return ""
    End Function
End Class
