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
    ''' Runs the Shared Sub `method` of `type` in a new AppDomain; a failure there fails the test here.
    ''' </summary>
    Public Shared Sub Run(ByVal type As Type, ByVal method As String)
        Dim setup As New AppDomainSetup
        setup.ApplicationBase = BinDir
        Dim domain As AppDomain = AppDomain.CreateDomain(method, Nothing, setup)
        Try
            Dim runner = DirectCast(domain.CreateInstanceAndUnwrap(GetType(DVXApp).Assembly.FullName, GetType(DVXApp).FullName), DVXApp)
            Dim failure As String = runner.RunHere(type.AssemblyQualifiedName, method)
            If failure IsNot Nothing Then Throw New Xunit.Sdk.XunitException(failure)
        Finally
            AppDomain.Unload(domain)
        End Try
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
            Quit()
        End Try
    End Function

    Private Shared _Thread As Thread

    ''' <summary>
    ''' Fresh settings folder and registry values, then the program's own start.
    ''' </summary>
    Public Shared Sub Start(Optional ByVal language As String = "English")
        Dim settings As String = IO.Path.Combine(IO.Path.GetTempPath, "dvx-" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(settings)
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\DVX")
        key.SetValue("SettingsDir", settings)
        key.SetValue("Language", language)
        key.SetValue("CorrectClosed", "close")
        key.Close()
        StartAgain()
    End Sub

    ''' <summary>
    ''' The program's start with the registry and settings as they are.
    ''' </summary>
    Public Shared Sub StartAgain()
        CommonDirs.Startup = BinDir
        _Thread = New Thread(AddressOf DVX.MainForm.Main)
        _Thread.SetApartmentState(ApartmentState.STA)
        _Thread.IsBackground = True
        _Thread.Start()
        WaitFor(Function() DVX.OOP.g.Main IsNot Nothing AndAlso DVX.OOP.g.Main.IsHandleCreated AndAlso _
                    CBool(UI(Function() DVX.OOP.g.Calculator IsNot Nothing AndAlso DVX.OOP.g.Calculator.Visible)))
    End Sub

    ''' <summary>
    ''' Closes every window, as the user leaves the program.
    ''' </summary>
    Public Shared Sub Quit()
        If _Thread Is Nothing OrElse Not _Thread.IsAlive Then Exit Sub
        Try
            ' Unsaved changes would ask to be saved and keep the program open.
            DVX.OOP.g.Main.BeginInvoke(New MethodInvoker(Sub() DVX.OOP.OldProfile = DVX.OOP.p))
            DVX.OOP.g.Main.BeginInvoke(New MethodInvoker(AddressOf Application.Exit))
        Catch
        End Try
        _Thread.Join(10000)
    End Sub

    Public Shared Function UI(ByVal f As Func(Of Object)) As Object
        Return DVX.OOP.g.Main.Invoke(f)
    End Function

    Public Shared Sub UI(ByVal a As Action)
        DVX.OOP.g.Main.Invoke(a)
    End Sub

    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim t As DateTime = DateTime.Now.AddSeconds(seconds)
        Do
            Try
                If condition() Then Exit Sub
            Catch
            End Try
            If DateTime.Now > t Then Throw New TimeoutException("Condition not met in " & seconds & " s")
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>
    ''' Starts `open` on the UI thread without waiting (it may show a modal window), waits for an
    ''' open form of type T and hands it to `act` on the UI thread.
    ''' </summary>
    Public Shared Function Dialog(Of T As Form)(ByVal open As Action, ByVal act As Action(Of T)) As IAsyncResult
        Dim r As IAsyncResult = DVX.OOP.g.Main.BeginInvoke(open)
        Dim f As T = Nothing
        WaitFor(Function()
                    f = CType(UI(Function() Application.OpenForms.OfType(Of T).FirstOrDefault), T)
                    Return f IsNot Nothing AndAlso f.Visible
                End Function)
        f.Invoke(Sub() act(f))
        Return r
    End Function

End Class
