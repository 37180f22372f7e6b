' Demux settings page whose target folder comes from browsing, from double-clicking the box, or
' from a macro form given the text box itself. The DVD2AVI and DGIndex buttons open modal editors
' on definitions cloned from the project when the page is created, and the OK event writes those
' clones back. On resize, gbMPEG2 is passed to ChangeLayout with gbAVI and then with gbIndexing.
<System.ComponentModel.ToolboxItem(False)> Partial Public Class OptionsDemux
	Inherits SettingsBase

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Private Sub bBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bBrowse.Click
		Dim strResult As String
		strResult = OOP.g.Browse()
		' An empty result leaves the current folder unchanged.
		If strResult <> "" Then
			Me.tbTargetDir.Text = Filepath.TrimSeparator(strResult)
		End If
	End Sub

	Private Sub bMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bMacro.Click
		Dim f As New MacrosForm(Me.tbTargetDir)
		' As an owned form it stays tied to the page's containing form while shown modeless.
		Me.FindForm.AddOwnedForm(f)
		f.Show()
	End Sub

	Private Sub tbTargetDir_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTargetDir.DoubleClick
		' Reuses the browse handler, so both paths apply the same separator trimming.
		Me.bBrowse.PerformClick()
	End Sub

	Private Sub OptionsDemux_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		ChangeLayout(gbMPEG2, gbAVI)
		ChangeLayout(gbMPEG2, gbIndexing)
	End Sub

	Private Sub bDVD2AVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDVD2AVI.Click
		Dim form As New CommandlineEditor(_DVD2AVI)
		form.Text = "DVD2AVI"
		form.ClientSize = New Size(320, 237)
		form.ShowDialog()
	End Sub

	Private Sub bDGIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDGIndex.Click
		Dim form As New CommandlineEditor(_DGIndex)
		form.Text = "DGIndex"
		form.ClientSize = New Size(320, 237)
		form.ShowDialog()
	End Sub

	' The editors work on copies, so only the dialog's OK changes the project, as on the Codec page.
	Private _DVD2AVI As CommandlineDefinition = ObjectHelp.GetClone(OOP.p.DVD2AVICommandlineDefinition)
	Private _DGIndex As CommandlineDefinition = ObjectHelp.GetClone(OOP.p.DGIndexCommandlineDefinition)

	Private Sub Demux_OK() Handles Me.OK
		OOP.p.DVD2AVICommandlineDefinition = _DVD2AVI
		OOP.p.DGIndexCommandlineDefinition = _DGIndex
	End Sub
End Class
