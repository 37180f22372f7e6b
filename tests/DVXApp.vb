Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' Test harness: runs a test body in a fresh AppDomain (so DVX's global state starts anew), where
''' DVX is started the way its Sub Main starts it, on its own STA thread.
''' </summary>
Public Class DVXApp
    Inherits MarshalByRefObject

    Public Shared ReadOnly BinDir As String = IO.Path.GetDirectoryName(GetType(DVXApp).Assembly.Location) & IO.Path.DirectorySeparatorChar
    ''' <summary>
    ''' The repository's folder, ending with "/".
    ''' </summary>
    Public Shared ReadOnly Root As String = IO.Path.GetFullPath(IO.Path.Combine(BinDir, "..", "..", "..", "..")) & "/"

    ''' <summary>
    ''' Runs the Shared Sub `method` of `type` in a new AppDomain; a failure there fails the test here.
    ''' </summary>
    Public Shared Sub Run(ByVal type As Type, ByVal method As String)
        Dim setup As New AppDomainSetup
        setup.ApplicationBase = BinDir
        Dim domain As AppDomain = AppDomain.CreateDomain(method, Nothing, setup)
        ' The domain is not unloaded: Mono's form finalizers fail during an unload and end the
        ' test process.
        Dim runner = DirectCast(domain.CreateInstanceAndUnwrap(GetType(DVXApp).Assembly.FullName, GetType(DVXApp).FullName), DVXApp)
        Dim failure As String = runner.RunHere(type.AssemblyQualifiedName, method)
        If failure IsNot Nothing Then Throw New Xunit.Sdk.XunitException(failure)
    End Sub

    Public Function RunHere(ByVal typeName As String, ByVal method As String) As String
        Try
            Type.GetType(typeName).GetMethod(method).Invoke(Nothing, Nothing)
            Return Nothing
        Catch ex As TargetInvocationException
            Return ex.InnerException.ToString
        Catch ex As Exception
            Return ex.ToString
        Finally
            ' Dialogs that were shown and closed are finalized here, while the program still runs:
            ' Mono's form finalizer fails during the domain's unload and ends the test process.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Quit()
        End Try
    End Function

    Private Shared _Thread As Thread
    Private Shared _Failure As Exception

    ''' <summary>
    ''' Fresh settings folder and registry values, then the program's own start. With language ""
    ''' the start stops at the setup dialog, so it does not wait for the main window.
    ''' </summary>
    Public Shared Sub Start(Optional ByVal language As String = "English")
        Seed(language)
        StartAgain(language <> "")
    End Sub

    ''' <summary>
    ''' A fresh settings folder and the registry values a start reads.
    ''' </summary>
    Public Shared Sub Seed(Optional ByVal language As String = "English")
        Dim settings As String = NewDir()
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\DVX")
        key.SetValue("SettingsDir", settings)
        key.SetValue("Language", language)
        key.SetValue("CorrectClosed", "close")
        key.Close()
    End Sub

    ''' <summary>
    ''' The program's start with the registry and settings as they are.
    ''' </summary>
    Public Shared Sub StartAgain(Optional ByVal wait As Boolean = True)
        CommonDirs.Startup = BinDir
        _Failure = Nothing
        _Thread = New Thread(Sub()
                                 Try
                                     DVX.MainForm.Main()
                                 Catch ex As Exception
                                     _Failure = ex
                                 End Try
                             End Sub)
        _Thread.SetApartmentState(ApartmentState.STA)
        _Thread.IsBackground = True
        _Thread.Start()
        If wait Then WaitForMain()
    End Sub

    Public Shared Sub WaitForMain()
        WaitFor(Function() DVX.OOP.g.Main IsNot Nothing AndAlso DVX.OOP.g.Main.IsHandleCreated AndAlso _
                    CBool(UI(Function() DVX.OOP.g.Calculator IsNot Nothing AndAlso DVX.OOP.g.Calculator.Visible)))
    End Sub

    ''' <summary>
    ''' File > Exit. It returns once the window is closed (the settings are saved while it
    ''' closes); a window it shows instead (a question, an error) or a window left open fails the
    ''' test. Under Mono the program's loop at times goes on after the main window is gone (it
    ''' misses the quit it posts to that window); the thread is then ended here, so that no
    ''' window of it is left to paint beside the next test's.
    ''' </summary>
    Public Shared Sub ExitProgram()
        Dim main As DVX.MainForm = DVX.OOP.g.Main
        Dim exited As IAsyncResult = main.BeginInvoke(New MethodInvoker(AddressOf main.ExitDVX))
        Do Until exited.AsyncWaitHandle.WaitOne(100)
            Try
                Dim shown As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                If shown IsNot Nothing Then Throw New Xunit.Sdk.XunitException("File > Exit shows """ & shown.Text & """.")
            Catch ex As InvalidOperationException
                ' The list of windows changed while it was read.
            End Try
        Loop
        Assert.True(main.IsDisposed, "File > Exit left the window open.")
        If Not _Thread.Join(5000) Then _Thread.Abort()
        DVX.OOP.g.Main = Nothing
    End Sub

    ''' <summary>
    ''' Closes every window, as the user leaves the program.
    ''' </summary>
    Public Shared Sub Quit()
        If _Thread Is Nothing OrElse Not _Thread.IsAlive Then Exit Sub
        For i = 1 To 20
            Try
                DVX.OOP.g.Main.BeginInvoke(New MethodInvoker(AddressOf CloseAll))
            Catch
                ' The main window is gone (closed inside a dialog's loop): unloading the AppDomain
                ' ends the thread.
                Exit Sub
            End Try
            If _Thread.Join(500) Then Exit Sub
        Next
        ' A window still open would keep the domain from unloading.
        _Thread.Abort()
    End Sub

    ''' <summary>
    ''' Dialogs left open (by a failed test, or a save prompt on leaving) would keep the program
    ''' running: each is answered No; once none is left the program is left, without the save
    ''' prompt, as the program's own shutdown does (OldProfile = p).
    ''' </summary>
    Private Shared Sub CloseAll()
        Dim dialogs = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToArray
        For Each f In dialogs.Reverse
            f.DialogResult = DialogResult.No
        Next
        DVX.OOP.OldProfile = DVX.OOP.p
        If dialogs.Length = 0 Then Application.Exit()
    End Sub

    Public Shared Function UI(ByVal f As Func(Of Object)) As Object
        Return DVX.OOP.g.Main.Invoke(f)
    End Function

    Public Shared Sub UI(ByVal a As Action)
        DVX.OOP.g.Main.Invoke(a)
    End Sub

    ''' <summary>
    ''' Waits until the condition holds; each turn wakes the open windows (Wake).
    ''' </summary>
    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim t As DateTime = DateTime.Now.AddSeconds(seconds)
        Do
            If _Failure IsNot Nothing Then Throw New Exception("The program failed.", _Failure)
            Try
                If condition() Then Exit Sub
            Catch
            End Try
            If DateTime.Now > t Then Throw New TimeoutException("Condition not met in " & seconds & " s")
            Try
                For Each f In Application.OpenForms.Cast(Of Form).ToArray
                    Wake(f)
                Next
            Catch
                ' The list of windows changed while it was read, or a window is being closed.
            End Try
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>
    ''' Waits until a dialog closed by code has left its modal loop (its window is then destroyed).
    ''' Until then the windows below it stay disabled, and Mono ignores a click or a Close there.
    ''' </summary>
    Private Shared Sub WaitClosed(ByVal f As Form)
        WaitFor(Function()
                    Wake(f)
                    Return Not f.IsHandleCreated
                End Function)
    End Sub

    ''' <summary>
    ''' Posts the window an empty message on its own thread. Mono's modal loop looks at a dialog
    ''' closed by code only after the next message it takes, and the Invoke that closed it is none
    ''' (Mono runs it while it waits for a message), so on a busy machine the loop could go on
    ''' waiting. A closed dialog is no longer among the open forms.
    ''' </summary>
    Private Shared Sub Wake(ByVal f As Form)
        If f.IsHandleCreated Then f.BeginInvoke(New MethodInvoker(Sub()
                                                                      If f.IsHandleCreated Then PostMessage.Invoke(Nothing, {f.Handle, WM_NULL, IntPtr.Zero, IntPtr.Zero})
                                                                  End Sub))
    End Sub

    Private Shared ReadOnly PostMessage As MethodInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethods(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).First(Function(m) m.Name = "PostMessage" AndAlso m.GetParameters.Length = 4)
    Private Shared ReadOnly WM_NULL As Object = [Enum].ToObject(PostMessage.GetParameters(1).ParameterType, 0)

    ''' <summary>
    ''' Starts `open` on the UI thread without waiting (it may show a modal window), waits for an
    ''' open form of type T and hands it to `act` on that form's thread.
    ''' </summary>
    Public Shared Function Dialog(Of T As Form)(ByVal open As Action, ByVal act As Action(Of T)) As IAsyncResult
        Dim r As IAsyncResult = DVX.OOP.g.Main.BeginInvoke(open)
        Dim f As T = WaitForForm(Of T)()
        WaitFor(Function() Ready(f))
        ' A failing act closes the window, or its modal loop would keep the test from ending.
        f.Invoke(Sub()
                     Try
                         act(f)
                     Catch
                         f.Close()
                         Throw
                     End Try
                 End Sub)
        If Not f.Visible Then WaitClosed(f)
        Return r
    End Function

    ''' <summary>
    ''' Waits for a visible open form of type T.
    ''' </summary>
    Public Shared Function WaitForForm(Of T As Form)() As T
        Dim f As T = Nothing
        WaitFor(Function()
                    f = Application.OpenForms.OfType(Of T).FirstOrDefault
                    Return f IsNot Nothing AndAlso Shown(f)
                End Function)
        Return f
    End Function

    ''' <summary>
    ''' Whether the dialog has raised Shown and is the active window: the window manager activates
    ''' a new window a little after it is shown, and until then Mono ignores a Close of the dialog
    ''' (another dialog is the active window).
    ''' </summary>
    Private Shared Function Ready(ByVal f As Form) As Boolean
        Return Shown(f) AndAlso Form.ActiveForm Is f
    End Function

    ''' <summary>
    ''' Whether the form has raised Shown (Mono's field), after its Load: a form is Visible before
    ''' its Load has run, and an Invoke reaches it while Mono waits for the window to be mapped.
    ''' </summary>
    Private Shared Function Shown(ByVal f As Form) As Boolean
        Return f.Visible AndAlso CBool(GetType(Form).GetField("shown_raised", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
    End Function

    ''' <summary>
    ''' A control of a form by its name (the designers' fields are Friend).
    ''' </summary>
    Public Shared Function Ctl(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Runs DVX.exe as its own process on this display and registry, with the given arguments.
    ''' </summary>
    Public Shared Function StartProcess(ByVal args As String) As Process
        Dim info As New ProcessStartInfo("mono", """" & BinDir & "DVX.exe"" " & args)
        info.UseShellExecute = False
        Return Process.Start(info)
    End Function

    ''' <summary>
    ''' Runs ffmpeg quietly with these arguments, overwriting its output; it must succeed.
    ''' </summary>
    Public Shared Sub FFmpeg(ByVal args As String)
        Dim pr = Process.Start(New ProcessStartInfo("ffmpeg", "-nostdin -v error -y " & args) With {.UseShellExecute = False})
        pr.WaitForExit()
        Assert.Equal(0, pr.ExitCode)
    End Sub

    ''' <summary>
    ''' Starts DVX.exe with /?, confirms the command-line help it shows and waits until it has ended.
    ''' </summary>
    Public Shared Sub ConfirmCommandLineHelp()
        Dim dvx As Process = StartProcess("/?")
        Try
            Process.Start("xdotool", "key --window " & WaitForWindow("Command line") & " Return").WaitForExit()
            Assert.True(dvx.WaitForExit(20000))
        Finally
            If Not dvx.HasExited Then dvx.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' Sends keys (xdotool's names) to the X window of a form (Mono's Hwnd.whole_window), as the
    ''' user types them.
    ''' </summary>
    Public Shared Sub Press(ByVal window As Form, ByVal ParamArray keys As String())
        WaitFor(Function() Shown(window))
        ' The keys reach the active window, as a user's reach the window they clicked.
        If Not CBool(window.Invoke(Function() window.ContainsFocus)) Then window.Invoke(New MethodInvoker(AddressOf window.Activate))
        WaitFor(Function() CBool(window.Invoke(Function() window.ContainsFocus)))
        Dim hwnd = GetType(Form).Assembly.GetType("System.Windows.Forms.Hwnd").GetMethod("ObjectFromHandle").Invoke(Nothing, {window.Invoke(Function() window.Handle)})
        Dim id = CType(hwnd.GetType.GetField("whole_window", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(hwnd), IntPtr)
        Process.Start("xdotool", "key --window " & id.ToInt64 & " " & String.Join(" ", keys)).WaitForExit()
    End Sub

    ''' <summary>
    ''' Where a list's item lies on the screen.
    ''' </summary>
    Public Shared Function ItemBox(ByVal list As ListBox, ByVal index As Integer) As Rectangle
        Return CType(UI(Function() list.RectangleToScreen(list.GetItemRectangle(index))), Rectangle)
    End Function

    ''' <summary>
    ''' Clicks a list's item with the mouse, near its left end, as a user does.
    ''' </summary>
    Public Shared Sub ClickItem(ByVal list As ListBox, ByVal index As Integer)
        Dim r = ItemBox(list, index)
        Process.Start("xdotool", "mousemove " & r.X + 6 & " " & r.Y + r.Height \ 2 & " click 1").WaitForExit()
    End Sub

    ''' <summary>
    ''' Waits for a top-level window with this exact title on the display; gives its X window id.
    ''' </summary>
    Public Shared Function WaitForWindow(ByVal title As String) As String
        Dim id As String = ""
        WaitFor(Function()
                    Dim info As New ProcessStartInfo("xdotool", "search --name ""^" & title & "$""")
                    info.UseShellExecute = False
                    info.RedirectStandardOutput = True
                    Dim x As Process = Process.Start(info)
                    id = x.StandardOutput.ReadToEnd.Trim
                    x.WaitForExit()
                    Return id <> ""
                End Function)
        Return id.Split(ControlChars.Lf)(0)
    End Function

    ''' <summary>
    ''' Clicks a main-menu item by its texts, e.g. "Help", "Changelog...", without waiting for it
    ''' (it may open a modal window).
    ''' </summary>
    Public Shared Function ClickMenu(ByVal ParamArray texts As String()) As IAsyncResult
        Return DVX.OOP.g.Main.BeginInvoke(New MethodInvoker(Sub()
                                                                Try
                                                                    Dim items As Menu = DVX.OOP.g.Main.Menu
                                                                    For Each t As String In texts
                                                                        items = items.MenuItems.Cast(Of MenuItem).First(Function(i) i.Text.Replace("&", "").Split(ControlChars.Tab)(0) = t)
                                                                    Next
                                                                    DirectCast(items, MenuItem).PerformClick()
                                                                Catch ex As Exception
                                                                    _Failure = ex
                                                                End Try
                                                            End Sub))
    End Function

    ''' <summary>
    ''' A new empty folder in the temp folder, ending with a separator.
    ''' </summary>
    Public Shared Function NewDir(Optional ByVal prefix As String = "dvx-") As String
        Dim ret As String = IO.Path.Combine(IO.Path.GetTempPath, prefix & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(ret)
        Return ret
    End Function

    ''' <summary>
    ''' Waits for a visible form of the program whose class has this name (Mono's own dialogs, e.g.
    ''' "MessageBoxForm"), with this caption when one is given, that is the active window.
    ''' </summary>
    Public Shared Function WaitForForm(ByVal typeName As String, Optional ByVal caption As String = Nothing, Optional ByVal seconds As Integer = 30) As Form
        Dim ret As Form = Nothing
        WaitFor(Function()
                    ret = CType(UI(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = typeName AndAlso Ready(f) AndAlso (caption Is Nothing OrElse f.Text = caption))), Form)
                    Return ret IsNot Nothing
                End Function, seconds)
        Return ret
    End Function

    ''' <summary>
    ''' Waits for a message box (with this caption when one is given), answers it and gives its
    ''' text.
    ''' </summary>
    Public Shared Function AnswerMessageBox(ByVal answer As DialogResult, Optional ByVal caption As String = Nothing, Optional ByVal seconds As Integer = 30) As String
        Dim box As Form = WaitForForm("MessageBoxForm", caption, seconds)
        Dim text = CStr(box.Invoke(Function()
                                       box.DialogResult = answer
                                       Return box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                                   End Function))
        WaitClosed(box)
        Return text
    End Function

    ''' <summary>
    ''' Chooses path in the open folder browser (Mono's: a form holding the dialog in "owner").
    ''' </summary>
    Public Shared Sub PickFolder(ByVal path As String, Optional ByVal seconds As Integer = 30)
        Dim box As Form = WaitForForm("DialogForm", seconds:=seconds)
        box.Invoke(Sub()
                       Dim fbd = CType(box.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box), FolderBrowserDialog)
                       fbd.SelectedPath = path
                       CType(GetType(FolderBrowserDialog).GetField("okButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fbd), Button).PerformClick()
                   End Sub)
        WaitClosed(box)
    End Sub

    ''' <summary>
    ''' Gives the file in which tests/stubs/xdg-open records what DVX asks the desktop to open.
    ''' </summary>
    Public Shared Function RecordOpened() As String
        Dim log As String = IO.Path.GetTempFileName
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", log)
        Return log
    End Function

End Class
