' Declares the installable helper packages, each a subclass of Package (or of
' AviSynthPluginPackage), whose constructor sets the display name, file name, version, download
' archive, description and, for DirectShow filters, a class ID. The VersionsSize and VersionsDate
' tables list other known versions by size or by date next to the current one. Each IsRequired
' reads the current project settings in OOP.p, or OOP.s, to decide whether the package is needed.
' Some delegate through Paths.GetPackage, so JavaPackage follows ProjectX and VOBInputPackage
' follows BeSweet. A few also add their own search method or override FixedDir, Install or
' DownloadURL.
Imports VBLib

Public Class HelpPackage
    Inherits Package

    Sub New()
        Name = "DVX Help"
        Web = "http://www.dvx-home.example/dvx"
        Description = "The DVX help file which is available in various languages. Some languages might be outdated so it's recommend to use the english version."
    End Sub

    ''' <summary>
    ''' The download is the zip with the same base name as the .chm, for example DownloadDir &amp;
    ''' "DVX Help German.zip".
    ''' </summary>
    Public Overrides ReadOnly Property DownloadURL() As String
        Get
            Return DownloadDir & GetFilenameNoExt() & ".zip"
        End Get
    End Property

    ''' <summary>
    ''' Filename is worked out on every read, and the empty setter discards any assigned value, so
    ''' the name always follows the language rule.
    ''' </summary>
    Public Overrides Property Filename() As String
        Get
            Return GetFilenameNoExt() & ".chm"
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Private Function GetFilenameNoExt() As String
        ' The localized file is used only when English is not forced and OOP.g.Language is one of
        ' the five listed names: "German" gives "DVX Help German", while "Spanish" falls back to
        ' "DVX Help English".
        If Not OOP.s.ForceEnglishHelp Then
            Dim packages As New StringList(New String() {"Dutch", "English", "French", "German", "Greek"})

            If packages.Contains(OOP.g.Language) Then
                Return "DVX Help " & OOP.g.Language
            End If
        End If

        Return "DVX Help English"
    End Function

    Public Overrides Function IsRequired() As Boolean
        Return True
    End Function
End Class

Public Class JavaPackage
    Inherits Package

    Sub New()
        Name = "Java"
        Filename = "Java.exe"
        Web = "http://java.sun.com"
        Description = "The Java Runtime Environment is required to run Java programs like ProjectX. I don't provide the download (15 MB) to save bandwidth, it can however be found on the website."
        ' The default system-directory search is replaced by FindJava, which looks under the
        ' JavaSoft and Java folders of CommonDirs.Programs.
        RemoveSearchMethod("System directory")
        SearchMethods.Add(New System.Collections.DictionaryEntry("JavaSoft directory", New StringDelegate(AddressOf FindJava)))
    End Sub

    ''' <summary>
    ''' JavaSoft is scanned before Java, and file names are compared with Filename after lowercasing
    ''' both; the first hit wins, and "" means not found.
    ''' </summary>
    Function FindJava() As String
        For Each i As String In DirectoryHelp.GetFilePathsSub(CommonDirs.Programs & "JavaSoft")
            If Filepath.GetNameAndExt(i).ToLower = Filename.ToLower Then
                Return i
            End If
        Next

        For Each i As String In DirectoryHelp.GetFilePathsSub(CommonDirs.Programs & "Java")
            If Filepath.GetNameAndExt(i).ToLower = Filename.ToLower Then
                Return i
            End If
        Next

        Return ""
    End Function

    Public Overrides Function IsRequired() As Boolean
        ' Java is required exactly when the ProjectX package is.
        Return Paths.GetPackage("ProjectX").IsRequired
    End Function
End Class

Public Class MatroskaSplitterPackage
    Inherits Package

    Sub New()
        Name = "Matroska Splitter"
        Filename = "MatroskaSplitter.ax"
        Version = "1.0.2.4"
        Web = "http://www.sf.net/projects/guliverkli"
        Description = "Matroska Splitter is a DirectShow filter for MKV playback."
        DownloadFilename = "MatroskaSplitter_1.0.2.4.zip"

        ' Older versions are known only by size or by date; the sizes are written as multiples of
        ' 1024.
        VersionsSize.Add("1.0.1.7", 280 * 1024)
        VersionsSize.Add("1.0.2.1", 320 * 1024)
        VersionsDate.Add("1.0.2.2", New Date(2004, 3, 8))
        VersionsDate.Add("1.0.2.4", New Date(2004, 9, 6))

        ClassID = "{0A68C3B5-9164-4A54-AFAF-995B2FF0E0D4}"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' Required when mkvmerge muxing is on or the container is "mkv"; only when both are off
        ' does it return False.
        If Not OOP.p.MkvmergeEnabled AndAlso Not OOP.p.Container = "mkv" Then
            Return False
        End If

        Return True
    End Function
