' Keeps a registry of the external tool packages and answers path and folder questions for them.
' AddPackages fills one shared Hashtable keyed by each package's name without spaces and in lower
' case, and every lookup normalizes names the same way, so the path functions work only after
' AddPackages. VerifyPackages walks the required packages and stops at the first one that cannot
' be used. The folder functions return fixed subfolders of the settings directory and create each
' one when it is first requested.
Imports Microsoft.Win32
Imports System.Collections.Generic
Imports System.IO

Public Class Paths
    Shared Sub AddPackage(fp As Package)
        ' Hashtable.Add throws if two packages normalize to the same key, e.g. "Virtual Dub" and
        ' "VirtualDub".
        Packages.Add(fp.Name.Replace(" ", "").ToLower(), fp)
    End Sub

    Shared Function GetPackage(name As String) As Package
        ' An unregistered name yields Nothing from the Hashtable, so callers such as GetPath then
        ' fail with a null reference.
        Return DirectCast(Packages(name.Replace(" ", "").ToLower()), Package)
    End Function

    Shared Function GetPath(packageName As String) As String
        Return GetPackage(packageName).GetPath(True)
    End Function

    Shared Function GetPathNoDialog(packageName As String) As String
        Return GetPackage(packageName).GetPath(False)
    End Function

    'Returns VirtualDubMod.exe or VirtualDub.exe
    Shared Function VirtualDubMod() As String
        If p.UseVirtualDub Then
            Return GetPackage("VirtualDub").GetPath(True)
        Else
            Return GetPackage("VirtualDubMod").GetPath(True)
        End If
    End Function

    Shared Function VerifyPackages() As Boolean
        ' Hashtable order is undefined, so which failing package stops the check first is not
        ' fixed.
        For Each i In GetPackages()
            Dim package = DirectCast(i, Package)

            If package.IsRequired Then
                Dim path = package.GetPath(False)

                If path = "" Then
                    package.ShowPathsForm()
                    Return False
                End If

                ' A package with a problem gets one Install attempt; if the problem remains, the
                ' paths form is shown and verification fails.
                If package.GetProblemMessage() <> "" Then
                    package.Install()

                    If package.GetProblemMessage() <> "" Then
                        package.ShowPathsForm()
                        Return False
                    End If
                End If

                ' A version mismatch only asks the user, and only when the warning setting is on
                ' and the package declares an expected version; answering No fails verification.
                If s.WarningWrongPrograms AndAlso package.Version <> "" Then
                    If package.Version <> package.GetVersion() Then
                        If MessageBox.Show(Res("Would you like to continue with the wrong version of the following software:") & " " & package.Name, "DVX", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            package.ShowPathsForm()
                            Return False
                        End If
                    End If
                End If
            End If
        Next

        Return True
    End Function

    Shared Sub AddPackages()
        AddPackage(New AutoCropPackage)
        AddPackage(New AviSynthPackage)
        AddPackage(New BeSweetPackage)
        AddPackage(New CdrdaoPackage)
        AddPackage(New CoreAACPackage)
        AddPackage(New CoreVorbisPackage)
        AddPackage(New DecombPackage)
        AddPackage(New DGIndexPackage)
        AddPackage(New DivXPackage)
        AddPackage(New DVD2AVIPackage)
        AddPackage(New DVDDecrypterPackage)
        AddPackage(New FluxSmoothPackage)
        AddPackage(New HelpPackage)
        AddPackage(New JavaPackage)
        AddPackage(New MatroskaSplitterPackage)
        AddPackage(New MkvmergePackage)
        AddPackage(New mkvtoolnixRuntimePackage)
        AddPackage(New Mode2CDMakerPackage)
        AddPackage(New MP43ivxPackage)
        AddPackage(New MPEG2Dec3Package)
        AddPackage(New ProjectXPackage)
        AddPackage(New PVAStrumentoPackage)
        AddPackage(New RV10PluginPackage)
        AddPackage(New VirtualDubModPackage)
        AddPackage(New VirtualDubPackage)
        AddPackage(New VOBInputPackage)
        AddPackage(New VSFilterPackage)
        AddPackage(New VSRipPackage)
        AddPackage(New XCDDirectShowFilterPackage)
        AddPackage(New XviDPackage)
    End Sub

    Shared Function GetPackages() As System.Collections.ICollection
        Return Packages.Values
    End Function

    Shared Packages As New Hashtable

    Shared Function JobsDir() As String
        ' Because the folder is created here, callers can write into the returned path directly,
        ' and the trailing separator lets them append a file name.
        Dim ret = SettingsDir.Path & "Jobs" & DirPath.Separator
        If Not Directory.Exists(ret) Then Directory.CreateDirectory(ret)
        Return ret
    End Function

    Shared Function ApplicationDir() As String
        Dim ret = SettingsDir.Path & "Applications" & DirPath.Separator
        If Not Directory.Exists(ret) Then Directory.CreateDirectory(ret)
        Return ret
    End Function

    Shared Function DownloadDir() As String
        Dim ret = SettingsDir.Path & "Downloads\"
        If Not Directory.Exists(ret) Then Directory.CreateDirectory(ret)
        Return ret
    End Function

    Shared Function PluginsDir() As String
        Dim ret = SettingsDir.Path & "Plugins" & DirPath.Separator
        If Not Directory.Exists(ret) Then Directory.CreateDirectory(ret)
        Return ret
    End Function

    Public Shared SettingsDir As New SettingsEditableDirectory
    Public Shared AviSynthPluginsDir As New AviSynthPluginsEditableDirectory
End Class
