' Loads plug-ins from the DLLs in the plug-ins directory and keeps one DVXPluginHelp entry per
' usable assembly in the shared HelpObjects list. Init first checks a machine-wide "CorrectClosed"
' registry value and the number of running DVX processes. From each assembly it takes the first
' type deriving from DVXPlugin and the first deriving from DVXPluginInformation. The information
' object is always created. The hook object is created only when the plug-in's name is not in
' InactivePlugins and the earlier run did not leave the flag set.
Imports VBLib
Imports System.Windows.Forms
Imports System.Reflection

''' <summary>
''' Serializable so it can be stored with settings; ToString returns Name, so a list control shows
''' the name.
''' </summary>
<Serializable()> Public Class LaunchItem
    Public Name As String
    Public Commandline As String
    Public Arguments As String

    Sub New(ByVal itemName As String, ByVal itemCommandline As String, ByVal itemArguments As String)
        Me.Name = itemName
        Me.Commandline = itemCommandline
        Me.Arguments = itemArguments
    End Sub

    Overrides Function ToString() As String
        Return Name
    End Function
End Class

''' <summary>
''' Version and name come from the plug-in's own assembly unless overridden. GetName is also the key
''' matched against InactivePlugins.
''' </summary>
Public MustInherit Class DVXPluginInformation
    Overridable Function GetDescription() As String
        Return ""
    End Function

    Overridable Function GetVersion() As String
        Return Me.GetType.Assembly.GetName().Version.ToString()
    End Function

    Overridable Function GetName() As String
        Return Me.GetType.Assembly.GetName().Name
    End Function
End Class

''' <summary>
''' The hooks DVXEvents raises; a plug-in overrides the ones it needs. OnAssistant: set show and
''' tip to have the assistant show tip.
''' </summary>
Public MustInherit Class DVXPlugin
    Overridable Sub OnEncodingStart()
    End Sub

    Overridable Sub OnEncodingAfterAudio()
    End Sub

    Overridable Sub OnEncodingEnd()
    End Sub

    Overridable Sub OnCodecForm(ByVal e As Encoder)
    End Sub

    Overridable Sub OnAssistant(ByRef show As Boolean, ByRef tip As String)
    End Sub
End Class

Public Class DVXPluginHelp
    Public AssemblyInstance As [Assembly]
    Public PluginInstance As DVXPlugin
    Public InformationInstance As DVXPluginInformation

    Public Shared HelpObjects As New ObjectList

    ''' <summary>
    ''' Init writes "open" at its end, so finding "open" here means the flag written by an earlier
    ''' Init is still set.
    ''' </summary>
    Public Shared Sub Init()
        Dim correctClosedOpen As Boolean

        If RegistryHelp.LocalMachine.GetApplicationString("CorrectClosed") = "open" Then
            Dim length As Integer = (System.Diagnostics.Process.GetProcessesByName("DVX")).Length
            ' A host process that runs DVX under another name counts as this DVX too.
            If System.Diagnostics.Process.GetCurrentProcess.ProcessName <> "DVX" Then length += 1

            ' A count of one means only this process runs, so the user is warned and every plug-in
            ' is loaded inactive. With another DVX already running, this process quits at once.
            If length = 1 Then
                MessageBoxHelp.Show(Res("ResCorrectClosed"), Res("DVX Warning"), MessageBoxIcon.Warning)
                correctClosedOpen = True
            ElseIf length > 1 Then
                Application.Exit()
                Environment.Exit(0)
            End If
        End If

        For Each path As String In DirectoryHelp.GetFilePaths(Paths.PluginsDir, New String() {"*.dll"})
            Try
                Dim PluginAssembly As [Assembly] = [Assembly].LoadFrom(path)

                If Not PluginAssembly Is Nothing Then
                    Dim selectedHelp As New DVXPluginHelp
                    Dim typePlugin As Type = Nothing
                    Dim typeDescription As Type = Nothing

                    ' Only the first matching type of each kind is used. An assembly lacking
                    ' either kind is skipped without a message.
                    For Each currentType As Type In PluginAssembly.GetTypes
                        If typePlugin Is Nothing AndAlso _
                            GetType(DVXPlugin).IsAssignableFrom(currentType) Then _
                            typePlugin = currentType

                        If typeDescription Is Nothing AndAlso _
                            GetType(DVXPluginInformation).IsAssignableFrom(currentType) Then _
                            typeDescription = currentType
                    Next

                    If Not typePlugin Is Nothing AndAlso _
                        Not typeDescription Is Nothing Then
                        selectedHelp.InformationInstance = _
                            CType(Activator.CreateInstance(typeDescription), DVXPluginInformation)

                        If Not selectedHelp.InformationInstance Is Nothing Then

                            ' After the warning, each plug-in's name is added to InactivePlugins,
                            ' so no hook object is created for any of them this session.
                            If (correctClosedOpen) Then
                                s.InactivePlugins.Add(selectedHelp.InformationInstance.GetName())
                            End If

                            If Not s.InactivePlugins.Contains(selectedHelp.InformationInstance.GetName()) AndAlso Not correctClosedOpen Then
                                selectedHelp.PluginInstance = CType( _
                                    Activator.CreateInstance(typePlugin), _
                                    DVXPlugin)
                            End If

                            ' Inactive plug-ins are still listed, with PluginInstance left
                            ' Nothing, so callers must check it before raising hooks.
                            HelpObjects.Add(selectedHelp)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' A failing DLL is reported and the loop moves on to the next file.
                MessageBoxHelp.Show(ex.ToString, "DVX Error", MessageBoxIcon.Error)
            End Try
        Next

        ' Written after all plug-ins are loaded, including when the warning was shown.
        RegistryHelp.LocalMachine.SetApplicationValue("CorrectClosed", "open")
    End Sub

    Overrides Function ToString() As String
        Return InformationInstance.GetName()
    End Function
End Class
