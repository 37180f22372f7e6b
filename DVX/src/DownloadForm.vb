''' <summary>
''' Downloads a package's file into the download directory with a progress display, then installs
''' the package when the download reports success. The caller must set ThePackage before the form
''' loads. The load handler gives a VBLib.Download the URL, the target path, the proxy settings and
''' three callbacks, then starts it. The size callback stores the total that the progress text
''' divides against. Every way of closing the form closes the download.
''' </summary>
Public Class DownloadForm

    Public ThePackage As DVX.Package
    Private TheDownload As New VBLib.Download
    Private Filesize As Int32

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        TheControlTranslationProvider.Translate()
    End Sub

    Private Sub DownloadForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The text after the last "/" of the URL is both the window title and the file name in the
        ' download directory.
        Dim QualifiedFilename As String = StringHelp.GetRightLast(ThePackage.DownloadURL, "/")

        Me.Text = QualifiedFilename

        TheDownload.URI = ThePackage.DownloadURL
        TheDownload.Filename = DVX.Paths.DownloadDir() + QualifiedFilename
        TheDownload.ProgressDelegate = New VBLib.IntegerDelegate(AddressOf UpdateStatus)
        TheDownload.SizeDelegate = New VBLib.IntegerDelegate(AddressOf SetSize)
        TheDownload.SuccessDelegate = New VBLib.SubDelegate(AddressOf Success)
        TheDownload.TheForm = Me
        TheDownload.URI = ThePackage.DownloadURL
        TheDownload.Domain = OOP.s.ProxyDomain
        TheDownload.Port = OOP.s.ProxyPort
        TheDownload.Username = OOP.s.ProxyUsername
        TheDownload.Password = OOP.s.ProxyPassword
        Try
            TheDownload.Start()
        Catch ex As Exception
            MessageBoxHelp.Show(ex.Message, OOP.Res("DVX Error"), MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Success()
        ThePackage.Install()
        ' Closing raises FormClosing, which also closes the download.
        Me.Close()
    End Sub

    Private Sub SetSize(ByVal value As Int32)
        Try
            Filesize = value
            TheProgressBar.Maximum = value
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateStatus(ByVal value As Int32)
        Try
            TheProgressBar.Value = value
            lStatus.Text = GetMBString(value) + "/" + GetMBString(Filesize)
        Catch ex As Exception
        End Try
    End Sub

    Private Function GetMBString(ByVal value As Int32) As String
        ' Bytes become megabytes to one decimal, e.g. 1572864 gives "1.5 MB".
        Return (value / 1024.0 / 1024.0).ToString("f1") + " MB"
    End Function

    Private Sub bCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bCancel.Click
        Me.TheDownload.Close()
        Me.Close()
    End Sub

    Private Sub DownloadForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.TheDownload.Close()
    End Sub
End Class
