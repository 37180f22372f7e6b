Imports System.Windows.Forms

''' <summary>
''' Starts external programs. Errors are shown in a message box instead of being thrown.
''' </summary>
Public Class ProcessHelp

	''' <summary>
	''' Starts a Process with the specified commandline.
	''' </summary>
	''' <param name="commandline">Command-line of the process to be started. Includes the path to the executable and optionally arguments.</param>
	Public Shared Sub Start(commandline As String)
		Start(commandline, False, Diagnostics.ProcessPriorityClass.Normal, Diagnostics.ProcessWindowStyle.Normal, "")
	End Sub

	''' <summary>
	''' Starts a Process with the specified commandline.
	''' </summary>
	''' <param name="commandline">Command-line of the process to be started. Includes the path to the executable and optionally arguments.</param>
	''' <param name="waitForExit">Set to True to wait for the process to exit.</param>
	Public Shared Sub Start(commandline As String, waitForExit As Boolean)
		Start(commandline, waitForExit, Diagnostics.ProcessPriorityClass.Normal, Diagnostics.ProcessWindowStyle.Normal, "")
	End Sub

	''' <summary>
	''' Starts a Process with the specified commandline.
	''' </summary>
	''' <param name="commandline">Command-line of the process to be started. Includes the path to the executable and optionally arguments.</param>
	''' <param name="waitForExit">Set to True to wait for the process to exit.</param>
	''' <param name="priority">Priority class for the process.</param>
	Public Shared Sub Start(commandline As String, waitForExit As Boolean, priority As Diagnostics.ProcessPriorityClass)
		Start(commandline, waitForExit, priority, Diagnostics.ProcessWindowStyle.Normal, "")
	End Sub

	''' <summary>
	''' Starts a Process with the specified commandline.
	''' </summary>
	''' <param name="commandline">Command-line of the process to be started. Includes the path to the executable and optionally arguments.</param>
	''' <param name="waitForExit">Set to True to wait for the process to exit.</param>
	''' <param name="priority">Priority class for the process.</param>
	''' <param name="windowStyle">Window style for the process.</param>
	Public Shared Sub Start(commandline As String, waitForExit As Boolean, priority As Diagnostics.ProcessPriorityClass, windowStyle As Diagnostics.ProcessWindowStyle)
		Start(commandline, waitForExit, priority, windowStyle, "")
	End Sub

	''' <summary>
	''' Starts a Process with the specified commandline.
	''' </summary>
	''' <param name="commandline">Command-line of the process to be started. Includes the path to the executable and optionally arguments.</param>
	''' <param name="waitForExit">Set to True to wait for the process to exit.</param>
	''' <param name="priority">Priority class for the process.</param>
	''' <param name="windowStyle">Window style for the process.</param>
	''' <param name="directory">Starting directory for the process.</param>
	Public Shared Sub Start(commandline As String, waitForExit As Boolean, priority As Diagnostics.ProcessPriorityClass, windowStyle As Diagnostics.ProcessWindowStyle, directory As String)
		Try
			Using p As New Diagnostics.Process

				' Split path and arguments
				If StringHelp.Contains(commandline, ".EXE") Then commandline = commandline.Replace(".EXE", ".exe")

				If StringHelp.Contains(commandline, ".exe") Then
					' The text up to ".exe", minus a leading quote, becomes the path. The rest,
					' minus leading quotes and spaces, becomes the arguments. For example, "C:\a
					' b\x.exe" -i gives C:\a b\x.exe and -i.
					p.StartInfo.FileName = StringHelp.GetLeft(commandline, ".exe").TrimStart(""""c) & ".exe"
					p.StartInfo.Arguments = StringHelp.TrimStart(StringHelp.GetRight(commandline, ".exe"), """ ").Trim(" "c)
				Else
					' Without ".exe" the whole string is the file name, so no arguments are
					' passed.
					p.StartInfo.FileName = commandline

					' Off Windows only programs start by themselves: a .bat file goes to the command
					' interpreter, anything else (folder, link, document) to the desktop's opener.
					If Environment.OSVersion.Platform = PlatformID.Unix Then
						p.StartInfo.Arguments = """" & commandline.Trim(""""c) & """"
						p.StartInfo.FileName = If(commandline.ToLower.TrimEnd(""""c).EndsWith(".bat"), "cmd", "xdg-open")
						p.StartInfo.UseShellExecute = False
						' Both come from PATH, so their own folder is no working directory: a .bat runs
						' in its folder, as on Windows, anything else where DVX runs.
						If directory = "" Then directory = If(p.StartInfo.FileName = "cmd", Filepath.GetDir(commandline.Trim(""""c)), CurDir())
					End If
				End If

				p.StartInfo.WindowStyle = windowStyle

				' Set working directory
				If directory = "" Then
					' With no directory given, the program starts in its own folder.
					p.StartInfo.WorkingDirectory = Filepath.GetDir(p.StartInfo.FileName)
				Else
					p.StartInfo.WorkingDirectory = directory
				End If

				p.Start()
				' PriorityClass can only be set once the process has started. Normal is left
				' unchanged.
				If priority <> Diagnostics.ProcessPriorityClass.Normal Then p.PriorityClass = priority
				' This blocks the calling thread until the program exits.
				If waitForExit Then p.WaitForExit()
			End Using
		Catch ex As Exception
			' The command line shown here may already have ".EXE" lowered.
			MessageBoxHelp.Show(commandline & vbCrLf & vbCrLf & ex.ToString, OOP.Res("DVX Error"), MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Starts the process with the specified commandline, and returns the output from STDOUT.
	''' </summary>
	Public Shared Function GetOutput(path As String, args As String) As String
		' After an error the function returns Nothing, because it then ends without a Return.
		Try
			Dim p As New Diagnostics.Process
			p.StartInfo.RedirectStandardOutput = True
			' Redirecting output requires UseShellExecute to be False.
			p.StartInfo.UseShellExecute = False
			p.StartInfo.FileName = path
			p.StartInfo.Arguments = args
			p.StartInfo.CreateNoWindow = True
			p.Start()
			' Output is read to the end before WaitForExit. Waiting first can hang once the
			' child fills the pipe buffer.
			Dim output As String = p.StandardOutput.ReadToEnd
			p.WaitForExit()
			p.StandardOutput.Close()
			p.Close()
			Return output
		Catch ex As Exception
			MessageBoxHelp.Show(ex.ToString, Application.ProductName & " Error", MessageBoxIcon.Error)
		End Try
	End Function

End Class
