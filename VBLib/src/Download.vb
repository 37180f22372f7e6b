Imports System
Imports System.IO

Imports System.Net
Imports System.Windows.Forms


''' <summary>
''' Fetches a URI into a local file without blocking the caller. Start sets up a proxy or
''' credentials, creates the file and begins the request. ResponseCallback reports the size and
''' starts reading. ReadCallback writes each chunk, reports progress and issues the next read until
''' the stream ends, then closes everything and signals success. Callbacks run on pool threads and
''' reach the UI through TheForm.Invoke, so the public fields must be set before Start; errors in
''' either callback go to Fail.
''' </summary>
Public Class Download

    Private TheWebResponse As WebResponse
    Private TheWebRequest As WebRequest
    ''' <summary>
    ''' One 1024-byte buffer is reused for every chunk; this works because each read is issued only
    ''' after the previous chunk has been written.
    ''' </summary>
    Private Buffer(1023) As Byte
    Private RemoteStream As Stream
    Private LocalStream As Stream

    Public TheForm As Form
    Public ProgressDelegate As IntegerDelegate
    Public SizeDelegate As IntegerDelegate
    Public SuccessDelegate As SubDelegate
    Public URI As String
    Public Filename As String
    Public Domain As String = ""
    Public Port As String = ""
    Public Username As String = ""
    Public Password As String = ""

    Public Sub New()
    End Sub

    Public Sub Start()
        Try
            TheWebRequest = WebRequest.Create(URI)
            If Domain <> "" Then
                TheWebRequest.Proxy = New WebProxy("http://" & Domain & ":" & Port & "/", True)
                If Username <> "" Then TheWebRequest.Proxy.Credentials = New NetworkCredential(Username, Password)
            ElseIf Username <> "" Then
                ' Without a Domain, the credentials apply only to this URI and only with Basic
                ' authentication.
                Dim ourNetorkCredentials As NetworkCredential = New NetworkCredential(Username, Password, Domain)
                Dim credentials As CredentialCache = New CredentialCache
                credentials.Add(New System.Uri(URI), "Basic", ourNetorkCredentials)
                TheWebRequest.Credentials = credentials
            End If
            ' File.Create truncates an existing file of the same name before anything is
            ' downloaded.
            LocalStream = File.Create(Filename)
            TheWebRequest.BeginGetResponse(AddressOf ResponseCallback, Nothing)
        Catch ex As Exception
            ' Releases the file and anything else opened so far before the error reaches the
            ' caller.
            Close()
            Throw
        End Try
    End Sub

    Private Sub ResponseCallback(ByVal ias As IAsyncResult)
        Try
            TheWebResponse = TheWebRequest.EndGetResponse(ias)
            If TheForm IsNot Nothing AndAlso SizeDelegate IsNot Nothing Then TheForm.Invoke(SizeDelegate, CInt(TheWebResponse.Headers("Content-Length")))
            RemoteStream = TheWebResponse.GetResponseStream
            RemoteStream.BeginRead(Buffer, 0, Buffer.Length, AddressOf ReadCallback, Nothing)
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    Private Sub ReadCallback(ByVal ias As IAsyncResult)
        Dim intReadCount As Integer
        Try
            intReadCount = RemoteStream.EndRead(ias)
            If intReadCount > 0 Then
                LocalStream.Write(Buffer, 0, intReadCount)
                ' Progress is the running total written, not the chunk size: after three full
                ' reads it is 3072.
                If TheForm IsNot Nothing AndAlso ProgressDelegate IsNot Nothing Then TheForm.Invoke(ProgressDelegate, CInt(LocalStream.Length))
                RemoteStream.BeginRead(Buffer, 0, Buffer.Length, AddressOf ReadCallback, Nothing)
            Else
                Close()
                TheForm.Invoke(SuccessDelegate)
            End If
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A failed download is reported on the form and its partial file deleted. A local file
    ''' already closed means Cancel (or the form's closing) stopped it, which needs no report.
    ''' </summary>
    Private Sub Fail(ByVal ex As Exception)
        Dim failed As Boolean = LocalStream.CanWrite
        Close()
        If failed Then
            File.Delete(Filename)
            TheForm.Invoke(New MethodInvoker(Sub() MessageBox.Show(TheForm, ex.Message, Application.ProductName + " Error", MessageBoxButtons.OK, MessageBoxIcon.Error)))
        End If
    End Sub

    ''' <summary>
    ''' Calling Close while a read is pending makes that read's EndRead fail, so it ends in Fail.
    ''' </summary>
    Public Sub Close()
        If TheWebResponse IsNot Nothing Then TheWebResponse.Close()
        If RemoteStream IsNot Nothing Then RemoteStream.Close()
        If LocalStream IsNot Nothing Then LocalStream.Close()
    End Sub

End Class
