' Edits a plugin's source file in C#, VB or JScript, saves it, and compiles it into a DLL at a
' path the user picks. The constructor reopens the path kept in settings. Open and SaveDialog keep
' _Path and mChanged in step with the editor text. IsSaveCanceled compares the editor text with
' mChanged and runs before opening another file, exiting and closing. Compilation picks its
' language from the extension of _Path, not from the output file name.
Imports System.CodeDom
Imports System.CodeDom.Compiler
Imports VBLib

Public Class PluginEditor
    Inherits System.Windows.Forms.Form
    Public _Path As String = ""
    ''' <summary>
    ''' Holds the text as last loaded or saved, not a flag. Any difference from the editor's text
    ''' counts as unsaved changes.
    ''' </summary>
    Public mChanged As String = ""

    Private Sub miCompile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCompile.Click
        Dim sfd As New SaveFileDialog
        sfd.DefaultExt = "dll"

        If _Path <> "" Then
            ' Proposes an output name under the plugins directory, derived from the current source
            ' path.
            sfd.FileName = Paths.PluginsDir & Filepath.GetName(_Path)
        End If

        sfd.Filter = FileDialogFilter.GetLinePlusAll(".NET Library", "*.dll")
        If sfd.ShowDialog = DialogResult.OK Then
            Dim provider As CodeDomProvider = Nothing

            ' The language follows the open source file, so ExamplePlugin.cs is compiled with the
            ' C# provider.
            Select Case Filepath.GetExt(_Path)
                Case ".cs" : provider = New Microsoft.CSharp.CSharpCodeProvider
                Case ".vb" : provider = New Microsoft.VisualBasic.VBCodeProvider
                ' Through the configured providers, as Mono has no Microsoft.JScript.
                Case ".js" : provider = CodeDomProvider.CreateProvider("JScript")
            End Select
            'Create an instance of the Compiler
            Dim theCompiler As ICodeCompiler = provider.CreateCompiler

            'Create the parameters the compiler will use to compile the code
            Dim parameters As New CompilerParameters
            parameters.GenerateExecutable = True
            ' The host executable is referenced so plugin code can use the host's types. It is
            ' found by those types, as a process that hosts DVX has another executable.
            parameters.ReferencedAssemblies.Add(GetType(DVXPlugin).Assembly.Location)
            For Each d As String In New String() { _
                                                "System.Windows.Forms.dll", _
                                                "System.Data.dll", _
                                                "Accessibility.dll", _
                                                "System.Configuration.Install.dll", _
                                                "System.Design.dll", _
                                                "System.DirectoryServices.dll", _
                                                "System.dll", _
                                                "System.Drawing.Design.dll", _
                                                "System.Drawing.dll", _
                                                "System.EnterpriseServices.dll", _
                                                "System.Management.dll", _
                                                "System.Messaging.dll", _
                                                "System.Runtime.Remoting.dll", _
                                                "System.Runtime.Serialization.Formatters.Soap.dll", _
                                                "System.Security.dll", _
                                                "System.ServiceProcess.dll", _
                                                "System.Web.dll", _
                                                "System.Web.RegularExpressions.dll", _
                                                "System.Web.Services.dll", _
                                                "System.Xml.dll"}
                ' A reference that cannot be added is reported, and the loop goes on with the
                ' remaining assemblies.
                Try
                    parameters.ReferencedAssemblies.Add(d)
                Catch ex As Exception
                    Message.Error(ex.ToString)
                End Try
            Next
            parameters.OutputAssembly = sfd.FileName
            ' Asks for a library with debug information, to match the .dll name chosen in the
            ' dialog.
            parameters.CompilerOptions = "/target:library /debug"
            'Compile our code
            Dim results As CompilerResults = theCompiler.CompileAssemblyFromSource(parameters, tec.Document.TextContent)

            ' Errors also holds warnings, so a build with only warnings takes this branch and
            ' shows its list instead of the restart notice.
            If results.Errors.Count <> 0 Then
                Dim err As String = ""
                For i As Integer = 0 To results.Errors.Count - 1
                    Dim er As CodeDom.Compiler.CompilerError = results.Errors(i)
                    Dim w As String
                    If er.IsWarning Then w = "warning " Else w = "error "
                    ' Each entry is one line such as "12,5: error CS1002: ; expected", giving
                    ' line, column, kind, number and text.
                    err &= (er.Line.ToString & "," & er.Column.ToString & ": " & w & er.ErrorNumber & ": " & er.ErrorText & vbCrLf)
                Next
                Message.Error(err)
            Else
                Message.Info(Res("Please restart DVX"), _
                                            Res("Restart"))
            End If
        End If
    End Sub

    Private Sub miOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miOpen.Click
        If Me.IsSaveCanceled Then Exit Sub

        Dim ofd As New System.Windows.Forms.OpenFileDialog()
        ofd.Filter = FileDialogFilter.GetLinePlusAll("Source Files", "*.vb", "*.cs", "*.js")
        ofd.FileName = _Path


        If ofd.ShowDialog() = DialogResult.OK Then
            Me.Open(ofd.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the user cancels the prompt or dismisses the save dialog after
    ''' choosing Yes. Unchanged text, answering No, or a completed save all fall through to the
    ''' default False.
    ''' </summary>
    Public Function IsSaveCanceled() As Boolean
        If tec.Document.TextContent <> mChanged Then
            Select Case Message.Question(Res("Save Changes?"), Res("Save"), MessageBoxButtons.YesNoCancel)
                Case DialogResult.Yes
                    If SaveDialog() = False Then Return True
                Case DialogResult.Cancel
                    Return True
            End Select
        End If
    End Function

    ''' <summary>
    ''' Returns True only after the file is written. Dismissing the dialog returns the default
    ''' False, so callers treat it as a cancel.
    ''' </summary>
    Public Function SaveDialog() As Boolean
        Dim sfd As New System.Windows.Forms.SaveFileDialog
        sfd.FileName = _Path
        If sfd.ShowDialog = DialogResult.OK Then
            ' Highlighting is reset first because Save As may change the extension, for example
            ' from .vb to .cs.
            SetHighlighting(sfd.FileName)
            StringHelp.ToFile(sfd.FileName, tec.Document.TextContent)
            ' Taking the snapshot after writing makes the saved text count as unchanged.
            mChanged = tec.Document.TextContent
            _Path = sfd.FileName
            Return True
        End If
    End Function

    ''' <summary>
    ''' Loading resets the snapshot, so a freshly opened file is never treated as modified.
    ''' </summary>
    Private Sub Open(ByVal filename As String)
        SetHighlighting(filename)

        _Path = filename
        tec.Document.TextContent = StringHelp.FromFile(_Path)
        mChanged = tec.Document.TextContent
    End Sub

    Private Sub miClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExit.Click
        If Me.IsSaveCanceled Then Exit Sub
        Me.Close()
    End Sub

    Private Sub PluginEditor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The path below is stored even when the close is canceled.
        If Me.IsSaveCanceled Then
            e.Cancel = True
        End If
        ' Stored so the constructor reopens the same file next time.
        s.SetString("PluginPath", _Path)
    End Sub

    Private Sub miSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSaveAS.Click
        Me.SaveDialog()
    End Sub

    Private Sub SetHighlighting(ByVal path As String)
        Select Case Filepath.GetExt(path)
            Case ".cs" : tec.SetHighlighting("C#")
            Case ".vb" : tec.SetHighlighting("VBNET")
            Case ".js" : tec.SetHighlighting("JavaScript")
        End Select
    End Sub

    Public Sub New()
        InitializeComponent()
        MenuItemTranslationProvider.Translate()

        _Path = s.GetString("PluginPath")
        ' With no stored path, the example plugin in the startup directory is opened instead.
        If _Path = "" Then
            _Path = CommonDirs.Startup & "ExamplePlugin.cs"
        End If

        tec.ShowEOLMarkers = False
        Open(_Path)
    End Sub
End Class