End Class

Public Class MkvmergePackage
    Inherits Package

    Sub New()
        Name = "mkvmerge"
        Filename = "mkvmerge.exe"
        Version = "0.9.6-3"
        DownloadFilename = "mkvtoolnix_0.9.6-3.zip"
        Web = "http://www.tools-author.example/videotools/mkvtoolnix"
        Description = "mkvmerge is a command line program used to create MKV files. MKV is a abbreviation for Matroska and is a container format similar to AVI but unlike AVI Matroska supports Ogg Vorbis, AAC, MP3 VBR without hacks, image based subtitles and many other things."
        VersionsDate.Add("0.9.6-3", #10/08/2004#)
    End Sub

    Public Overrides Function IsRequired() As Boolean
        Return OOP.p.MkvmergeEnabled
    End Function
End Class

Public Class mkvtoolnixRuntimePackage
    Inherits Package

    Sub New()
        Name = "mkvtoolnix runtime"
        Filename = "cygz.dll"
        Version = "2004-01-10"
        DownloadFilename = "mkvtoolnix_runtime_2004-01-10.zip"
        Web = "http://www.tools-author.example/videotools/mkvtoolnix"
        ' The added search looks only in the application's mkvmerge folder, the same folder
        ' Install extracts to, so a freshly installed runtime is found there.
        SearchMethods.Add(New System.Collections.DictionaryEntry("mkvmerge search", New StringDelegate(AddressOf Find)))
        Description = "mkvmerge is a command line program contained in the mkvtoolnix package used to create MKV files. MKV is a abbreviation for Matroska and is a container format similar to AVI but unlike AVI Matroska supports Ogg Vorbis, AAC, MP3 VBR without hacks, image based subtitles and many other things."
        VersionsDate.Add("2004-01-10", #1/10/2004#)
    End Sub

    Private Function Find() As String
        Dim foundPath = Paths.ApplicationDir & "mkvmerge\" & Filename

        If Not System.IO.File.Exists(foundPath) Then
            Return ""
        End If

        Return foundPath
    End Function

    Overrides Sub Install()
        ' Extracts into the mkvmerge folder under ApplicationDir, which keeps it consistent with
        ' Find.
        Extract(Paths.ApplicationDir & "mkvmerge")
    End Sub

    Public Overrides Function IsRequired() As Boolean
        Return OOP.p.MkvmergeEnabled
    End Function
End Class

Public Class Mode2CDMakerPackage
    Inherits Package

    Sub New()
        Name = "Mode 2 CDMaker"
        Filename = "mode2cdmaker.exe"
        Version = "1.5.1"
        Web = "http://www.xcd-author.example/mcf.html"
        Description = "Mode2 CD Maker creates XCD images which allow to burn 800 MB on a 700 MB disc."
        DownloadFilename = "Mode2CDMaker_1.5.1.zip"
        VersionsSize.Add("1.5.1", 40 * 1024)
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' Both this package and XCDDirectShowFilterPackage follow the same XCD flag.
        Return OOP.p.XCD
    End Function
End Class

Public Class XCDDirectShowFilterPackage
    Inherits Package

    Sub New()
        Name = "XCD DirectShow filter"
        Filename = "xcdsrc.ax"
        Version = "test6b"
        Web = "http://www.xcd-author.example/mcf.html"
        Description = "The XCD DirectShow filter is required to playback XCD content."
        DownloadFilename = "XCD_DirectShow_filter_test6b.exe"
        VersionsDate.Add("test6b", #5/21/2002#)
    End Sub

    Public Overrides Function IsRequired() As Boolean
        Return OOP.p.XCD
    End Function
End Class

Public Class VOBInputPackage
    Inherits Package

    Sub New()
        Name = "VOBInput"
        Filename = "VOBInput.dll"
        Version = "1.3"
        Web = "http://www.audio-author.example/"
        DownloadFilename = "VOBInput_1.3.zip"
        Description = "VOBInput is a BeSweet plugin that enables BeSweet to read audio directly from DVD sources (VOB files) instead of demuxing the DVD sources first to AC3 files. DVX uses VOBInput as default."
        SearchMethods.Add(New System.Collections.DictionaryEntry("VOBInput search", New StringDelegate(AddressOf Find)))
        VersionsDate.Add("1.3", #10/16/2004#)
    End Sub

    Private Function Find() As String
        ' Both the search and FixedDir use the directory of the BeSweet executable, resolved
        ' without showing a dialog.
        Dim foundPath = Filepath.GetDir(Paths.GetPathNoDialog("BeSweet")) & Filename

        If Not System.IO.File.Exists(foundPath) Then
            Return ""
        End If

        Return foundPath
    End Function

    Public Overrides ReadOnly Property FixedDir() As String
        Get
            Return Filepath.GetDir(Paths.GetPathNoDialog("BeSweet"))
        End Get
    End Property

    Public Overrides Function IsRequired() As Boolean
        ' Only .lst or .vob audio inputs call for the plugin; lowercasing first means "MOVIE.VOB"
        ' also counts.
        Dim lstFile0 = OOP.p.Audio0.File.ToLower.EndsWith(".lst")
        Dim vobFile0 = OOP.p.Audio0.File.ToLower.EndsWith(".vob")
        Dim lstFile1 = OOP.p.Audio1.File.ToLower.EndsWith(".lst")
        Dim vobFile1 = OOP.p.Audio1.File.ToLower.EndsWith(".vob")

        If Not lstFile0 AndAlso Not vobFile0 AndAlso Not lstFile1 AndAlso Not vobFile1 Then
            Return False
        End If

        ' Even with such inputs, the plugin is needed only if BeSweet itself is required and its
        ' path resolves to a non-empty value.
        If Not Paths.GetPackage("BeSweet").IsRequired OrElse
            Paths.GetPackage("BeSweet").GetPathDirect = "" Then

            Return False
        End If

        Return True
    End Function
End Class

Public Class VirtualDubPackage
    Inherits Package

    Sub New()
        Name = "VirtualDub"
        Filename = "VirtualDub.exe"
        Version = "1.5.10"
        Web = "http://www.virtualdub.org"
        Description = "VirtualDub is a AVI encoding program with editing facilities used to create AVI files."
        VersionsDate.Add("1.5.10", #12/2/2003#)
        DownloadFilename = "VirtualDub_1.5.10.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' Together with VirtualDubModPackage this splits vfw encodes: UseVirtualDub selects this
        ' package and otherwise VirtualDubMod; non-vfw codecs need neither.
        If OOP.p.Codec.Type <> "vfw" OrElse Not OOP.p.UseVirtualDub Then
            Return False
        End If

        Return True
    End Function
End Class

Public Class PVAStrumentoPackage
    Inherits Package

    Sub New()
        Name = "PVAStrumento"
        Filename = "cPVAS.exe"
        Version = "2.1.0.11"
        Web = "http://www.demux-author.example/dv.htm#pvas"
        Description = "PVAStrumento is a MPEG2 demuxer used to demux MPEG2 captures that usually contain errors which PVAStrumento corrects. Popular formats PVAStrumento demuxes are PVA, TS and MPG."
        VersionsSize.Add("2.1 RC3", 652 * 1024)
        VersionsSize.Add("2.1 pre9", 820 * 1024)
        VersionsSize.Add("2.1 pre11", 832 * 1024)
        VersionsSize.Add("2.1 RC6", 660 * 1024)
        VersionsSize.Add("2.1 RC5", 656 * 1024)
        VersionsDate.Add("2.1.0.7", #3/24/2004#)
        VersionsDate.Add("2.1.0.11", #9/14/2004#)
        DownloadFilename = "PVAStrumento_2.1.0.11.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        Return OOP.p.DemuxPVAStrumento
    End Function
End Class

Public Class CoreVorbisPackage
    Inherits Package

    Sub New()
        Name = "CoreVorbis"
        Filename = "CoreVorbis.ax"
        Version = "1.0"
        Description = "CoreVorbis is a DirectShow filter to playback Vorbis audio in mkv files."
        Web = "http://corecodec.org/projects/corevorbis/"
        ClassID = "{0835DC4B-AA01-48C3-A42D-FD62C530A3E1}"
        VersionsDate.Add("1.0", #8/23/2004#)
        DownloadFilename = "CoreVorbis_1.0.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' Both BS strings and both file names are joined and lowercased, so ".ogg" appearing in
        ' any of the four fields is enough.
        Return StringHelp.Contains((OOP.p.Audio0.BS & OOP.p.Audio1.BS &
                                   OOP.p.Audio0.File & OOP.p.Audio1.File).ToLower, ".ogg")
    End Function
End Class

Public Class CoreAACPackage
    Inherits Package

    Sub New()
        Name = "CoreAAC"
        Filename = "CoreAAC.ax"
        Version = "1.0b9"
        Description = "CoreAAC is a DirectShow filter to playback AAC audio in mkv files."
        Web = "http://corecodec.org/projects/coreaac"
        ClassID = "{4665E44B-8B9A-4515-A086-E94ECE374608}"
        VersionsDate.Add("1.0b9", #7/9/2004#)
        DownloadFilename = "CoreAAC_1.0b9.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        Dim temp = (OOP.p.Audio0.BS & OOP.p.Audio1.BS &
                   OOP.p.Audio0.File & OOP.p.Audio1.File).ToLower

        ' Uses the same joined string as CoreVorbisPackage; ".aac" or ".mp4" anywhere in it makes
        ' the filter required.
        If Not StringHelp.Contains(temp, ".aac") AndAlso
            Not StringHelp.Contains(temp, ".mp4") Then

            Return False
        End If

        Return True
    End Function
End Class

Public Class VSRipPackage
    Inherits Package

    Sub New()
        Name = "VSRip"
        Filename = "VSRip.exe"
        Version = "1.0.0.6"
        Web = "http://sourceforge.net/projects/guliverkli"
        Description = "VSRip extracts image based subtitles from DVD sources which mkvmerge can mux into MKV files."
        VersionsDate.Add("1.0.0.6", #5/30/2003#)
        DownloadFilename = "VSRip_1.0.0.6.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' Both Prepare.IsDVDDecrypterRequired and DemuxSubtitles must hold; if either is false, it
        ' returns False.
        If Not Prepare.IsDVDDecrypterRequired OrElse
            Not OOP.p.DemuxSubtitles Then

            Return False
        End If

        Return True
    End Function
End Class

Public Class ProjectXPackage
    Inherits Package

    Sub New()
        Name = "ProjectX"
        Filename = "ProjectX.jar"
        Version = "0.81.7"
        Web = "http://www.projectx-author.example"
        Description = "ProjectX is a MPEG2 demuxer used to demux MPEG2 captures that usually contain errors which ProjectX corrects. Popular formats ProjectX demuxes are PVA, TS and MPG."
        VersionsSize.Add("0.81.5", 252513)
        VersionsSize.Add("0.81.6", 254429)
        VersionsDate.Add("0.81.7", #06/20/2004#)
        DownloadFilename = "ProjectX_0.81.7.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' Any one of the four DemuxX flags makes ProjectX required and, through JavaPackage, Java
        ' as well.
        If Not OOP.p.DemuxX1 AndAlso Not OOP.p.DemuxX2 AndAlso
            Not OOP.p.DemuxX3 AndAlso Not OOP.p.DemuxX4 Then

            Return False
        End If

        Return True
    End Function
End Class

Public Class XviDPackage
    Inherits Package

    Sub New()
        Name = "XviD"
        Filename = "xvidvfw.dll"
        Version = "1.0.2 (2004-08-29)"
        Web = "http://www.codec-author.example"
        Description = "XviD is a MPEG4 VFW codec used by VirtualDub and VirtualDubMod to encode XviD AVI files (or a newer container format)."
        VersionsDate.Add("1.0.2 (2004-08-29)", #9/5/2004#)
        DownloadFilename = "XviD_1.0.2_2004-08-29.exe"
        ' RestartAfterInstall is set for this codec, and FixedDir points to the system directory
        ' instead of a package folder.
        RestartAfterInstall = True
    End Sub

    Public Overrides ReadOnly Property FixedDir() As String
        Get
            Return CommonDirs.System
        End Get
    End Property

    Public Overrides Function IsRequired() As Boolean
        ' Only a FourCC equal to "xvid" makes the codec required.
        Return OOP.p.Codec.FourCC = "xvid"
    End Function
End Class

Public Class VirtualDubModPackage
    Inherits Package

    Sub New()
        Name = "VirtualDubMod"
        Filename = "VirtualDubMod.exe"
        Version = "1.5.10.1 build 2439"
        Web = "http://virtualdubmod.sourceforge.net"
        Description = "VirtualDubMod is derived from VirtualDub and supports additional formats like OGM, MKV, Ogg Vorbis, AC3 and MP3 VBR."
        VersionsSize.Add("1.5.10.1", 920064)
        VersionsSize.Add("1.5.10.1 build 2407", 922112)
        VersionsSize.Add("1.5.10.1 build 2423", 924160)
        VersionsSize.Add("1.5.4.1 build 2092", 855 * 1024)
        VersionsSize.Add("1.5.4.1", 875008)
        VersionsDate.Add("1.5.4.1 build 2178", #10/4/2003#)
        VersionsDate.Add("1.5.1.1a build 1639", #6/11/2003#)
        VersionsDate.Add("1.5.10.1 build 2439", #3/8/2004#)
        DownloadFilename = "VirtualDubMod_1.5.10.1_build_2439.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' This is the counterpart of VirtualDubPackage for vfw codecs: it is required only when
        ' UseVirtualDub is off.
        If OOP.p.Codec.Type <> "vfw" OrElse
            OOP.p.UseVirtualDub Then

            Return False
        End If

        Return True
    End Function
End Class

Public Class MPEG2Dec3Package
    Inherits AviSynthPluginPackage

    Sub New()
        Name = "MPEG2Dec3"
        Filename = "MPEG2Dec3.dll"
        Description = "MPEG2Dec3 is a AviSynth plugin used to open MPEG2 sources in AviSynth. A D2V file is created with DVD2AVI which is opened with the MPEG2Source function provided by the plugin."
        Version = "1.10"
        Web = "http://www.plugin-author.example/mpeg2dec3.html"
        VersionsDate.Add("1.10", #7/28/2003#)
        DownloadFilename = "MPEG2Dec3_1.10.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        Return OOP.p.DVD2AVI
    End Function
End Class

Public Class RV10PluginPackage
    Inherits Package

    Sub New()
        Name = "RV10 Plugin"
        Filename = "RV10.dll"
        Version = "0.5.0.0"
        Description = "RV10 is a DVX plugin written by J. Sample that adds RV10 support to DVX."
        VersionsDate.Add("0.5.0.0", #10/28/2004#)
        DownloadFilename = "RV10_Plugin_0.5.0.0.zip"
    End Sub

    Public Overrides ReadOnly Property FixedDir() As String
        Get
            Return Paths.PluginsDir
        End Get
    End Property

    Public Overrides Function IsRequired() As Boolean
        ' The plugin is tied to the "rmvb" codec type rather than to a FourCC, and its FixedDir is
        ' the plugins directory.
        Return OOP.p.Codec.Type = "rmvb"
    End Function
End Class

Public Class VSFilterPackage
    Inherits Package

    Sub New()
        Name = "VSFilter"
        Filename = "VSFilter.dll"
        Version = "1.0.0.9"
        Description = "VSFilter is a DirectShow filter required for subtitle playback."
        VersionsDate.Add("1.0.0.9", #3/7/2004#)
        DownloadFilename = "VSFilter_1.0.0.9.zip"
        ClassID = "{0180E49C-13BF-46DB-9AFD-9F52292E1C22}"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' Required when either audio slot has a subtitle or at least one subtitle entry is
        ' enabled; the first match returns right away.
        If OOP.p.Audio0.Subtitle <> "" OrElse OOP.p.Audio1.Subtitle <> "" Then
            Return True
        End If

        For Each i As Subtitle In OOP.p.Subtitles
            If i.Enabled Then
                Return True
            End If
        Next

        Return False
    End Function
End Class

Public Class MP43ivxPackage
    Inherits Package

    Sub New()
        Name = "3ivx MP4 Muxer"
        Filename = "3ivxDSMediaMux.ax"
        Version = "4.5.1.30"
        Description = "3ivx MP4 Muxer is a DirectShow filter to mux MP4 files."
        VersionsDate.Add("4.5.1.30", #1/27/2004#)
        DownloadFilename = "3ivx_MP4_4.5.1.exe"
        ' This class ID equals the filter GUID that Muxing.Mux3ivx adds to its graph, and
        ' IsRequired reads the same flag that gates that method.
        ClassID = "{12C79975-0C8E-46BF-A680-2BAB64E2F4A4}"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        Return OOP.p.Mux3ivxMP4
    End Function
End Class
