' Lets the user choose where a package's file lives. The constructor runs a quick search that asks
' each of the package's search methods for a path. The user can then pick a folder, which a worker
' thread walks for files with the package's file name. The worker hands label updates and hits to
' the UI thread through BeginInvoke. A row turns light green when its version equals the package's
' version and, if the package has a fixed directory, its folder matches that directory. OK writes
' the selected row's path back to the package.
Imports System.Threading

Partial Public Class PackageSearchForm

	Private ThePackage As Package
	Private TheThread As Thread
	
#Region " Windows Form Designer generated code "

    Public Sub New(package As Package)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

		ThePackage = package

        'Add any initialization after the InitializeComponent() call

		Init()

    End Sub

#End Region

#Region " Init Code "

	Private Sub Init()
		TheControlTranslationProvider.Translate()

		MethodColumnHeader.Text = Res("Search Method")
		ResultColumnHeader.Text = Res("Result")
		VersionColumnHeader.Text = Res("Version")

		FastSearch()
	End Sub

	Public Sub FastSearch()
		' Each search method is a delegate that returns a path. An empty path still adds a row,
		' with empty path and version columns, under the method's name.
		For Each entry As DictionaryEntry In ThePackage.SearchMethods
			Dim Version As String = ""
			Dim Path As String = CType(entry.Value, StringDelegate).Invoke
			If Path <> "" Then
				Version = ThePackage.GetVersion(Path)
				If Version = "" Then
					Version = Res("Unknown")
				End If
			End If
			
			Dim li As ListViewItem = New ListViewItem(New String() {CStr(entry.Key), Path, Version})

			' A highlight needs a non-empty expected version equal to the found one. When FixedDir
			' is set, the file's folder must also match it, ignoring case.
			If ThePackage.Version <> "" AndAlso ThePackage.Version = Version Then
				If ThePackage.FixedDir = "" OrElse ThePackage.FixedDir.ToLower = Filepath.GetDir(Path).ToLower Then
					li.BackColor = Color.LightGreen
				End If
			End If

			TheListView.Items.Add(li)
		Next
	End Sub

	Dim SearchStartDir As String


	Public Sub SlowSearch(ByVal startDir As String)
		' Aborts any running scan and waits for it to end, so that its file count and label
		' updates cannot mix with the new scan.
		StopThread()
		If Not TheThread Is Nothing Then TheThread.Join()
		SearchStartDir = startDir
		TheListView.Items.Clear()
		Files = 0

		' Replacing TheThread here is what makes AddResultItem drop hits tagged with the previous
		' scan's thread.
		TheThread = New Thread(AddressOf SearchThread)
		TheThread.Start()
	End Sub

	Dim Files As Integer

	Private Sub SearchThread()
		Dim message As String = ""
		Try
			DirectoryHelp.FilePathsCallback(SearchStartDir, AddressOf FilePathsHandler)
		Catch ex As ThreadAbortException
		Catch ex As Exception
			message = ex.Message
		End Try

		' Reached when the scan completes or fails; a cancelled scan skips this.
		Files = 0
		Try
			' BeginInvoke can throw once the form is closed, so the empty Catch ignores that case.
			Me.BeginInvoke(New Action(Of String)(AddressOf SearchFinished), message)
		Catch
		End Try
	End Sub

	Private Sub SearchFinished(ByVal message As String)
		lSearch.Text = ""
		If message <> "" Then
			MessageBox.Show(Me, message)
		End If
	End Sub

	Private Sub SetSearchLabel(ByVal path As String)
		lSearch.Text = path
	End Sub

	Private Sub AddResultItem(ByVal li As ListViewItem)
		' A hit that a stopped scan posted before it ended is not shown in the new list.
		If li.Tag Is TheThread Then TheListView.Items.Add(li)
	End Sub


	Private Sub FilePathsHandler(ByVal path As String)
		Files = Files + 1

		' Posts a label update only for every 20th file to keep UI posts down. For example, files
		' 20, 40 and 60 show their paths.
		If Files Mod 20 = 0 Then
			Me.BeginInvoke(New Action(Of String)(AddressOf SetSearchLabel), path)
		End If

		' A hit matches on file name and extension only, ignoring case, in any subfolder of the
		' start folder.
		If Filepath.GetNameAndExt(path).ToLower = ThePackage.Filename.ToLower Then
			Dim Version As String = ThePackage.GetVersion(path)
			If Version = "" Then
				Version = Res("Unknown")
			End If
			
			Dim li As ListViewItem = New ListViewItem(New String() {"", path, Version})
			
			If ThePackage.Version <> "" AndAlso ThePackage.Version = Version Then
				If ThePackage.FixedDir = "" OrElse ThePackage.FixedDir.ToLower = Filepath.GetDir(path).ToLower Then
					li.BackColor = Color.LightGreen
				End If
			End If

			' Records which scan produced this hit.
			li.Tag = Thread.CurrentThread
			Me.BeginInvoke(New Action(Of ListViewItem)(AddressOf AddResultItem), li)
		End If
	End Sub

	Private Sub bCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bCancel.Click
		StopThread()
		Me.Close()
	End Sub

	Private Sub StopThread()
		If Not TheThread Is Nothing AndAlso TheThread.IsAlive Then
			TheThread.Abort()
		End If
	End Sub

	Private Sub bOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bOK.Click
		StopThread()
		' OK is enabled only while a row with a non-empty path is selected, so SelectedItems(0)
		' exists here. Sub-item 1 holds the path.
		ThePackage.SetPath(TheListView.SelectedItems(0).SubItems(1).Text)
		DialogResult = DialogResult.OK
		Me.Close()
	End Sub

    Private Sub TheListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TheListView.SelectedIndexChanged
		bOK.Enabled = False

		If TheListView.SelectedItems.Count > 0 Then
			Dim Path As String = TheListView.SelectedItems(0).SubItems(1).Text

			If Path <> "" Then
				bOK.Enabled = True
			End If
		End If
	End Sub

	Private Sub TheListView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles TheListView.DoubleClick
		If TheListView.SelectedItems.Count > 0 Then
			' PerformClick does nothing while OK is disabled, so double-clicking a row with no
			' path does not close the form.
			bOK.PerformClick()
		End If
	End Sub

	Private Sub bSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bSearch.Click
		Dim fbd As New Windows.Forms.FolderBrowserDialog

		fbd.Description = Res("Please select a directory.")
        ' The last scanned folder is kept in the settings under SlowSearchDir and offered as the
        ' starting folder.
        fbd.SelectedPath = s.GetString("SlowSearchDir")

        If fbd.ShowDialog = DialogResult.OK Then
            s.SetString("SlowSearchDir", fbd.SelectedPath)
            SlowSearch(fbd.SelectedPath)
        End If
    End Sub

#End Region

End Class
