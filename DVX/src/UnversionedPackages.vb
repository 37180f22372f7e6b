' The packages Paths.AddPackages creates besides those in Package.vb. Versions of these files are
' not known, so they name none and skip the version check.

Public Class AutoCropPackage
    Inherits AviSynthPluginPackage

    ''' <summary>
    ''' This class, DecombPackage and FluxSmoothPackage are the only ones here derived from
    ''' AviSynthPluginPackage, and none of the three sets Web.
    ''' </summary>
    Sub New()
        Name = "AutoCrop"
        Filename = "AutoCrop.dll"
        Description = "AutoCrop is a AviSynth plugin used to detect the black borders of the source. DVX uses it to crop automatically."
        DownloadFilename = "AutoCrop.zip"
    End Sub

    ''' <summary>
    ''' g.AutoCrop opens the source with p.AviSynthAutoCrop appended only for automatic crop and
    ''' resize.
    ''' </summary>
    Public Overrides Function IsRequired() As Boolean
        ' Follows the project's AutoCropAndResize flag alone; the script's text is not looked at.
        Return OOP.p.AutoCropAndResize
    End Function
End Class

Public Class AviSynthPackage
    Inherits Package

    Sub New()
        Name = "AviSynth"
        Filename = "AviSynth.dll"
        Web = "http://www.avisynth.org"
        Description = "AviSynth is a frameserver. DVX opens and filters every source through AviSynth scripts which VirtualDub and VirtualDubMod read like AVI files."
        DownloadFilename = "AviSynth.exe"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' There is no condition, so every project needs this package; it is the only one here
        ' whose IsRequired is constant.
        Return True
    End Function
End Class

Public Class BeSweetPackage
    Inherits Package

    Sub New()
        Name = "BeSweet"
        Filename = "BeSweet.exe"
        Web = "http://www.audio-author.example/"
        Description = "BeSweet is a command line audio transcoder used to convert the audio tracks to MP3, Ogg Vorbis, AAC or WAV."
        DownloadFilename = "BeSweet.zip"
    End Sub

    ''' <summary>
    ''' Required when a track with a file has a BeSweet command line, the same test
    ''' OOP.ExecuteAudio uses before running it.
    ''' </summary>
    Public Overrides Function IsRequired() As Boolean
        ' A track counts only when its command line holds the placeholder and its File is not
        ' empty. Audio0 with the placeholder but File "", together with Audio1 without the
        ' placeholder, gives False.
        Return (StringHelp.Contains(OOP.p.Audio0.BS, "%BeSweet.exe%") AndAlso OOP.p.Audio0.File <> "") OrElse
               (StringHelp.Contains(OOP.p.Audio1.BS, "%BeSweet.exe%") AndAlso OOP.p.Audio1.File <> "")
    End Function
End Class

Public Class CdrdaoPackage
    Inherits Package

    Sub New()
        Name = "cdrdao"
        Filename = "cdrdao.exe"
        Web = "http://cdrdao.sourceforge.net"
        Description = "cdrdao is a command line program used to burn the CD images created by Mode2 CD Maker."
        DownloadFilename = "cdrdao.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' Only the burner command line decides, by whether it holds the "%cdrdao%" placeholder.
        Return StringHelp.Contains(OOP.p.BurnerCL, "%cdrdao%")
    End Function
End Class

Public Class DecombPackage
    Inherits AviSynthPluginPackage

    Sub New()
        Name = "Decomb"
        Filename = "Decomb.dll"
        Description = "Decomb is a AviSynth plugin providing the field operation filters Telecide, Decimate and FieldDeinterlace."
        DownloadFilename = "Decomb.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' AviSynth names ignore case.
        Dim avs = LCase(OOP.p.AVS)

        ' Each filter name is matched together with its opening parenthesis, so only a call
        ' counts. "Telecide(order=1)" lowers to "telecide(order=1)" and matches, while a bare
        ' "telecide" does not.
        Return StringHelp.Contains(avs, "telecide(") OrElse StringHelp.Contains(avs, "decimate(") OrElse
               StringHelp.Contains(avs, "fielddeinterlace(")
    End Function
End Class

Public Class DGIndexPackage
    Inherits Package

    Sub New()
        Name = "DGIndex"
        Filename = "DGIndex.exe"
        Description = "DGIndex indexes MPEG2 sources into a D2V project file which AviSynth opens with the MPEG2Source function. It is an alternative to DVD2AVI."
        DownloadFilename = "DGIndex.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' Needs both the project's DGIndex flag and an MPEG2 source; if either is false, the
        ' result is False.
        Return OOP.p.DGIndex AndAlso Prepare.IsMPEG2Source()
    End Function
End Class

Public Class DivXPackage
    Inherits Package

    Sub New()
        Name = "DivX"
        Filename = "divx.dll"
        Web = "http://www.divx.com"
        Description = "DivX is a MPEG4 VFW codec used by VirtualDub and VirtualDubMod to encode DivX AVI files."
        DownloadFilename = "DivX.exe"
        ' Like XviD, installed into the system folder, and DVX lists codecs only at start.
        RestartAfterInstall = True
    End Sub

    ''' <summary>
    ''' This is the only package in this file that overrides FixedDir; it returns the system folder
    ''' named in the constructor's comment.
    ''' </summary>
    Public Overrides ReadOnly Property FixedDir() As String
        Get
            Return CommonDirs.System
        End Get
    End Property

    Public Overrides Function IsRequired() As Boolean
        ' Depends only on the selected codec's FourCC: the package is required only when it equals
        ' "divx".
        Return OOP.p.Codec.FourCC = "divx"
    End Function
End Class

Public Class DVD2AVIPackage
    Inherits Package

    Sub New()
        Name = "DVD2AVI"
        Filename = "DVD2AVI.exe"
        Description = "DVD2AVI indexes MPEG2 sources into a D2V project file which AviSynth opens with the MPEG2Source function of MPEG2Dec3."
        DownloadFilename = "DVD2AVI.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' Same test as DGIndexPackage, with the project's DVD2AVI flag in place of the DGIndex
        ' flag.
        Return OOP.p.DVD2AVI AndAlso Prepare.IsMPEG2Source()
    End Function
End Class

Public Class DVDDecrypterPackage
    Inherits Package

    Sub New()
        Name = "DVD Decrypter"
        Filename = "DVDDecrypter.exe"
        Description = "DVD Decrypter copies DVDs to the hard drive and writes the stream and chapter information files DVX reads."
        DownloadFilename = "DVD_Decrypter.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' The whole decision is left to Prepare.IsDVDDecrypterRequired.
        Return Prepare.IsDVDDecrypterRequired()
    End Function
End Class

Public Class FluxSmoothPackage
    Inherits AviSynthPluginPackage

    Sub New()
        Name = "FluxSmooth"
        Filename = "FluxSmooth.dll"
        Description = "FluxSmooth is a AviSynth plugin used to reduce noise."
        DownloadFilename = "FluxSmooth.zip"
    End Sub

    Public Overrides Function IsRequired() As Boolean
        ' Unlike the Decomb test, no parenthesis is needed. Any occurrence of "fluxsmooth" in the
        ' lowered script counts, such as "FluxSmooth(5,7)" or the name alone.
        Return StringHelp.Contains(LCase(OOP.p.AVS), "fluxsmooth")
    End Function
End Class
