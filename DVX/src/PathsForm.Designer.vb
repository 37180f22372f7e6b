Partial Class PathsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PathsForm))
		Me.PathsTabControl = New System.Windows.Forms.TabControl()
		Me.tpFiles = New System.Windows.Forms.TabPage()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.StatusControl = New DVX.StatusControl()
		Me.bDownload = New System.Windows.Forms.Button()
		Me.bWeb = New System.Windows.Forms.Button()
		Me.bFastSearch = New System.Windows.Forms.Button()
		Me.lbPaths = New System.Windows.Forms.ListBox()
		Me.tpDirectories = New System.Windows.Forms.TabPage()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.gbDirDesc = New System.Windows.Forms.GroupBox()
		Me.lDirDescription = New System.Windows.Forms.Label()
		Me.lvDirectories = New System.Windows.Forms.ListView()
		Me.chDirectoryName = New System.Windows.Forms.ColumnHeader()
		Me.chDirectoryPath = New System.Windows.Forms.ColumnHeader()
		Me.bChange = New System.Windows.Forms.Button()
		Me.bOpen = New System.Windows.Forms.Button()
		Me.TheControlTranslationProvider = New DVX.ControlTranslationProvider()
		Me.bClose = New System.Windows.Forms.Button()
		Me.ilStatus = New System.Windows.Forms.ImageList(Me.components)
		Me.cmActions = New System.Windows.Forms.ContextMenu()
		Me.miDownloadAndInstall = New System.Windows.Forms.MenuItem()
		Me.miWeb = New System.Windows.Forms.MenuItem()
		Me.MenuItem7 = New System.Windows.Forms.MenuItem()
		Me.miDonate = New System.Windows.Forms.MenuItem()
		Me.TheMenuItemTranslationProvider = New DVX.MenuItemTranslationProvider()
		Me.PathsTabControl.SuspendLayout()
		Me.tpFiles.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.tpDirectories.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.gbDirDesc.SuspendLayout()
		Me.SuspendLayout()
		'
		'PathsTabControl
		'
		Me.PathsTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.PathsTabControl.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
		Me.PathsTabControl.Controls.Add(Me.tpFiles)
		Me.PathsTabControl.Controls.Add(Me.tpDirectories)
		Me.PathsTabControl.Location = New System.Drawing.Point(8, 8)
		Me.PathsTabControl.Name = "PathsTabControl"
		Me.PathsTabControl.SelectedIndex = 0
		Me.PathsTabControl.Size = New System.Drawing.Size(714, 474)
		Me.PathsTabControl.TabIndex = 0
		'
		'tpFiles
		'
		Me.tpFiles.Controls.Add(Me.GroupBox1)
		Me.tpFiles.Location = New System.Drawing.Point(4, 25)
		Me.tpFiles.Name = "tpFiles"
		Me.tpFiles.Size = New System.Drawing.Size(706, 445)
		Me.tpFiles.TabIndex = 0
		Me.tpFiles.Text = "Files"
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.StatusControl)
		Me.GroupBox1.Controls.Add(Me.bDownload)
		Me.GroupBox1.Controls.Add(Me.bWeb)
		Me.GroupBox1.Controls.Add(Me.bFastSearch)
		Me.GroupBox1.Controls.Add(Me.lbPaths)
		Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(706, 445)
		Me.GroupBox1.TabIndex = 1
		Me.GroupBox1.TabStop = False
		'
		'StatusControl
		'
		Me.StatusControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.StatusControl.BackColor = System.Drawing.Color.White
		Me.StatusControl.Location = New System.Drawing.Point(168, 16)
		Me.StatusControl.Name = "StatusControl"
		Me.StatusControl.Size = New System.Drawing.Size(400, 416)
		Me.StatusControl.TabIndex = 64
		Me.StatusControl.Text = "StatusControl"
		'
		'bDownload
		'
		Me.bDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.bDownload.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.bDownload.Location = New System.Drawing.Point(576, 48)
		Me.bDownload.Name = "bDownload"
		Me.bDownload.Size = New System.Drawing.Size(120, 24)
		Me.bDownload.TabIndex = 63
		Me.bDownload.Text = "Download..."
		Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bDownload, "Download...")
		Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bDownload, "Downloads and installs the application")
		'
		'bWeb
		'
		Me.bWeb.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.bWeb.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.bWeb.Location = New System.Drawing.Point(576, 80)
		Me.bWeb.Name = "bWeb"
		Me.bWeb.Size = New System.Drawing.Size(120, 24)
		Me.bWeb.TabIndex = 62
		Me.bWeb.Text = "Web"
		Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bWeb, "Web")
		Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bWeb, "Opens the application's website")
		'
		'bFastSearch
		'
		Me.bFastSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.bFastSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.bFastSearch.Location = New System.Drawing.Point(576, 16)
		Me.bFastSearch.Name = "bFastSearch"
		Me.bFastSearch.Size = New System.Drawing.Size(120, 24)
		Me.bFastSearch.TabIndex = 56
		Me.bFastSearch.Text = "Search..."
		Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bFastSearch, "Search...")
		Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bFastSearch, "Searches the application at assumed locations")
		'
		'lbPaths
		'
		Me.lbPaths.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lbPaths.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
		Me.lbPaths.Location = New System.Drawing.Point(8, 16)
		Me.lbPaths.Name = "lbPaths"
		Me.lbPaths.Size = New System.Drawing.Size(152, 416)
		Me.lbPaths.Sorted = True
		Me.lbPaths.TabIndex = 0
		'
		'tpDirectories
		'
		Me.tpDirectories.Controls.Add(Me.GroupBox2)
		Me.tpDirectories.Location = New System.Drawing.Point(4, 25)
		Me.tpDirectories.Name = "tpDirectories"
		Me.tpDirectories.Size = New System.Drawing.Size(706, 445)
		Me.tpDirectories.TabIndex = 1
		Me.tpDirectories.Text = "Directories"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.Panel1)
		Me.GroupBox2.Controls.Add(Me.lvDirectories)
		Me.GroupBox2.Controls.Add(Me.bChange)
		Me.GroupBox2.Controls.Add(Me.bOpen)
		Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(706, 445)
		Me.GroupBox2.TabIndex = 0
		Me.GroupBox2.TabStop = False
		'
		'Panel1
		'
		Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel1.Controls.Add(Me.gbDirDesc)
		Me.Panel1.Location = New System.Drawing.Point(8, 184)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(688, 184)
		Me.Panel1.TabIndex = 4
		'
		'gbDirDesc
		'
		Me.gbDirDesc.Controls.Add(Me.lDirDescription)
		Me.gbDirDesc.Dock = System.Windows.Forms.DockStyle.Fill
		Me.gbDirDesc.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.gbDirDesc.Location = New System.Drawing.Point(0, 0)
		Me.gbDirDesc.Name = "gbDirDesc"
		Me.gbDirDesc.Size = New System.Drawing.Size(688, 184)
		Me.gbDirDesc.TabIndex = 4
		Me.gbDirDesc.TabStop = False
		'
		'lDirDescription
		'
		Me.lDirDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.lDirDescription.Location = New System.Drawing.Point(16, 24)
		Me.lDirDescription.Name = "lDirDescription"
		Me.lDirDescription.Size = New System.Drawing.Size(656, 152)
		Me.lDirDescription.TabIndex = 3
		'
		'lvDirectories
		'
		Me.lvDirectories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lvDirectories.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chDirectoryName, Me.chDirectoryPath})
		Me.lvDirectories.FullRowSelect = True
		Me.lvDirectories.GridLines = True
		Me.lvDirectories.HideSelection = False
		Me.lvDirectories.Location = New System.Drawing.Point(8, 16)
		Me.lvDirectories.MultiSelect = False
		Me.lvDirectories.Name = "lvDirectories"
		Me.lvDirectories.Size = New System.Drawing.Size(688, 160)
		Me.lvDirectories.TabIndex = 0
		Me.lvDirectories.View = System.Windows.Forms.View.Details
		'
		'chDirectoryName
		'
		Me.chDirectoryName.Text = ""
		Me.chDirectoryName.Width = 148
		'
		'chDirectoryPath
		'
		Me.chDirectoryPath.Text = ""
		Me.chDirectoryPath.Width = 532
		'
		'bChange
		'
		Me.bChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.bChange.Enabled = False
		Me.bChange.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.bChange.Location = New System.Drawing.Point(616, 376)
		Me.bChange.Name = "bChange"
		Me.bChange.Size = New System.Drawing.Size(80, 24)
		Me.bChange.TabIndex = 1
		Me.bChange.Text = "Change..."
		Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bChange, "Change...")
		'
		'bOpen
		'
		Me.bOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.bOpen.Enabled = False
		Me.bOpen.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.bOpen.Location = New System.Drawing.Point(528, 376)
		Me.bOpen.Name = "bOpen"
		Me.bOpen.Size = New System.Drawing.Size(80, 24)
		Me.bOpen.TabIndex = 2
		Me.bOpen.Text = "Open..."
		Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bOpen, "Open...")
		'
		'bClose
		'
		Me.bClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.bClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.bClose.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.bClose.Location = New System.Drawing.Point(642, 490)
		Me.bClose.Name = "bClose"
		Me.bClose.Size = New System.Drawing.Size(80, 24)
		Me.bClose.TabIndex = 1
		Me.bClose.Text = "Close"
		Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bClose, "Close")
		'
		'ilStatus
		'
		Me.ilStatus.ImageSize = New System.Drawing.Size(16, 16)
		Me.ilStatus.ImageStream = CType(resources.GetObject("ilStatus.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ilStatus.TransparentColor = System.Drawing.Color.Transparent
		'
		'cmActions
		'
		Me.cmActions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miDownloadAndInstall, Me.miWeb, Me.MenuItem7, Me.miDonate})
		'
		'miDownloadAndInstall
		'
		Me.miDownloadAndInstall.Index = 0
		Me.miDownloadAndInstall.Text = "Download and install the application (this feature is not available yet)"
		Me.TheMenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miDownloadAndInstall, "Download and install the application (this feature is not available yet)")
		'
		'miWeb
		'
		Me.miWeb.Index = 1
		Me.miWeb.Text = "Browse the application's website"
		Me.TheMenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miWeb, "Browse the application's website")
		'
		'MenuItem7
		'
		Me.MenuItem7.Index = 2
		Me.MenuItem7.Text = "-"
		'
		'miDonate
		'
		Me.miDonate.Index = 3
		Me.miDonate.Text = "Donate money for DVX"
		Me.TheMenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miDonate, "Donate money for DVX")
		'
		'PathsForm
		'
		Me.AcceptButton = Me.bClose
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.bClose
		Me.ClientSize = New System.Drawing.Size(730, 520)
		Me.Controls.Add(Me.bClose)
		Me.Controls.Add(Me.PathsTabControl)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "PathsForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Paths"
		Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me, "Paths")
		Me.PathsTabControl.ResumeLayout(False)
		Me.tpFiles.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.tpDirectories.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.gbDirDesc.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

    Friend WithEvents PathsTabControl As System.Windows.Forms.TabControl
    Friend WithEvents tpFiles As System.Windows.Forms.TabPage
    Friend WithEvents TheControlTranslationProvider As DVX.ControlTranslationProvider
    Friend WithEvents bClose As System.Windows.Forms.Button
    Friend WithEvents lbPaths As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lvDirectories As System.Windows.Forms.ListView
    Friend WithEvents chDirectoryName As System.Windows.Forms.ColumnHeader
    Friend WithEvents bChange As System.Windows.Forms.Button
    Friend WithEvents chDirectoryPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents bOpen As System.Windows.Forms.Button
    Friend WithEvents ilStatus As System.Windows.Forms.ImageList
    Friend WithEvents cmActions As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents tpDirectories As System.Windows.Forms.TabPage
    Friend WithEvents miDownloadAndInstall As System.Windows.Forms.MenuItem
    Friend WithEvents miWeb As System.Windows.Forms.MenuItem
    Friend WithEvents miDonate As System.Windows.Forms.MenuItem
    Friend WithEvents TheMenuItemTranslationProvider As DVX.MenuItemTranslationProvider
    Friend WithEvents bFastSearch As System.Windows.Forms.Button
    Friend WithEvents bWeb As System.Windows.Forms.Button
    Friend WithEvents bDownload As System.Windows.Forms.Button
    Friend WithEvents lDirDescription As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents gbDirDesc As System.Windows.Forms.GroupBox
    Friend WithEvents StatusControl As DVX.StatusControl
End Class
