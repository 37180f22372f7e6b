Partial Class AviSynthEditor

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents tbbCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbCut As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbPaste As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbUndo As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbComment As System.Windows.Forms.ToolBarButton
    Friend WithEvents ttbSep0 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ttbSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ttbSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ttbSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents tbbHelpfile As System.Windows.Forms.ToolBarButton
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tbNameProfile As System.Windows.Forms.TextBox
    Friend WithEvents lbProfiles As System.Windows.Forms.ListBox
    Friend WithEvents dcProfiles As DockingSuite.DockControl
    Friend WithEvents tbPreviewProfile As System.Windows.Forms.TextBox
    Friend WithEvents dcParameters As DockingSuite.DockControl
    Friend WithEvents dcFilters As DockingSuite.DockControl
    Friend WithEvents tvFilters As System.Windows.Forms.TreeView
    Friend WithEvents DockHost As DockingSuite.DockHost
    Friend WithEvents cmTreeView As System.Windows.Forms.ContextMenu
    Friend WithEvents cmEditor As System.Windows.Forms.ContextMenu
    Friend WithEvents miCutContext As System.Windows.Forms.MenuItem
    Friend WithEvents miPasteContext As System.Windows.Forms.MenuItem
    Friend WithEvents il16 As System.Windows.Forms.ImageList
    Friend WithEvents miSeperatorContext As System.Windows.Forms.MenuItem
    Friend WithEvents miCommentContext As System.Windows.Forms.MenuItem
    Friend WithEvents miCopyContext As System.Windows.Forms.MenuItem
    Friend WithEvents tbToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbMacroDialog As System.Windows.Forms.ToolBarButton
    Friend WithEvents dp_DockPanel As DockingSuite.DockPanel
    Friend WithEvents bFilterHelp As System.Windows.Forms.Button
    Friend WithEvents bFilterPreview As System.Windows.Forms.Button
    Friend WithEvents bPasteProfile As System.Windows.Forms.Button
    Friend WithEvents bLoadProfile As System.Windows.Forms.Button
    Friend WithEvents bSaveSelectionProfile As System.Windows.Forms.Button
    Friend WithEvents bDeleteProfile As System.Windows.Forms.Button
    Friend WithEvents bSaveProfile As System.Windows.Forms.Button
    Friend WithEvents miViewAll As System.Windows.Forms.MenuItem
    Friend WithEvents miViewByCategory As System.Windows.Forms.MenuItem
    Friend WithEvents miViewByPlugin As System.Windows.Forms.MenuItem
    Friend WithEvents miTreeViewSeperator0 As System.Windows.Forms.MenuItem
    Friend WithEvents miTreeViewHelp As System.Windows.Forms.MenuItem
    Friend WithEvents te As ExtendedSharpDevelopTextEditor
    Friend WithEvents cbGridObjects As System.Windows.Forms.ComboBox
    Friend WithEvents cmParameter As System.Windows.Forms.ContextMenu
    Friend WithEvents miReset As System.Windows.Forms.MenuItem
    Friend WithEvents miParameterHelp As System.Windows.Forms.MenuItem
    Friend WithEvents pEditor As System.Windows.Forms.Panel
    Friend WithEvents ToolBarButtonTranslationProvider As ToolBarButtonTranslationProvider
    Friend WithEvents MenuItemTranslationProvider As MenuItemTranslationProvider
    Friend WithEvents ControlTranslationProvider As ControlTranslationProvider
    Friend WithEvents MainMenu As ImageMainMenu
    Friend WithEvents pgParameters As System.Windows.Forms.PropertyGrid

    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AviSynthEditor))
        Me.tbToolBar = New System.Windows.Forms.ToolBar()
        Me.ttbSep0 = New System.Windows.Forms.ToolBarButton()
        Me.tbbCut = New System.Windows.Forms.ToolBarButton()
        Me.tbbCopy = New System.Windows.Forms.ToolBarButton()
        Me.tbbPaste = New System.Windows.Forms.ToolBarButton()
        Me.ttbSep1 = New System.Windows.Forms.ToolBarButton()
        Me.tbbUndo = New System.Windows.Forms.ToolBarButton()
        Me.tbbComment = New System.Windows.Forms.ToolBarButton()
        Me.ttbSep2 = New System.Windows.Forms.ToolBarButton()
        Me.tbbMacroDialog = New System.Windows.Forms.ToolBarButton()
        Me.tbbPreview = New System.Windows.Forms.ToolBarButton()
        Me.ttbSep3 = New System.Windows.Forms.ToolBarButton()
        Me.tbbHelpfile = New System.Windows.Forms.ToolBarButton()
        Me.il16 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmEditor = New System.Windows.Forms.ContextMenu()
        Me.miCutContext = New System.Windows.Forms.MenuItem()
        Me.miCopyContext = New System.Windows.Forms.MenuItem()
        Me.miPasteContext = New System.Windows.Forms.MenuItem()
        Me.miSeperatorContext = New System.Windows.Forms.MenuItem()
        Me.miCommentContext = New System.Windows.Forms.MenuItem()
        Me.FontDialog = New System.Windows.Forms.FontDialog()
        Me.StatusBar = New System.Windows.Forms.StatusBar()
        Me.MainMenu = New ImageMainMenu()
        Me.DockHost = New DockingSuite.DockHost()
        Me.dp_DockPanel = New DockingSuite.DockPanel()
        Me.dcParameters = New DockingSuite.DockControl()
        Me.cbGridObjects = New System.Windows.Forms.ComboBox()
        Me.pgParameters = New System.Windows.Forms.PropertyGrid()
        Me.cmParameter = New System.Windows.Forms.ContextMenu()
        Me.miReset = New System.Windows.Forms.MenuItem()
        Me.miParameterHelp = New System.Windows.Forms.MenuItem()
        Me.bFilterPreview = New System.Windows.Forms.Button()
        Me.bFilterHelp = New System.Windows.Forms.Button()
        Me.dcFilters = New DockingSuite.DockControl()
        Me.tvFilters = New System.Windows.Forms.TreeView()
        Me.cmTreeView = New System.Windows.Forms.ContextMenu()
        Me.miViewAll = New System.Windows.Forms.MenuItem()
        Me.miViewByCategory = New System.Windows.Forms.MenuItem()
        Me.miViewByPlugin = New System.Windows.Forms.MenuItem()
        Me.miTreeViewSeperator0 = New System.Windows.Forms.MenuItem()
        Me.miTreeViewHelp = New System.Windows.Forms.MenuItem()
        Me.dcProfiles = New DockingSuite.DockControl()
        Me.tbPreviewProfile = New System.Windows.Forms.TextBox()
        Me.bPasteProfile = New System.Windows.Forms.Button()
        Me.bLoadProfile = New System.Windows.Forms.Button()
        Me.bSaveSelectionProfile = New System.Windows.Forms.Button()
        Me.bDeleteProfile = New System.Windows.Forms.Button()
        Me.bSaveProfile = New System.Windows.Forms.Button()
        Me.lbProfiles = New System.Windows.Forms.ListBox()
        Me.tbNameProfile = New System.Windows.Forms.TextBox()
        Me.pEditor = New System.Windows.Forms.Panel()
        Me.te = New ExtendedSharpDevelopTextEditor()
        Me.ControlTranslationProvider = New ControlTranslationProvider()
        Me.MenuItemTranslationProvider = New MenuItemTranslationProvider()
        Me.ToolBarButtonTranslationProvider = New ToolBarButtonTranslationProvider()
        Me.DockHost.SuspendLayout()
        Me.dp_DockPanel.SuspendLayout()
        Me.dcParameters.SuspendLayout()
        Me.dcFilters.SuspendLayout()
        Me.dcProfiles.SuspendLayout()
        Me.pEditor.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbToolBar
        '
        Me.tbToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ttbSep0, Me.tbbCut, Me.tbbCopy, Me.tbbPaste, Me.ttbSep1, Me.tbbUndo, Me.tbbComment, Me.ttbSep2, Me.tbbMacroDialog, Me.tbbPreview, Me.ttbSep3, Me.tbbHelpfile})
        Me.tbToolBar.ButtonSize = New System.Drawing.Size(20, 20)
        Me.tbToolBar.DropDownArrows = True
        Me.tbToolBar.ImageList = Me.il16
        Me.tbToolBar.Location = New System.Drawing.Point(0, 0)
        Me.tbToolBar.Name = "tbToolBar"
        Me.tbToolBar.ShowToolTips = True
        Me.tbToolBar.Size = New System.Drawing.Size(840, 28)
        Me.tbToolBar.TabIndex = 0
        '
        'ttbSep0
        '
        Me.ttbSep0.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbCut
        '
        Me.tbbCut.ImageIndex = 4
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbCut, "Cut")
        '
        'tbbCopy
        '
        Me.tbbCopy.ImageIndex = 3
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbCopy, "Copy")
        '
        'tbbPaste
        '
        Me.tbbPaste.ImageIndex = 9
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbPaste, "Paste")
        '
        'ttbSep1
        '
        Me.ttbSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbUndo
        '
        Me.tbbUndo.ImageIndex = 12
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbUndo, "Undo")
        '
        'tbbComment
        '
        Me.tbbComment.ImageIndex = 15
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbComment, "Comment")
        '
        'ttbSep2
        '
        Me.ttbSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbMacroDialog
        '
        Me.tbbMacroDialog.ImageIndex = 18
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbMacroDialog, "Macro Dialog")
        '
        'tbbPreview
        '
        Me.tbbPreview.ImageIndex = 17
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbPreview, "Preview")
        '
        'ttbSep3
        '
        Me.ttbSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbHelpfile
        '
        Me.tbbHelpfile.ImageIndex = 6
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbHelpfile, "Help")
        '
        'il16
        '
        Me.il16.ImageSize = New System.Drawing.Size(16, 16)
        Me.il16.ImageStream = CType(resources.GetObject("il16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.il16.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmEditor
        '
        Me.cmEditor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miCutContext, Me.miCopyContext, Me.miPasteContext, Me.miSeperatorContext, Me.miCommentContext})
        Me.cmEditor.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'miCutContext
        '
        Me.miCutContext.Index = 0
        Me.miCutContext.Text = "Cut"
        Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miCutContext, "Cut")
        '
        'miCopyContext
        '
        Me.miCopyContext.Index = 1
        Me.miCopyContext.Text = "Copy"
        Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miCopyContext, "Copy")
        '
        'miPasteContext
        '
        Me.miPasteContext.Index = 2
        Me.miPasteContext.Text = "Paste"
        Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miPasteContext, "Paste")
        '
        'miSeperatorContext
        '
        Me.miSeperatorContext.Index = 3
        Me.miSeperatorContext.Text = "-"
        '
        'miCommentContext
        '
        Me.miCommentContext.Index = 4
        Me.miCommentContext.Text = "Comment"
        Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miCommentContext, "Comment")
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 553)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Size = New System.Drawing.Size(840, 24)
        Me.StatusBar.TabIndex = 32
        '
        'MainMenu
        '
        Me.MainMenu.ImageList = Me.il16
        '
        'DockHost
        '
        Me.DockHost.Controls.Add(Me.dp_DockPanel)
        Me.DockHost.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockHost.Location = New System.Drawing.Point(600, 28)
        Me.DockHost.Name = "DockHost"
        Me.DockHost.Size = New System.Drawing.Size(240, 525)
        Me.DockHost.TabIndex = 33
        '
        'dp_DockPanel
        '
        Me.dp_DockPanel.AutoHide = False
        Me.dp_DockPanel.Controls.Add(Me.dcParameters)
        Me.dp_DockPanel.Controls.Add(Me.dcFilters)
        Me.dp_DockPanel.Controls.Add(Me.dcProfiles)
        Me.dp_DockPanel.DockedHeight = 525
        Me.dp_DockPanel.DockedWidth = 0
        Me.dp_DockPanel.Location = New System.Drawing.Point(4, 0)
        Me.dp_DockPanel.Name = "dp_DockPanel"
        Me.dp_DockPanel.SelectedTab = Me.dcParameters
        Me.dp_DockPanel.Size = New System.Drawing.Size(236, 525)
        Me.dp_DockPanel.TabIndex = 0
        Me.dp_DockPanel.Text = "Docked Panel"
        '
        'dcParameters
        '
        Me.dcParameters.Controls.Add(Me.cbGridObjects)
        Me.dcParameters.Controls.Add(Me.pgParameters)
        Me.dcParameters.Controls.Add(Me.bFilterPreview)
        Me.dcParameters.Controls.Add(Me.bFilterHelp)
        Me.dcParameters.Guid = New System.Guid("f0aa5230-28c0-4115-a348-1df2c03e8ca3")
        Me.dcParameters.Location = New System.Drawing.Point(0, 20)
        Me.dcParameters.Name = "dcParameters"
        Me.dcParameters.Size = New System.Drawing.Size(236, 482)
        Me.dcParameters.TabImage = CType(resources.GetObject("dcParameters.TabImage"), System.Drawing.Image)
        Me.dcParameters.TabIndex = 1
        Me.dcParameters.Text = "Parameters"
        '
        'cbGridObjects
        '
        Me.cbGridObjects.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGridObjects.Location = New System.Drawing.Point(0, 8)
        Me.cbGridObjects.Name = "cbGridObjects"
        Me.cbGridObjects.Size = New System.Drawing.Size(232, 21)
        Me.cbGridObjects.TabIndex = 93
        '
        'pgParameters
        '
        Me.pgParameters.CommandsVisibleIfAvailable = True
        Me.pgParameters.ContextMenu = Me.cmParameter
        Me.pgParameters.LargeButtons = False
        Me.pgParameters.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.pgParameters.Location = New System.Drawing.Point(0, 32)
        Me.pgParameters.Name = "pgParameters"
        Me.pgParameters.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.pgParameters.Size = New System.Drawing.Size(232, 408)
        Me.pgParameters.TabIndex = 92
        Me.pgParameters.Text = "PropertyGrid"
        Me.pgParameters.ToolbarVisible = False
        Me.pgParameters.ViewBackColor = System.Drawing.SystemColors.Window
        Me.pgParameters.ViewForeColor = System.Drawing.SystemColors.WindowText
        '
        'cmParameter
        '
        Me.cmParameter.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miReset, Me.miParameterHelp})
        '
        'miReset
        '
        Me.miReset.Index = 0
        Me.miReset.Text = "Reset"
        Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miReset, "Reset")
        '
        'miParameterHelp
        '
        Me.miParameterHelp.Index = 1
        Me.miParameterHelp.Text = "Help"
        Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miParameterHelp, "Help")
        '
        'bFilterPreview
        '
        Me.bFilterPreview.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bFilterPreview.Location = New System.Drawing.Point(0, 448)
        Me.bFilterPreview.Name = "bFilterPreview"
        Me.bFilterPreview.Size = New System.Drawing.Size(120, 24)
        Me.bFilterPreview.TabIndex = 91
        Me.bFilterPreview.Text = "Preview"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.bFilterPreview, "Preview")
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bFilterPreview, "ResFilterPreview")
        Me.bFilterPreview.Visible = False
        '
        'bFilterHelp
        '
        Me.bFilterHelp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bFilterHelp.Location = New System.Drawing.Point(128, 448)
        Me.bFilterHelp.Name = "bFilterHelp"
        Me.bFilterHelp.Size = New System.Drawing.Size(104, 24)
        Me.bFilterHelp.TabIndex = 90
        Me.bFilterHelp.Text = "Help"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.bFilterHelp, "Help")
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bFilterHelp, "Opens the help file for the selected filter")
        Me.bFilterHelp.Visible = False
        '
        'dcFilters
        '
        Me.dcFilters.Controls.Add(Me.tvFilters)
        Me.dcFilters.Guid = New System.Guid("8930ab9d-917a-4e8a-a46c-b4d35f2adc0d")
        Me.dcFilters.Location = New System.Drawing.Point(0, 20)
        Me.dcFilters.Name = "dcFilters"
        Me.dcFilters.Size = New System.Drawing.Size(236, 482)
        Me.dcFilters.TabImage = CType(resources.GetObject("dcFilters.TabImage"), System.Drawing.Image)
        Me.dcFilters.TabIndex = 2
        Me.dcFilters.Text = "Filters"
        '
        'tvFilters
        '
        Me.tvFilters.ContextMenu = Me.cmTreeView
        Me.tvFilters.FullRowSelect = True
        Me.tvFilters.HideSelection = False
        Me.tvFilters.ImageIndex = -1
        Me.tvFilters.Location = New System.Drawing.Point(0, 0)
        Me.tvFilters.Name = "tvFilters"
        Me.tvFilters.SelectedImageIndex = -1
        Me.tvFilters.Size = New System.Drawing.Size(234, 480)
        Me.tvFilters.Sorted = True
        Me.tvFilters.TabIndex = 0
        '
        'cmTreeView
        '
        Me.cmTreeView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miViewAll, Me.miViewByCategory, Me.miViewByPlugin, Me.miTreeViewSeperator0, Me.miTreeViewHelp})
        '
        'miViewAll
        '
        Me.miViewAll.Index = 0
        Me.miViewAll.RadioCheck = True
        Me.miViewAll.Text = "View All"
        Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miViewAll, "View All")
        '
        'miViewByCategory
        '
        Me.miViewByCategory.Index = 1
        Me.miViewByCategory.RadioCheck = True
        Me.miViewByCategory.Text = "View by Category"
        Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miViewByCategory, "View by Category")
        '
        'miViewByPlugin
        '
        Me.miViewByPlugin.Index = 2
        Me.miViewByPlugin.RadioCheck = True
        Me.miViewByPlugin.Text = "View by Plugin"
        Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miViewByPlugin, "View by Plugin")
        '
        'miTreeViewSeperator0
        '
        Me.miTreeViewSeperator0.Index = 3
        Me.miTreeViewSeperator0.Text = "-"
        '
        'miTreeViewHelp
        '
        Me.miTreeViewHelp.Index = 4
        Me.miTreeViewHelp.Text = "Help"
        Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miTreeViewHelp, "Help")
        '
        'dcProfiles
        '
        Me.dcProfiles.Controls.Add(Me.tbPreviewProfile)
        Me.dcProfiles.Controls.Add(Me.bPasteProfile)
        Me.dcProfiles.Controls.Add(Me.bLoadProfile)
        Me.dcProfiles.Controls.Add(Me.bSaveSelectionProfile)
        Me.dcProfiles.Controls.Add(Me.bDeleteProfile)
        Me.dcProfiles.Controls.Add(Me.bSaveProfile)
        Me.dcProfiles.Controls.Add(Me.lbProfiles)
        Me.dcProfiles.Controls.Add(Me.tbNameProfile)
        Me.dcProfiles.Guid = New System.Guid("d85e5ff4-b84c-410e-adda-88d176dc411d")
        Me.dcProfiles.Location = New System.Drawing.Point(0, 20)
        Me.dcProfiles.Name = "dcProfiles"
        Me.dcProfiles.Size = New System.Drawing.Size(236, 482)
        Me.dcProfiles.TabImage = CType(resources.GetObject("dcProfiles.TabImage"), System.Drawing.Image)
        Me.dcProfiles.TabIndex = 0
        Me.dcProfiles.Text = "Profiles"
        '
        'tbPreviewProfile
        '
        Me.tbPreviewProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPreviewProfile.Location = New System.Drawing.Point(0, 192)
        Me.tbPreviewProfile.Multiline = True
        Me.tbPreviewProfile.Name = "tbPreviewProfile"
        Me.tbPreviewProfile.ReadOnly = True
        Me.tbPreviewProfile.Size = New System.Drawing.Size(232, 286)
        Me.tbPreviewProfile.TabIndex = 14
        Me.tbPreviewProfile.Text = ""
        Me.tbPreviewProfile.WordWrap = False
        '
        'bPasteProfile
        '
        Me.bPasteProfile.Enabled = False
        Me.bPasteProfile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bPasteProfile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bPasteProfile.Location = New System.Drawing.Point(152, 128)
        Me.bPasteProfile.Name = "bPasteProfile"
        Me.bPasteProfile.Size = New System.Drawing.Size(80, 24)
        Me.bPasteProfile.TabIndex = 13
        Me.bPasteProfile.Text = "Paste"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.bPasteProfile, "Paste")
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bPasteProfile, "Pastes the selection.")
        '
        'bLoadProfile
        '
        Me.bLoadProfile.Enabled = False
        Me.bLoadProfile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bLoadProfile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bLoadProfile.Location = New System.Drawing.Point(152, 32)
        Me.bLoadProfile.Name = "bLoadProfile"
        Me.bLoadProfile.Size = New System.Drawing.Size(80, 24)
        Me.bLoadProfile.TabIndex = 12
        Me.bLoadProfile.Text = "Load"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.bLoadProfile, "Load")
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bLoadProfile, "Loads the selected item.")
        '
        'bSaveSelectionProfile
        '
        Me.bSaveSelectionProfile.Enabled = False
        Me.bSaveSelectionProfile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bSaveSelectionProfile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bSaveSelectionProfile.Location = New System.Drawing.Point(152, 96)
        Me.bSaveSelectionProfile.Name = "bSaveSelectionProfile"
        Me.bSaveSelectionProfile.Size = New System.Drawing.Size(80, 24)
        Me.bSaveSelectionProfile.TabIndex = 11
        Me.bSaveSelectionProfile.Text = "Save Sel."
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.bSaveSelectionProfile, "Save Sel.")
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bSaveSelectionProfile, "Saves the selection.")
        '
        'bDeleteProfile
        '
        Me.bDeleteProfile.Enabled = False
        Me.bDeleteProfile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bDeleteProfile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bDeleteProfile.Location = New System.Drawing.Point(152, 160)
        Me.bDeleteProfile.Name = "bDeleteProfile"
        Me.bDeleteProfile.Size = New System.Drawing.Size(80, 24)
        Me.bDeleteProfile.TabIndex = 10
        Me.bDeleteProfile.Text = "Delete"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.bDeleteProfile, "Delete")
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bDeleteProfile, "Deletes the selected item.")
        '
        'bSaveProfile
        '
        Me.bSaveProfile.Enabled = False
        Me.bSaveProfile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bSaveProfile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bSaveProfile.Location = New System.Drawing.Point(152, 64)
        Me.bSaveProfile.Name = "bSaveProfile"
        Me.bSaveProfile.Size = New System.Drawing.Size(80, 24)
        Me.bSaveProfile.TabIndex = 9
        Me.bSaveProfile.Text = "Save"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.bSaveProfile, "Save")
        '
        'lbProfiles
        '
        Me.lbProfiles.Location = New System.Drawing.Point(0, 34)
        Me.lbProfiles.Name = "lbProfiles"
        Me.lbProfiles.Size = New System.Drawing.Size(144, 147)
        Me.lbProfiles.Sorted = True
        Me.lbProfiles.TabIndex = 8
        '
        'tbNameProfile
        '
        Me.tbNameProfile.Location = New System.Drawing.Point(0, 8)
        Me.tbNameProfile.Name = "tbNameProfile"
        Me.tbNameProfile.Size = New System.Drawing.Size(232, 20)
        Me.tbNameProfile.TabIndex = 2
        Me.tbNameProfile.Text = ""
        '
        'pEditor
        '
        Me.pEditor.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pEditor.Controls.Add(Me.te)
        Me.pEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pEditor.Location = New System.Drawing.Point(0, 28)
        Me.pEditor.Name = "pEditor"
        Me.pEditor.Size = New System.Drawing.Size(600, 525)
        Me.pEditor.TabIndex = 34
        '
        'te
        '
        Me.te.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.te.BackColor = System.Drawing.Color.White
        Me.te.ContextMenu = Me.cmEditor
        Me.te.EnableFolding = False
        Me.te.Encoding = CType(resources.GetObject("te.Encoding"), System.Text.Encoding)
        Me.te.IndentStyle = ICSharpCode.TextEditor.Document.IndentStyle.None
        Me.te.Location = New System.Drawing.Point(40, 32)
        Me.te.Name = "te"
        Me.te.ShowEOLMarkers = True
        Me.te.ShowMatchingBracket = False
        Me.te.ShowSpaces = True
        Me.te.ShowTabs = True
        Me.te.ShowVRuler = True
        Me.te.Size = New System.Drawing.Size(496, 443)
        Me.te.TabIndex = 0
        Me.te.VRulerRow = 500
        '
        'AviSynthEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(840, 577)
        Me.Controls.Add(Me.pEditor)
        Me.Controls.Add(Me.DockHost)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.tbToolBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu
        Me.Name = "AviSynthEditor"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "AviSynth Editor"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me, "AviSynth Editor")
        Me.DockHost.ResumeLayout(False)
        Me.dp_DockPanel.ResumeLayout(False)
        Me.dcParameters.ResumeLayout(False)
        Me.dcFilters.ResumeLayout(False)
        Me.dcProfiles.ResumeLayout(False)
        Me.pEditor.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
