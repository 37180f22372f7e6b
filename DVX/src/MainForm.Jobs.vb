Imports System.Threading

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Action > Jobs: edits the jobs list; Run encodes the jobs.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the jobs dialog")> _
    Public Sub OpenJobsDialog()
        Dim f As New JobsForm
        If f.ShowDialog() = DialogResult.OK Then RunJobs()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' As StartEncode, for the whole jobs list.
    ''' </summary>
    Sub RunJobs()
        Dim form As New LogForm(False)
        form.Show()
        Dim t As New Thread(AddressOf EncodeJobs)
        t.Start()
    End Sub

    ''' <summary>
    ''' Each job's project is opened as a project file is, then encoded. IsJob keeps ShutdownPC
    ''' quiet at the end of each encode but the last, so the shutdown state applies once.
    ''' </summary>
    Sub EncodeJobs()
        Dim jobs As New ArrayList(s.Jobs)

        For i = 0 To jobs.Count - 1
            Dim path As String = CStr(jobs(i))
            If Not CBool(Invoke(New Func(Of Boolean)(Function() OpenProfile(path)))) Then Exit For
            g.IsJob = i < jobs.Count - 1
            Encode()
        Next

        g.IsJob = False
    End Sub
End Class
